' A settings form that loads database and CSV-handling parameters from gen.xml in the application
' startup folder, shows them in its controls, lets the user pick paths with file and folder
' dialogs, and writes the edited values back to the same file. The constructor reads the XML into
' the two private structures and then copies them into the controls. Those structures keep the
' values as loaded, so that Apply can compare them with the edited controls. On Apply, the
' required fields are checked and seven values are written to the XML. If a compared value
' changed, the user can have the converter form flag itself for a restart.
Option Strict Off
Option Explicit On

Imports System.IO

Public Class frmSetting

    ''' <summary>
    ''' Holds the last result of Check_ParameterChange: -1 on error, 0 for no change, 1 for database
    ''' settings changed, 2 for CSV settings changed.
    ''' </summary>
    Private mDBChange As Integer = 0
    ''' <summary>
    ''' Backup code taken from the radio buttons (0 nothing, 1 copy, 2 move, 3 delete). It is set
    ''' only inside cmdApply_Click, just before the XML write and the change check, and stays 0
    ''' until then.
    ''' </summary>
    Private mCSVoption As Integer = 0
    ''' <summary>
    ''' Snapshot of the settings as read at construction; nothing in this form updates it after
    ''' Apply, so it is the baseline for change detection.
    ''' </summary>
    Private mDBRead As mod_general.DB_Setting
    Private mOpeRead As mod_general.App_operation

    ''' <summary>
    ''' Read_data must return 1 and fill the array by position for each section, so the index order
    ''' below is the contract with gen.xml. On the first failure the form shows an error and closes
    ''' itself, and the structures stay unfilled.
    ''' </summary>
    Public Sub Read_XMLSetting(ByVal xmlFilename As String)

        Dim xmlParse As XML_engine
        Dim dbParams() As String
        Dim appParams() As String

        xmlParse = New XML_engine(xmlFilename)

        If xmlParse.Read_data("database", dbParams) <> 1 Then
            MsgBox("Failed to load the database parameters !", vbOKOnly + MsgBoxStyle.Critical, "Flatdata error")
            xmlParse = Nothing
            Me.Close()
            Exit Sub
        End If

        If xmlParse.Read_data("operation", appParams) <> 1 Then
            MsgBox("Failed to load the operational parameters !", vbOKOnly + MsgBoxStyle.Critical, "Flatdata error")
            xmlParse = Nothing
            Me.Close()
            Exit Sub
        End If

        ' Database values by position are 0 path, 1 table, 2 columns, 3 database-create flag and 4
        ' table-create flag. The file size limit is forced to 0 rather than read.
        mDBRead.SQL_db_path = dbParams(0)
        mDBRead.SQL_tablename = dbParams(1)
        mDBRead.SQL_table_columns = dbParams(2)
        mDBRead.dbCreate = dbParams(3)
        mDBRead.tblCreate = dbParams(4)
        mDBRead.SQL_Filesize_limit = 0

        ' Operation values by position are 0 CSV folder, 1 backup folder and 2 backup code.
        mOpeRead.CSV_path = appParams(0)
        mOpeRead.CSV_backup_path = appParams(1)
        mOpeRead.CSV_backup_code = appParams(2)

        xmlParse = Nothing

    End Sub

    ''' <summary>
    ''' Text fields are compared case-insensitively, so changing the table from "Data" to "data"
    ''' gives 0, while "Data" to "Log" gives 1. Database differences give 1, but operation
    ''' differences return 2 at once, so 2 wins when both groups changed. The database-create flag
    ''' is not compared. A runtime error, such as a field that was never loaded, returns -1.
    ''' </summary>
    Public Function Check_ParameterChange() As Integer

        On Error GoTo ErrorHandler

        Dim iFlag As Integer = 0

        If mDBRead.SQL_db_path.ToLower <> txtDBpath.Text.ToLower Or mDBRead.SQL_tablename.ToLower <> txtDBtable.Text.ToLower Or _
            mDBRead.SQL_table_columns.ToLower <> txtTblCol.Text.ToLower Or _
            mDBRead.tblCreate <> chkTblCreate.Checked Then
            iFlag = 1
        End If

        ' mCSVoption must already reflect the radio buttons; cmdApply_Click sets it before calling
        ' here.
        If mOpeRead.CSV_path.ToLower <> txtCSVpath.Text.ToLower Or mOpeRead.CSV_backup_path.ToLower <> txtBackupFolder.Text.ToLower Or _
            mOpeRead.CSV_backup_code <> mCSVoption Then
            Return 2
        End If

        Return iFlag

ErrorHandler:
        Return -1

    End Function

    ''' <summary>
    ''' Copies the loaded snapshot into the controls. A backup code outside 0 to 3 leaves the radio
    ''' buttons as the designer set them.
    ''' </summary>
    Public Sub Fill_data()

        txtDBpath.Text = mDBRead.SQL_db_path
        txtDBtable.Text = mDBRead.SQL_tablename
        txtTblCol.Text = mDBRead.SQL_table_columns
        chkDBCreate.Checked = mDBRead.dbCreate
        chkTblCreate.Checked = mDBRead.tblCreate

        txtBackupFolder.Text = mOpeRead.CSV_backup_path
        txtCSVpath.Text = mOpeRead.CSV_path

        If mOpeRead.CSV_backup_code = 0 Then
            rdNothing.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 1 Then
            rdCopy.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 2 Then
            rdMove.Checked = True
        ElseIf mOpeRead.CSV_backup_code = 3 Then
            rdDelete.Checked = True
        End If

        ' Called explicitly because setting Checked to the value it already has raises no
        ' CheckedChanged, which would leave the column field's enabled state out of sync.
        Get_status_TblCreated()

    End Sub

    ''' <summary>
    ''' The order matters: the controls must exist before Fill_data writes to them, and the settings
    ''' must be read before they are shown.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Read_XMLSetting(Application.StartupPath & "\gen.xml")

        Fill_data()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub chkTblCreate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTblCreate.CheckedChanged
        Get_status_TblCreated()
    End Sub

    ''' <summary>
    ''' The column-name field and its label are editable only while table creation is ticked.
    ''' </summary>
    Private Sub Get_status_TblCreated()

        If chkTblCreate.Checked Then
            txtTblCol.Enabled = True
            Label4.Enabled = True
        Else
            txtTblCol.Enabled = False
            Label4.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens dial_DB in C:\ when that exists, otherwise in the startup folder. It returns the
    ''' chosen file, or "" on cancel or error. DialogResult.OK and MsgBoxResult.Ok share the value
    ''' 1, so the comparison holds under Option Strict Off.
    ''' </summary>
    Private Function Show_Browser(ByVal title As String, ByVal filterstring As String) As String

        On Error GoTo ErrorHandler

        Dim result As MsgBoxResult

        Dim sourceFolder As String

        Dim dbFile As String = ""

        If Directory.Exists("C:\") Then
            sourceFolder = "C:\"
        Else
            sourceFolder = Application.StartupPath
        End If

        dial_DB.Title = title
        dial_DB.InitialDirectory = sourceFolder
        dial_DB.Filter = filterstring

        result = dial_DB.ShowDialog()

        If result = MsgBoxResult.Ok Then
            ' CheckFileExists is the dialog's option to verify existence, so a file name comes
            ' back only while that option is on.
            If dial_DB.CheckFileExists Then
                dbFile = dial_DB.FileName
            End If

            Return dbFile
        End If

        Return dbFile

ErrorHandler:

        Return ""

    End Function

    Private Sub cmdDBBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDBBrowser.Click
        Dim dbFile As String

        dbFile = Show_Browser("Select Access database", "Access database (*.mdb)|*.mdb|All files (*.*)|*.*")

        If dbFile = "" Then
            Exit Sub
        Else
            txtDBpath.Text = dbFile
        End If
    End Sub

    ''' <summary>
    ''' Returns the selected path on OK, "none" on Cancel, and "" for any other result or a runtime
    ''' error.
    ''' </summary>
    Private Function Get_Folder(ByVal title As String) As String

        On Error GoTo ErrorHandler

        Dim result As MsgBoxResult
        Dim sourceFolder As String = ""
        Dim targetfolder As String = ""

        If Directory.Exists("C:\") Then
            sourceFolder = "C:\"
        Else
            sourceFolder = Application.StartupPath
        End If

        fldBrowser.Description = title
        result = fldBrowser.ShowDialog()

        If result = MsgBoxResult.Ok Then
            Return fldBrowser.SelectedPath

        ElseIf result = MsgBoxResult.Cancel Then
            Return "none"
        End If

        Return targetfolder

ErrorHandler:
        Return ""

    End Function

    Private Sub cmdCSVBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCSVBrowser.Click

        Dim sFolder As String = ""

        sFolder = Get_Folder("Please select CSV file folder where Flatdata can import the CSV data.")

        ' Only "none" counts as cancel. Any other result, including the "" from an error, must
        ' exist on disk before it is accepted, so an error ends with the invalid-folder message.
        If sFolder = "none" Then
            Exit Sub
        Else
            If Directory.Exists(sFolder) Then
                txtCSVpath.Text = sFolder
            Else
                MsgBox("Invalid CSV folder !", vbOKOnly + MsgBoxStyle.Critical, "Flatdata error")
            End If
        End If

    End Sub

    Private Sub cmdBackupBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackupBrowser.Click

        Dim sFolder As String = ""

        sFolder = Get_Folder("Please select CSV backup folder, in order to save the imported CSV files.")

        If sFolder = "none" Then
            Exit Sub
        Else
            If Directory.Exists(sFolder) Then
                txtBackupFolder.Text = sFolder
            Else
                MsgBox("Invalid CSV folder !", vbOKOnly + MsgBoxStyle.Critical, "Flatdata error")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns 1 when the four required fields are non-empty, 0 otherwise, and -1 on a runtime
    ''' error. Every field is checked rather than stopping at the first, so each empty one is marked
    ''' light green. The column-name field is not required here.
    ''' </summary>
    Private Function Check_parameter() As Integer

        On Error GoTo ErrorHandler

        Dim bError As Boolean = False


        Check_parameter = 0

        If txtDBpath.Text = "" Then
            txtDBpath.BackColor = Color.LightGreen
            bError = True
        End If
        If txtDBtable.Text = "" Then
            txtDBtable.BackColor = Color.LightGreen
            bError = True
        End If

        If txtBackupFolder.Text = "" Then
            txtBackupFolder.BackColor = Color.LightGreen
            bError = True
        End If
        If txtCSVpath.Text = "" Then
            txtCSVpath.BackColor = Color.LightGreen
            bError = True
        End If

        If bError = False Then
            Check_parameter = 1
        End If

        Exit Function

ErrorHandler:
        Check_parameter = -1

    End Function

    ''' <summary>
    ''' Validates, confirms with the user, writes the XML, then compares the controls with the
    ''' loaded snapshot to decide whether a restart is offered.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApply.Click

        Dim XML As XML_engine
        Dim result As MsgBoxResult
        Dim chkTbl As Integer = 0

        XML = New XML_engine(Application.StartupPath & "\gen.xml")
        chkTbl = 0

        If Check_parameter() <> 1 Then
            MsgBox("Invalid data in the parameter setting !", vbOKOnly + MsgBoxStyle.Information, "Flatdata error")
            Exit Sub
        End If

        result = MsgBox("Do you want to update the parameter file now ?", vbYesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, "Flatdata warning")

        If result = MsgBoxResult.No Then
            Exit Sub
        End If

        ' The checkbox is stored in the XML as the text "1" or "0".
        If chkTblCreate.Checked = True Then
            chkTbl = 1
        Else
            chkTbl = 0
        End If

        ' Maps the radio buttons to the same codes Fill_data reads back.
        If rdNothing.Checked Then
            mCSVoption = 0
        ElseIf rdCopy.Checked Then
            mCSVoption = 1
        ElseIf rdMove.Checked Then
            mCSVoption = 2
        ElseIf rdDelete.Checked Then
            mCSVoption = 3
        End If

        'Write data into XML file
        If XML.Update_data("database", "DBpath", txtDBpath.Text) <> 1 Or _
            XML.Update_data("database", "Tablename", txtDBtable.Text) <> 1 Or _
            XML.Update_data("database", "TblColName", txtTblCol.Text) <> 1 Or _
            XML.Update_data("database", "TblCreate", CStr(chkTbl)) <> 1 Or _
            XML.Update_data("operation", "CSVpath", txtCSVpath.Text) <> 1 Or _
            XML.Update_data("operation", "Backupfolder", txtBackupFolder.Text) <> 1 Or _
            XML.Update_data("operation", "CSVoption", CStr(mCSVoption)) <> 1 Then

            ' VB's Or does not short-circuit, so all seven updates run even after one fails.
            ' Reaching here means at least one failed, and others may already have been written.
            XML = Nothing
            MsgBox("Failed to update the parameter setting !", vbOKOnly + MsgBoxStyle.Critical, "Flatdata error")
            Exit Sub
        End If

        ' The comparison runs against the values loaded at construction, not against what was just
        ' written to the file.
        mDBChange = Check_ParameterChange()

        If mDBChange = 1 Or mDBChange = 2 Then

            ' The call returns 0 when the user declines, 1 when the restart is flagged and -1 on
            ' error; only -1 shows the failure balloon.
            If Start_reset_SQLApp_engine() < 0 Then
                frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, "Failed to restart SQL App...", ToolTipIcon.Info, 10)
            End If
        End If

        ' The form closes on this path whether or not a restart was chosen.
        Me.Close()

    End Sub


    ''' <summary>
    ''' On No, it shows a tray balloon and returns 0. On Yes, it clears the converter's menu checks,
    ''' swaps the tray icon and text, writes the restart state into the converter form's fields and
    ''' returns 1.
    ''' </summary>
    Private Function Start_reset_SQLApp_engine() As Integer

        On Error GoTo ErrorHandler

        Dim result As MsgBoxResult
        Dim iStop As Integer = 0

        result = MsgBox("The database parameters have been changed by user. To activate this new database parameters now, the Flatdata must be restarted." & vbCrLf & vbCrLf & "Do you to stop the current job ?", vbYesNo + MsgBoxStyle.Question, "New database parameter activation")

        'User can only activate new parameter at the next start.
        If result = MsgBoxResult.No Then
            frmSQLConverter.Show_TaskIcon_message(frmSQLConverter.n_Icon, "The new database parameter will take effect after restarting Flatdata.", ToolTipIcon.Error, 10)
            Return iStop
        Else
            'When user press the "Yes" button, the frmSQL will be restrted.
            frmSQLConverter.mnuStart.Checked = False
            frmSQLConverter.mnuStop.Checked = False
            frmSQLConverter.mnuConfiguration.Checked = False

            frmSQLConverter.Change_Icon(Application.StartupPath & "\restart.ico", frmSQLConverter.n_Icon)

            frmSQLConverter.n_Icon.Text = "Flatdata version 1.56D - Restartng..."

            ' Conversion is stopped, the table status is cleared to 0, a countdown of 3 is set and
            ' the restart flag is set to 1 on the converter form.
            frmSQLConverter.mStartConvert = False
            frmSQLConverter.mDB_Table_status = 0
            frmSQLConverter.mCountdown = 3
            frmSQLConverter.mRestartSQLApp = 1

            Return 1

        End If

ErrorHandler:

        Return -1

    End Function

    ''' <summary>
    ''' These TextChanged handlers mirror Check_parameter's highlight: light green while a field is
    ''' empty, white once text is typed. The column field is highlighted too, although
    ''' Check_parameter does not require it.
    ''' </summary>
    Private Sub txtDBpath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBpath.TextChanged

        If txtDBpath.Text.Length < 1 Then
            txtDBpath.BackColor = Color.LightGreen
        Else
            txtDBpath.BackColor = Color.White
        End If

    End Sub

    Private Sub txtDBtable_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDBtable.TextChanged

        If txtDBtable.Text.Length < 1 Then
            txtDBtable.BackColor = Color.LightGreen
        Else
            txtDBtable.BackColor = Color.White
        End If

    End Sub

    Private Sub txtTblCol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTblCol.TextChanged

        If txtTblCol.Text.Length < 1 Then
            txtTblCol.BackColor = Color.LightGreen
        Else
            txtTblCol.BackColor = Color.White
        End If
    End Sub

    Private Sub txtCSVpath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSVpath.TextChanged
        If txtCSVpath.Text.Length < 1 Then
            txtCSVpath.BackColor = Color.LightGreen
        Else
            txtCSVpath.BackColor = Color.White
        End If
    End Sub

    Private Sub txtBackupFolder_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBackupFolder.TextChanged
        If txtBackupFolder.Text.Length < 1 Then
            txtBackupFolder.BackColor = Color.LightGreen
        Else
            txtBackupFolder.BackColor = Color.White
        End If
    End Sub

End Class
