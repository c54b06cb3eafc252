Imports System.Reflection
Imports Mono.Data.Sqlite

' The forms share one gen.xml and the settings modules: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests: a temporary folder, the program folder's gen.xml (Application.StartupPath,
''' as the program reads it), answered message boxes and the forms to dispose afterwards.
''' </summary>
Public MustInherit Class FlatdataTest
    Implements IDisposable

    Protected ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "flatdata-" & Guid.NewGuid().ToString("N"))
    Protected ReadOnly Db As String = Path.Combine(Work, "db.mdb")
    Protected ReadOnly Csv As String = Path.Combine(Work, "csv")
    Protected ReadOnly Backup As String = Path.Combine(Work, "bck")
    Protected Shared ReadOnly GenXml As String = Path.Combine(Application.StartupPath, "gen.xml")
    Protected Const Header As String = "Timestamp,Values,Qualities"
    Private ReadOnly mForms As New List(Of Form)

    Protected Sub New()
        Directory.CreateDirectory(Csv)
        File.Delete(GenXml)
    End Sub

    ''' <summary>Writes gen.xml the way Create_XML_Setting does, with these values.</summary>
    Protected Sub WriteGen(ByVal cols As String, ByVal tblCreate As Boolean, ByVal backupOption As Integer, Optional ByVal csvCol As String = "", Optional ByVal table As String = "T1")
        Dim x As New XML_engine(GenXml)
        x.Create_XML()
        x.Insert_Database(Db, table, cols, False, tblCreate)
        x.Insert_Operation(Csv, Backup, backupOption, csvCol)
    End Sub

    Protected Sub WriteCsv(ByVal name As String, ByVal head As String, ParamArray rows() As String)
        File.WriteAllLines(Path.Combine(Csv, name), {head}.Concat(rows).ToArray())
    End Sub

    ''' <summary>Makes the database with a table of the given (bracketed) columns through SQL_engine.</summary>
    Protected Function MakeTable(ByVal table As String, ParamArray cols() As String) As SQL_engine
        Dim engine As New SQL_engine(Nothing)
        engine.CreateDatabase(0, Db)
        Assert.Equal(1, engine.Create_table(Db, table, cols))
        Return engine
    End Function

    Protected Function Converter() As frmSQLConverter
        Dim f As New frmSQLConverter()
        mForms.Add(f)
        Return f
    End Function

    Protected Shared Function Worker(ByVal f As frmSQLConverter) As SQL_engine
        Return CType(f.GetType().GetProperty("mSQLWorker", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), SQL_engine)
    End Function

    ''' <summary>Calls a member that the program reaches only through an event.</summary>
    Protected Shared Sub CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object)
        target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(target, args)
    End Sub

    ''' <summary>Ticks the converter's timer as the designer wires it.</summary>
    Protected Shared Sub Tick(ByVal f As frmSQLConverter, Optional ByVal times As Integer = 1)
        For i As Integer = 1 To times
            CallPrivate(f, "tmrChkCSV_Tick", Nothing, EventArgs.Empty)
        Next
    End Sub

    Protected Function Rows(Optional ByVal table As String = "T1") As Integer
        Return CInt(Scalar("SELECT COUNT(*) FROM " & table))
    End Function

    ''' <summary>The first value that the query gives on the test database.</summary>
    Protected Function Scalar(ByVal sql As String) As Object
        Using c As New SqliteConnection("Data Source=" & Db)
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs the action, answering each message box it shows with the next answer; returns the
    ''' boxes' texts. A box beyond the answers is closed with Cancel and still listed.
    ''' </summary>
    Protected Shared Function Answer(ByVal action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim shown As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                       shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                       f.DialogResult = If(shown.Count <= answers.Length, answers(shown.Count - 1), DialogResult.Cancel)
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Dispose()
        End Try
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In mForms
            f.Dispose()
        Next
        Flatdata.My.MyProject.Forms.frmSQLConverter = Nothing
        Flatdata.My.MyProject.Forms.frmSetting = Nothing
        Flatdata.My.MyProject.Forms.AboutSoft = Nothing
        File.Delete(GenXml)
        Directory.Delete(Work, True)
    End Sub
End Class
