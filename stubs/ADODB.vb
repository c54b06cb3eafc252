' Stand-in for ADO's ADODB (COM, Jet OLEDB): no COM and no Jet here, so the database named by
' "Data Source=" is a SQLite file and the statements run on SQLite through Mono.Data.Sqlite.
' Only the members SQL_engine calls.
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenDynamic = 2
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum DataTypeEnum
        adVarChar = 200
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Class Connection
        Friend Db As SqliteConnection

        ''' <summary>Opens the database file; an error when the file does not exist.</summary>
        Public Sub Open(ByVal ConnectionString As String)
            Db = New SqliteConnection("Data Source=" & DataSource(ConnectionString) & ";FailIfMissing=True")
            Db.Open()
        End Sub

        Public Sub Close()
            Db.Close()
        End Sub

        Public ReadOnly Property State() As ObjectStateEnum
            Get
                If Db IsNot Nothing AndAlso Db.State = System.Data.ConnectionState.Open Then Return ObjectStateEnum.adStateOpen
                Return ObjectStateEnum.adStateClosed
            End Get
        End Property

        ''' <summary>The value of the "Data Source=" part, as written.</summary>
        Friend Shared Function DataSource(ByVal ConnectionString As String) As String
            Return ConnectionString.Split({"Data Source="}, StringSplitOptions.None)(1).Split(";"c)(0)
        End Function
    End Class

    Public Class Recordset
        Private mReader As SqliteDataReader

        ''' <summary>Runs the statement; one that returns rows stays open until Close.</summary>
        Public Sub Open(ByVal Source As String, ByVal ActiveConnection As Connection, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum)
            Using cmd As New SqliteCommand(Source, ActiveConnection.Db)
                mReader = cmd.ExecuteReader()
            End Using
            If mReader.FieldCount = 0 Then Close()
        End Sub

        Public Sub Close()
            If mReader IsNot Nothing Then mReader.Close()
            mReader = Nothing
        End Sub
    End Class

    Public Class Parameter
        Friend Value As Object
    End Class

    Public Class Parameters
        Friend Items As New List(Of Parameter)

        Public Sub Append(ByVal Item As Parameter)
            Items.Add(Item)
        End Sub
    End Class

    ''' <summary>A statement whose ? marks take the appended parameters' values, in order.</summary>
    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public ReadOnly Parameters As New Parameters

        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum, ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        Public Sub Execute()
            Using cmd As New SqliteCommand(CommandText, ActiveConnection.Db)
                For Each p As Parameter In Parameters.Items
                    cmd.Parameters.Add(New SqliteParameter With {.Value = p.Value})
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
