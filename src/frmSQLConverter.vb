' Runs a hidden tray form that loads settings from gen.xml beside the executable, makes sure an
' Access database and record table exist, and then uses a timer to hand files in a watched CSV
' folder to an SQL_engine worker for insertion. The constructor calls StartMain, which clears the
' shared settings, writes defaults if needed, reads them back, copies them into the worker and
' lets Create_DB choose a status kept in mDB_Table_status. Each tick then restarts the worker,
' builds the table from a CSV header line, or starts a conversion run, depending on those flags.
' Worker events report errors, completion and restarts, and completion re-arms mStartConvert.
' Fatal setup failures show a message box and end the process.
Imports System.IO
''' <summary>
''' SQL syntex converter main class
''' </summary>
''' <remarks></remarks>
Partial Public Class frmSQLConverter
    ''' <summary>
    ''' When True, the next tick after the countdown starts a conversion run; CSV_Exporting clears
    ''' it while a run is handed off and the completion handler sets it again.
    ''' </summary>
    Public mStartConvert As Boolean = False
    ''' <summary>
    ''' Set to 1 to make the next tick restart the worker; the restart-completed handler sets it
    ''' back to 0 for every result code.
    ''' </summary>
    Public mRestartSQLApp As Integer = 0
    ''' <summary>
    ''' Number of ticks the tick handler skips before acting; starts at 5, and the completion
    ''' handler sets it to 3 on exit code 2.
    ''' </summary>
    Public mCountdown As Integer = 5
    ''' <summary>
    ''' Holds the Create_DB result: 1 ready, 2 waiting for a CSV header to build the table, 3
    ''' offline, -1 error. Create_DB also reads it, skipping reuse of an existing table for 3 and 5
    ''' and building columns from CSV_tblname for 2 and 5.
    ''' </summary>
    Public mDB_Table_status As Integer = 0
    Private mSQLdone As String
    ''' <summary>
    ''' First line of the CSV file found by CSV_tableCol_create, a comma-separated column list that
    ''' Create_DB parses when the status is 2 or 5.
    ''' </summary>
    Public CSV_tblname As String = ""
    Public mShow As Integer = 0
    ''' <summary>
    ''' Declared WithEvents so the worker's insert-error, write-completed and restart-completed
    ''' events reach the handlers in this form.
    ''' </summary>
    Private WithEvents mSQLWorker As New SQL_engine(Me)
    Private USER_MANUAL = Application.StartupPath & "\Flatdata_um_156D.pdf"

    '/Contact info
    Private Const DEVELOPER_SITE = "http://devsite.example"
    Private Const DEVELOPER_EMAIL = "mailto:support@devsite.example"
    Private Const CHK_PRODUCT_SITE = "http://devsite.example/latest"

    ''' <summary>
    ''' Minimum number of files in the watched folder before a run or a header read starts;
    ''' Directory.GetFiles is called without a pattern, so any file counts.
    ''' </summary>
    Private Const CSV_MIN_FILE As Integer = 1

    ''' <summary>
    ''' Resets the database and operation settings to empty values before they are reloaded, so a
    ''' second StartMain after a restart begins from the same state as the first.
    ''' </summary>
    Private Sub Clear_DB_Operate_settng()
        mSQL_setting.SQL_db_path = ""
        mSQL_setting.SQL_Filesize_limit = 0
        mSQL_setting.SQL_table_columns = ""
        mSQL_setting.SQL_tablename = ""
        mOPE_setting.CSV_backup_code = 0
        mOPE_setting.CSV_path = ""
        mOPE_setting.CSV_backup_path = ""
        mOPE_setting.CSV_Col = ""
    End Sub

    ''' <summary>
    ''' A Create_XML result below 1 ends the process; exactly 1 writes the default database and
    ''' operation entries, and each insert must return 1 or the process ends; a result above 1
    ''' leaves the file contents unchanged.
    ''' </summary>
    Private Sub Create_XML_Setting()
        Dim tmpCreateXML As Integer = 0
        Dim Xfile As New XML_engine(Application.StartupPath & "\gen.xml")
        tmpCreateXML = Xfile.Create_XML()
        If tmpCreateXML < 1 Then
            MsgBox("Failed to create initial file !", MsgBoxStyle.Critical, "Flatdata error")
            End
        ElseIf tmpCreateXML = 1 Then
            If Xfile.Insert_Database("C:\SQL_app_DB.mdb", "Table1", "", False, False) <> 1 Then
                MsgBox("Failed to create database parameters !", MsgBoxStyle.Critical, "Flatdata error")
                End
            End If
            If Xfile.Insert_Operation("C:\csv", "c:\bckCSV", 2, "") <> 1 Then
                MsgBox("Failed to create operational parameters !", MsgBoxStyle.Critical, "Flatdata error")
                End
            End If
        End If
        Xfile = Nothing
    End Sub

    ''' <summary>
    ''' Both Read_data calls must return 1 or the process ends. The arrays are read by position, so
    ''' the database section must give path, table name, columns, dbCreate and tblCreate in that
    ''' order, and the operation section CSV folder, backup folder, backup code and stored CSV
    ''' column list.
    ''' </summary>
    Private Sub Read_XMLSetting()
        Dim Strarr() As String
        Dim StrarrOpt() As String
        Dim Xfile As New XML_engine(Application.StartupPath & "\gen.xml")
        If Xfile.Read_data("database", Strarr) <> 1 Then
            MsgBox("Failed to load the database parameters !", MsgBoxStyle.Critical, "Flatdata error")
            End
        End If
        If Xfile.Read_data("operation", StrarrOpt) <> 1 Then
            MsgBox("Failed to load the operational parameters !", MsgBoxStyle.Critical, "Flatdata error")
            End
        End If
        '/read database structure
        mSQL_setting.SQL_db_path = Strarr(0)
        mSQL_setting.SQL_tablename = Strarr(1)
        mSQL_setting.SQL_table_columns = Strarr(2)
        mSQL_setting.dbCreate = Strarr(3)
        mSQL_setting.tblCreate = Strarr(4)
        ' The file size limit is always 0 after loading; no setting feeds it.
        mSQL_setting.SQL_Filesize_limit = 0
        '/read operational
        mOPE_setting.CSV_path = StrarrOpt(0)
        mOPE_setting.CSV_backup_path = StrarrOpt(1)
        ' The backup code comes from a string element and is converted implicitly on assignment.
        mOPE_setting.CSV_backup_code = StrarrOpt(2)
        mOPE_setting.CSV_Col = StrarrOpt(3)
        Xfile = Nothing
    End Sub

    Public Sub Show_TaskIcon_message(ByRef mIcon As NotifyIcon, ByVal datamessages As String, ByVal mIconType As Int32, ByVal mIcontime As Int32)
        On Error GoTo LO
        ' Any error is silently ignored.
        ' Type codes map to ToolTipIcon: 0 None, 1 Info, 2 Warning, 3 Error. The timeout is in
        ' milliseconds, and Windows applies its own display time.
        mIcon.BalloonTipIcon = mIconType
        mIcon.BalloonTipText = datamessages
        mIcon.ShowBalloonTip(mIcontime)
        Exit Sub
LO:
    End Sub

    ''' <summary>
    ''' The order matters: settings are cleared, defaulted and read before being copied into the
    ''' worker, and the worker's DBPath and DBTablename must be set before Create_DB, which checks
    ''' the file and table through them. A successful engine restart (code 400) runs this again.
    ''' </summary>
    Private Sub StartMain()
        Clear_DB_Operate_settng()
        Create_XML_Setting()
        Read_XMLSetting()
        mSQLWorker.DBPath = mSQL_setting.SQL_db_path
        mSQLWorker.DBTablename = mSQL_setting.SQL_tablename
        mSQLWorker.OPCLog_directory = mOPE_setting.CSV_path
        mSQLWorker.Backup_directory = mOPE_setting.CSV_backup_path
        mSQLWorker.CSV_backup_option = mOPE_setting.CSV_backup_code
        '/Loading CSV converter icon
        n_Icon.BalloonTipIcon = ToolTipIcon.None
        n_Icon.BalloonTipTitle = "Flatdata version 1.56D"
        Change_Icon(Application.StartupPath & "\start.ico", n_Icon)
        n_Icon.Text = "Flatdata version 1.56D - Starting..."
        '/Check csv file's directery
        If Not Directory.Exists(mSQLWorker.OPCLog_directory) Then
            Show_TaskIcon_message(n_Icon, "  CSV file folder not found...", ToolTipIcon.Error, 10)
        End If
        '/creating database column name
        '/if database column from config file is given 
        '/go for the checking

        mDB_Table_status = Create_DB()
        If mDB_Table_status = 1 Or mDB_Table_status = 2 Then
            Connect_to_Access()
            Change_Icon(Application.StartupPath & "\sql_conv.ico", n_Icon)
            n_Icon.Text = "Flatdata version 1.56D - Running"
            If mDB_Table_status = 2 Then
                Show_TaskIcon_message(n_Icon, "  Waiting for CSV file...", ToolTipIcon.Info, 50)
            End If
        ElseIf mDB_Table_status = 3 Then
            Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
            n_Icon.Text = "Flatdata version 1.56D - offline"
            mStartConvert = False
            mShow = 0
        ElseIf mDB_Table_status = -1 Then
            MsgBox("Error accured while finalizing the database !", MsgBoxStyle.Critical, "Flatdata error")
            End
        End If
    End Sub

    ''' <summary>
    ''' Splits a comma-separated list into column names and wraps timestamp, values and qualities in
    ''' square brackets, matching case-insensitively but keeping the original case. For example
    ''' "Timestamp,Tag,Values" gives [Timestamp], Tag, [Values]. Items are not trimmed, so " values"
    ''' with a space is left as is. Returns 1 and fills mColName on success, 0 for an empty string,
    ''' -1 on error.
    ''' </summary>
    Private Function GetTableColumn(ByVal mColStr As String, ByRef mColName As String()) As Integer
        On Error GoTo LO
        Dim strAry As String()
        Dim tmpstr2 As String
        Dim i As Integer = 0
        GetTableColumn = 0
        If mColStr = "" Then
            Exit Function
        End If
        strAry = mColStr.Split(",")
        If strAry.Length > 0 Then
            Do While i <= UBound(strAry)
                tmpstr2 = strAry(i)
                If (tmpstr2.ToLower = "timestamp") Then
                    strAry(i) = "[" & tmpstr2 & "]"
                ElseIf tmpstr2.ToLower = "values" Then
                    strAry(i) = "[" & tmpstr2 & "]"
                ElseIf tmpstr2.ToLower = "qualities" Then
                    strAry(i) = "[" & tmpstr2 & "]"
                End If
                i = i + 1
            Loop
            mColName = strAry
            GetTableColumn = 1
        Else
            GetTableColumn = 2
        End If
        Exit Function
LO:
        GetTableColumn = -1
    End Function

    ''' <summary>
    ''' Stores the column list under operation/tblcsv in gen.xml, which the next Read_XMLSetting
    ''' returns as CSV_Col. Returns 1 on success, 0 when Update_data gives anything else, -1 on
    ''' error.
    ''' </summary>
    Private Function Update_CSVCol_XML(ByVal mColTbl As String) As Integer
        On Error GoTo LO
        Dim xFile As XML_engine
        Dim result As Integer = 0
        xFile = New XML_engine(Application.StartupPath & "\gen.xml")
        If xFile.Update_data("operation", "tblcsv", mColTbl) = 1 Then
            Update_CSVCol_XML = 1
        Else
            Update_CSVCol_XML = result
        End If
        Exit Function
LO:
        Update_CSVCol_XML = -1
    End Function

    ''' <summary>
    ''' Picks the column source: the configured table columns when tblCreate is set and they are
    ''' non-empty, the stored CSV header when tblCreate is off, otherwise 2. The parsed names go to
    ''' the worker's DB_CurrentTableColumns, and 1 is returned only when both parsing and that call
    ''' give 1; other results give 0, or -1 on error.
    ''' </summary>
    Private Function Select_tblCol() As Integer
        On Error GoTo LO
        Dim result As Integer = 0
        Dim tmpStr As String = ""
        Dim ColName As String()
        '/if table column given
        If mSQL_setting.tblCreate And (mSQL_setting.SQL_table_columns <> "") Then
            tmpStr = mSQL_setting.SQL_table_columns
            '/if table does currently exited
        ElseIf (mSQL_setting.tblCreate = False) And (mOPE_setting.CSV_Col <> "") Then
            tmpStr = mOPE_setting.CSV_Col
        Else
            Select_tblCol = 2
            Exit Function
        End If
        If GetTableColumn(tmpStr, ColName) <> 1 Then
            Select_tblCol = result
            Exit Function
        End If
        If mSQLWorker.DB_CurrentTableColumns(ColName) <> 1 Then
            Select_tblCol = result
            Exit Function
        End If
        Select_tblCol = 1
        Exit Function
LO:
        Select_tblCol = -1
    End Function

    '/function use to create new db and table  
    Public Function Create_DB() As Integer
        On Error GoTo LO
        Dim ColName As String()
        Dim res As Integer
        Dim tblColFound As Boolean = False
        Create_DB = 0
        '/check if access db and table is exited
        If (File.Exists(mSQLWorker.DBPath) And mDB_Table_status <> 3 And mDB_Table_status <> 5) Then
            If mSQLWorker.IsDBTable(mSQLWorker.DBPath, mSQLWorker.DBTablename, "") = 1 Then
                ' Any result other than 1 from Select_tblCol, including 2 for no column source,
                ' makes the form go offline.
                If Select_tblCol() <> 1 Then
                    Create_DB = 3
                    mStartConvert = False
                    Exit Function
                End If
                mStartConvert = True
                Create_DB = 1
                Exit Function
            End If
        End If

        '/ready to create new db
        If mSQL_setting.tblCreate = True And mDB_Table_status <> 2 Then
            '/if table is deleted by user
            If mDB_Table_status = 3 Then mSQLWorker.DBTablename = mSQL_setting.SQL_tablename
            If mSQL_setting.SQL_table_columns <> "" Then
                If GetTableColumn(mSQL_setting.SQL_table_columns, ColName) = 1 Then
                    '/table column found, create new table is ok
                    tblColFound = True
                End If
            Else
                MsgBox("Unable to find the table column name to be created !" & vbNewLine & vbNewLine & _
                       "Please set the correct table column name  or disable the table column name option " & vbNewLine & _
                       "in the database configuration.", MsgBoxStyle.Critical, "Flatdata error")
                mStartConvert = False
                Exit Function
            End If
        ElseIf (mDB_Table_status = 2) Or (mDB_Table_status = 5) Then
            If GetTableColumn(CSV_tblname, ColName) = 1 Then
                Call Update_CSVCol_XML(CSV_tblname)
                tblColFound = True
            Else
                MsgBox("Failed to create table column from CSV file !" & vbNewLine & vbNewLine & _
                       "Please check your CSV file if it is containing the valid table column name.", MsgBoxStyle.Critical, "Flatdata error")
                End
            End If
        Else
            Create_DB = 2
            mStartConvert = False
        End If
        '/start create db
        If Not File.Exists(mSQLWorker.DBPath) Then
            If mSQLWorker.CreateDatabase(0, "") = 1 Then
                If tblColFound = True Then
                    res = mSQLWorker.Create_table(mSQLWorker.DBPath, mSQLWorker.DBTablename, ColName)
                    If res = 1 Or res = 3 Then
                        mStartConvert = True
                    Else
                        MsgBox("Failed to create the record table`...", MsgBoxStyle.Critical, "Flatdata error")
                        End
                    End If
                End If
            Else
                MsgBox("Failed to create the record database...", MsgBoxStyle.Critical, "Flatdata error")
                End
            End If
        ElseIf tblColFound = True Then 'db found
            ''//if rec table not found in db
            If mSQLWorker.IsDBTable(mSQLWorker.DBPath, mSQLWorker.DBTablename, "") <> 1 Then
                '/create table
                res = mSQLWorker.Create_table(mSQLWorker.DBPath, mSQLWorker.DBTablename, ColName)
                If res = 1 Or res = 3 Then
                    mStartConvert = True
                Else
                    MsgBox("Failed to create the record table...", MsgBoxStyle.Critical, "Flatdata error")
                    End
                End If
            Else
                mStartConvert = True
            End If
        End If
        ' Returns 1 only when mStartConvert is True at this point; otherwise the 0 or 2 set above
        ' stands.
        If mStartConvert = True Then
            Create_DB = 1
        End If
        Exit Function
LO:
        Create_DB = -1
    End Function

    ''' <summary>
    ''' Any ConnectDB result other than 1, or any error, releases the worker and ends the process
    ''' after a message.
    ''' </summary>
    Private Sub Connect_to_Access()
        On Error GoTo LO
        If mSQLWorker.ConnectDB(True) = 1 Then
        Else
            mSQLWorker = Nothing
            MsgBox("Failed to connect to the record database...", MsgBoxStyle.Critical, "Flatdata")
            End
        End If
        Exit Sub
LO:
        mSQLWorker = Nothing
        MsgBox("Error occurs while connecting to the record database...", MsgBoxStyle.Critical, "Flatdata error")
        End
    End Sub

    ''' <summary>
    ''' Turns worker error codes into balloon messages, with ErrorNote shown as the file name; codes
    ''' not listed here show nothing.
    ''' </summary>
    Private Sub SQL_Insert_Error(ByVal errID As Integer, ByVal ErrorNote As String) Handles mSQLWorker.DB_Insert_Error
        '100    Error occured while writing data to database.
        '201    Table column is currently different from the CSV file header. 
        '300    Error occured while copying CSV file.
        '301    Error occured while moving CSV file
        '302    Error occured while dealing CSV file.

        If (errID = 100) Then
            Show_TaskIcon_message(n_Icon, "Failed to write CSV data into database...", ToolTipIcon.Error, 50)
        ElseIf (errID = 201) Then
            Show_TaskIcon_message(n_Icon, "CSV file's column name is different from current DB table..." & _
                                  vbNewLine & _
                                  "Filename: " & _
                                  ErrorNote, ToolTipIcon.Error, 50)
        ElseIf (errID = 300) Then
            Show_TaskIcon_message(n_Icon, "Backup option 1 - Failed to copy CSV file." & vbNewLine & _
                                  "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
        ElseIf (errID = 301) Then
            Show_TaskIcon_message(n_Icon, "Backup option 2 - Failed to move CSV file." & vbNewLine & _
                                 "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
        ElseIf (errID = 302) Then
            Show_TaskIcon_message(n_Icon, "Backup option 3 - Failed to delete CSV file." & vbNewLine & _
                                 "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
        ElseIf (errID = 500) Then
            Show_TaskIcon_message(n_Icon, "Invalid file extension." & vbNewLine & _
                                 "Filename: " & ErrorNote, ToolTipIcon.Error, 50)
        End If
    End Sub

    ''' <summary>
    ''' Thread IDs csv1, csv2 and csv3 (compared in lower case) release worker slots 0, 1 and 2.
    ''' slotReset stays False for any other ID, so the conditional assignment can leave conversion
    ''' off after an unrecognised ID.
    ''' </summary>
    Private Sub SQL_Insert_Completed(ByVal ThreadID As String, ByVal ExitCode As Integer) Handles mSQLWorker.DB_Insert_write_completed
        Dim slotReset As Boolean = False
        Change_Icon(Application.StartupPath & "\SQL_conv.ico", n_Icon)
        n_Icon.Text = "Flatdata version 1.56D - Running..."
        If (ThreadID.ToLower = "csv1") Then
            mSQLWorker.Reset_Insert_Thread_status(0)
            slotReset = True
        End If
        If (ThreadID.ToLower = "csv2") Then
            mSQLWorker.Reset_Insert_Thread_status(1)
            slotReset = True
        End If
        If (ThreadID.ToLower = "csv3") Then
            mSQLWorker.Reset_Insert_Thread_status(2)
            slotReset = True
        End If
        If Not mRestartSQLApp Then mStartConvert = slotReset
        ' Exit codes 0 and 1 change nothing more; code 2 shortens the wait to three ticks, forces
        ' conversion on and restores the window title set by CSV_Exporting.
        If (ExitCode = 0) Then
        ElseIf (ExitCode = 1) Then
        ElseIf (ExitCode = 2) Then
            mCountdown = 3
            mStartConvert = True
            Me.Text = "Flatdata version 1.56D"
        End If
    End Sub

    ''' <summary>
    ''' Sets the Checked states, not Enabled, of the three menu items.
    ''' </summary>
    Public Sub Enable_Menu_list()
        mnuStart.Checked = False
        mnuStop.Checked = True
        mnuConfiguration.Checked = True
    End Sub

    Private Sub SQL_Engine_restart_finished(ByVal rstCode As Integer) Handles mSQLWorker.SQL_engine_restart_completed
        ' 400 means a successful restart, which reruns the full startup; 401 is a failure and 402
        ' an error. mRestartSQLApp is cleared for every code.
        If (rstCode = 400) Then
            StartMain()
            Show_TaskIcon_message(n_Icon, "Flatdata engine restart completed...", ToolTipIcon.Info, 10)
        ElseIf (rstCode = 401) Then
            Show_TaskIcon_message(n_Icon, "Flatdata engine restart failure...", ToolTipIcon.Warning, 10)
        ElseIf (rstCode = 402) Then
            Show_TaskIcon_message(n_Icon, "Flatdata engine restart error...", ToolTipIcon.Warning, 10)
        End If
        mRestartSQLApp = 0
    End Sub
    ''' <summary>
    ''' The countdown comes first: with mCountdown at 5, the first five ticks only decrement it and
    ''' the sixth acts. After that each tick acts, checking a pending restart first, then a table
    ''' waiting for a CSV header, and only then starting a conversion.
    ''' </summary>
    Private Sub tmrChkCSV_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mCountdown > 0 Then
            mCountdown -= 1
            Exit Sub
        End If
        If mRestartSQLApp = 1 Then
            mSQLWorker.Activate_Restart()
            Enable_Menu_list()
        ElseIf mDB_Table_status = 2 Then
            ' When the header builds the table, status becomes 1 and Create_DB has already set
            ' mStartConvert, so the next tick starts converting.
            If CSV_tableCol_create(mSQLWorker.OPCLog_directory) = 1 Then mDB_Table_status = 1
        ElseIf mStartConvert = True Then
            CSV_Exporting()
        End If
    End Sub

    ''' <summary>
    ''' A lost database connection ends the process. The folder must exist and hold at least
    ''' CSV_MIN_FILE files before a run starts.
    ''' </summary>
    Private Sub CSV_Exporting()
        On Error GoTo LO
        Dim mDBStatus As Boolean
        Dim mOPCdir As String
        mDBStatus = mSQLWorker.DB_connected
        mOPCdir = mSQLWorker.OPCLog_directory
        If Not mDBStatus Then
            MsgBox("Failed to connect to database !", MsgBoxStyle.Critical, "Flatdata error")
            End
        End If
        If Not Directory.Exists(mOPCdir) Then
            Exit Sub
        End If
        If Directory.GetFiles(mOPCdir).Length < CSV_MIN_FILE Then Exit Sub
        ' Cleared before the worker is started so later ticks don't start a second run; the
        ' completion handler sets it again.
        mStartConvert = False
        Me.Text = "Conversion started..."
        '/changing tray icon
        Change_Icon(Application.StartupPath & "\conv1.ico", n_Icon)
        n_Icon.Text = "Flatdata version 1.56D - Conversion in progress..."
        mSQLWorker.Start_Open_CSV()
        Exit Sub
LO:
        Show_TaskIcon_message(n_Icon, "Failed to start CSV data conversion !", ToolTipIcon.Error, 10)
    End Sub

    ''' <summary>
    ''' Takes the first entry from the folder listing that still exists and reads its first line as
    ''' the column list. The file count is checked again on each pass, so an emptied folder ends the
    ''' search with 0. An empty first line also returns 0 and the table stays in the waiting state.
    ''' </summary>
    Public Function CSV_tableCol_create(ByVal CSVpath As String) As Integer
        'CSV_tableCol_create = 0  -  Create table column from CSV failure
        'CSV_tableCol_create = 1  -  Create table column from CSV success
        'CSV_tableCol_create = -1  -  Create table error
        On Error GoTo LO
        Dim fileName As String = ""
        Dim tFile As String
        CSV_tableCol_create = 0
        If Not Directory.Exists(CSVpath) Then Exit Function
        If Directory.GetFiles(CSVpath).Length < CSV_MIN_FILE Then
            Exit Function
        End If
        For Each tFile In Directory.GetFiles(CSVpath)
            If Directory.GetFiles(CSVpath).Length < CSV_MIN_FILE Then Exit Function
            If File.Exists(tFile) Then
                fileName = tFile
                Exit For
            End If
        Next

        If fileName <> "" Then
            CSV_tblname = Get_CSV_TableColumn(fileName)
        Else
            CSV_tblname = ""
        End If
        If CSV_tblname <> "" Then
            ' Create_DB sees status 2 here and parses CSV_tblname, so the header becomes the new
            ' table's columns.
            If Create_DB() = 1 Then
                CSV_tableCol_create = 1
            End If
        Else  'if no fist line in csv file - no table storage
        End If
        Exit Function
LO:
        CSV_tableCol_create = -1
    End Function

    ''' <summary>
    ''' Returns only the first line of the file; a missing or empty file returns an empty string, as
    ''' does any read error.
    ''' </summary>
    Public Function Get_CSV_TableColumn(ByVal filename As String) As String
        On Error GoTo LO
        Dim mStr As String = ""
        If Not File.Exists(filename) Then
            Return mStr
        End If
        Dim sr As StreamReader = File.OpenText(filename)
        While sr.EndOfStream = False
            mStr = sr.ReadLine()
            Exit While
        End While
        sr.Close()
        sr = Nothing
        Return mStr
LO:
        Return ""
    End Function

    ''' <summary>
    ''' A missing icon file leaves the current icon unchanged. mIconHnd is a late-bound Object, so
    ''' any object with an Icon property works.
    ''' </summary>
    Public Sub Change_Icon(ByVal Iconfile As String, ByRef mIconHnd As Object)
        On Error GoTo LO
        Dim mIcon As System.Drawing.Icon
        If Not File.Exists(Iconfile) Then Exit Sub
        mIcon = New Drawing.Icon(Iconfile)
        mIconHnd.Icon = mIcon
        mIcon = Nothing
        Exit Sub
LO:
        mIcon = Nothing
    End Sub

    ''' <summary>
    ''' Closing is cancelled and the form is only hidden, so the tray icon stays; only the Exit menu
    ''' ends the process.
    ''' </summary>
    Private Sub frmSQLConverter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' StartMain runs after InitializeComponent because it uses the tray icon the designer creates.
    ''' </summary>
    Sub New()
        Call InitializeComponent()
        StartMain()
    End Sub

    Private Sub frmSQLConverter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Hide()
    End Sub

    Private Sub mnuConfiguration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfiguration.Click
        ' The dialog closes itself when gen.xml can't be read.
        With frmSetting
            If Not .IsDisposed Then .Show()
        End With
    End Sub

    ''' <summary>
    ''' Only clears the flag the tick handler checks; a run already handed to the worker is not
    ''' cancelled.
    ''' </summary>
    Private Sub mnuStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStop.Click
        Dim res As MsgBoxResult
        res = MsgBox("Stop the CSV data conversion now ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                         "Flatdata version 1.56D")
        If res = MsgBoxResult.No Then
            Exit Sub
        End If
        mStartConvert = False
        Show_TaskIcon_message(n_Icon, "The data conversion is stopped by user.", ToolTipIcon.Warning, 50)
        Change_Icon(Application.StartupPath & "\stop.ico", n_Icon)
        n_Icon.Text = "Flatdata version 1.56D - Stopped..."
        mnuStart.Enabled = True
        mnuStop.Enabled = False
    End Sub

    ''' <summary>
    ''' Setting the flag does not skip the header step: with status 2 the tick handler still builds
    ''' the table first, because that branch comes before the conversion branch.
    ''' </summary>
    Private Sub mnuStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStart.Click
        Dim res As MsgBoxResult
        res = MsgBox("Start the CSV data conversion now ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                         "Flatdata version 1.56D")
        If res = MsgBoxResult.No Then
            Exit Sub
        End If
        mStartConvert = True
        Show_TaskIcon_message(n_Icon, "The data conversion is started by user.", ToolTipIcon.Warning, 50)
        Change_Icon(Application.StartupPath & "\SQL_conv.ico", n_Icon)
        n_Icon.Text = "Flatdata version 1.56D - Running..."
        mnuStart.Enabled = False
        mnuStop.Enabled = True
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Dim mRes As MsgBoxResult
        mRes = MsgBox("Do you want to terminate Flatdata now ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                         "Flatdata termination")
        If mRes = MsgBoxResult.Yes Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Process.Start passes a web address, a mailto address or a file path to the shell, which
    ''' opens it with the default handler.
    ''' </summary>
    Private Sub OpenURL(ByVal URL As String)
        System.Diagnostics.Process.Start(URL)
    End Sub

    Private Sub mnuWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWebsite.Click
        Call OpenURL(DEVELOPER_SITE)
    End Sub

    Private Sub mnuChkVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChkVersion.Click
        Call OpenURL(CHK_PRODUCT_SITE)
    End Sub

    Private Sub TechnicalSupportsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechnicalSupportsToolStripMenuItem.Click
        Call OpenURL(DEVELOPER_EMAIL)
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        AboutSoft.Show()
    End Sub

    ''' <summary>
    ''' The manual path is checked first so a missing file shows a message instead of a shell error.
    ''' </summary>
    Private Sub mnuUserManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUserManual.Click
        If (Not File.Exists(USER_MANUAL)) Then
            MsgBox("Failed to open the Flatdata user manual.", _
                    MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, "Flatdata error")
        Else
            Call OpenURL(USER_MANUAL)
        End If
    End Sub
End Class
