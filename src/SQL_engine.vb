Imports ADODB
Imports ADOX
Imports System.IO
Imports System.Threading
''' <summary>
''' Imports CSV log files into one table of an Access database. The host sets the paths, table and
''' backup option, then calls Start_Open_CSV repeatedly. Each call hands up to three files to worker
''' slots that share one ADO connection (DBConn) and report through events.
''' </summary>
Public Class SQL_engine

    ''' <summary>
    ''' Number of Start_Open_CSV calls a slot may stay active before it is freed: its counter climbs
    ''' 1 to 6 on six calls, and the seventh call that still finds it active resets it.
    ''' </summary>
    Const THREAD_TIMEOUT As Integer = 6
    ''' <summary>
    ''' The shared connection: ConnectDB opens it, InsertQuery runs every row insert on it, and
    ''' Restart_Engine and ConnectDB(False) close it.
    ''' </summary>
    Dim DBConn As New ADODB.Connection()
    ''' <summary>
    ''' Used by InsertQuery for statements without parameter values; replaced by a new Recordset
    ''' after any failed insert.
    ''' </summary>
    Dim rs As New ADODB.Recordset
    ''' <summary>
    ''' True while Restart_Engine runs; Start_Open_CSV returns at once while it is set, and
    ''' Activate_Restart clears it.
    ''' </summary>
    Public mRestart As Boolean = False
    ''' <summary>
    ''' Comma-joined column list placed in every INSERT; set only by Create_table or
    ''' DB_CurrentTableColumns.
    ''' </summary>
    Dim mColCmdStr As String = ""
    Dim mDBTable As String = ""
    Dim mDBconnection As Boolean = False
    Dim mQuery As String = ""
    Dim mDBname As String = ""
    Dim mOPCLog_folder As String = ""
    ''' <summary>
    ''' One file path per worker slot: the workers named csv1, csv2 and csv3 read indices 0, 1 and
    ''' 2, and index 3 is only cleared.
    ''' </summary>
    Dim mCSVMain(3) As String
    Dim mBackupFolder As String = ""
    Dim mCSV_SQL_import As Boolean = False
    ''' <summary>
    ''' Chosen action after a file is read, as handled in Start_CSV_backup: 0 leave, 1 copy, 2 move,
    ''' 3 delete.
    ''' </summary>
    Dim mCSV_BKOption As Integer = 0
    ''' <summary>
    ''' Column names of the current table; each CSV header is compared to them by position before
    ''' its rows are inserted.
    ''' </summary>
    Dim currTblCol() As String
    ''' <summary>
    ''' Keys made of a path with its last-write UTC time appended. A file whose key is present is
    ''' skipped, so a file left in the folder is imported again only after it is rewritten.
    ''' </summary>
    Dim mCSVImported As New List(Of String)
    Dim mMainform As frmSQLConverter

    ''' <summary>
    ''' Raised by Activate_Restart with 400, 401 or 402 for a Restart_Engine result of 1, 0 or -1.
    ''' </summary>
    Public Event SQL_engine_restart_completed(ByVal RST_status As Integer)
    ''' <summary>
    ''' Raised from insert, header, extension and backup steps; the message carries a file path
    ''' where one applies. When raised from a worker, handlers run on that worker thread.
    ''' </summary>
    Public Event DB_Insert_Error(ByVal ErrorID As Integer, ByVal errMessage As String)
    ''' <summary>
    ''' ExitStatus is 0 when every row of a file was inserted, 1 when a row, the header check or the
    ''' read failed, and 2 when a pass found no file; ThreadID is the worker name, or empty for
    ''' status 2.
    ''' </summary>
    Public Event DB_Insert_write_completed(ByVal ThreadID As String, ByVal ExitStatus As Integer)
    ''' <summary>
    ''' The form is stored in a frmSQLConverter field, so the argument must be that form type.
    ''' </summary>
    Public Sub New(ByVal Form1 As System.Windows.Forms.Form)
        mMainform = Form1
    End Sub

    'Insert Events

    Protected mThread_active(3) As Boolean
    ''' <summary>
    ''' Per-slot counters paired with mThread_active (indices 0-2 used). A slot flag is cleared only
    ''' by Reset_Insert_Thread_status or by a timeout in Start_Open_CSV, so the host must reset the
    ''' slot after DB_Insert_write_completed or wait for the timeout.
    ''' </summary>
    Protected mThread_TO(3) As Integer

    ''' <summary>
    ''' Runs the restart, maps its result to the event code, and clears mRestart so polling can
    ''' resume.
    ''' </summary>
    Public Sub Activate_Restart()
        Dim rstresult As Integer = 0

        rstresult = Restart_Engine()
        Dim responseId As Integer

        If rstresult = 1 Then
            responseId = 400
        ElseIf rstresult = 0 Then
            responseId = 401
        ElseIf rstresult = -1 Then
            responseId = 402
        End If
        mRestart = False
        RaiseEvent SQL_engine_restart_completed(responseId)
    End Sub

    ''' <summary>
    ''' Returns 1 after clearing slot files and counters and closing the connection, or -1 if any
    ''' step raised an error. The next Start_Open_CSV reconnects through ConnectDB.
    ''' </summary>
    Private Function Restart_Engine() As Integer
        On Error GoTo HandleErr
        Dim cnt As Integer = 5000
        Dim ReturnCode As Integer = 0

        mRestart = True
        ' Bounded by 5000 loop iterations with no sleep, not by time; slots still active after
        ' that keep their flags.
        Do While mThread_active(0) = True Or mThread_active(1) = True Or mThread_active(2) = True
            If cnt <= 0 Then
                Exit Do
            End If
            cnt -= 1
        Loop
        mCSVMain(0) = ""
        mCSVMain(1) = ""
        mCSVMain(2) = ""
        mCSVMain(3) = ""
        mThread_TO(0) = 0
        mThread_TO(1) = 0
        mThread_TO(2) = 0
        mThread_TO(3) = 0
        ' Closes only a connection that ConnectDB opened; clearing the flag makes the next pass
        ' reconnect.
        If mDBconnection = True Then
            mDBconnection = False
            DBConn.Close()
        End If
        ReturnCode = 1
        Restart_Engine = ReturnCode
        Exit Function
HandleErr:
        ReturnCode = -1
        DBConn.Close()
        Restart_Engine = ReturnCode
    End Function
    ''' <summary>
    ''' Returns 1 when a new database file was created, 0 when a file with that name already exists,
    ''' and -1 on error. An empty DBname falls back to DBPath.
    ''' </summary>
    Public Function CreateDatabase(ByVal DBtype As Integer, Optional ByVal DBname As String = "") As Integer
        On Error GoTo ErrHandle
        Dim ErrCode As Integer = 0
        Dim strDBname As String = ""
        ErrCode = 0

        '---------------------------------------------------
        '                Verify selected DB name
        '---------------------------------------------------
        If DBname = "" Then
            strDBname = mDBname
        Else
            strDBname = DBname
        End If

        '---------------------------------------------------
        '                Verify existing DB file
        '---------------------------------------------------
        If Dir(strDBname) = "" Then
            ' ADOX creates an empty database file at strDBname; tables are added later by
            ' Create_table.
            Dim mCat As New ADOX.Catalog
            mCat.Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strDBname & ";Jet OLEDB:Engine Type=5")
            mCat = Nothing
            ErrCode = 1
        End If
        CreateDatabase = ErrCode
        Exit Function
ErrHandle:
        CreateDatabase = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Probes for a table, and optionally columns, by opening a SELECT on a private connection.
    ''' Success returns 1 and any failure returns -1, so 0 never comes back. Example: Tablename
    ''' "Log" with SQLElementCmd "a,b" runs "Select a,b from Log".
    ''' </summary>
    Public Function IsDBTable(ByVal DBname As String, ByVal Tablename As String, Optional ByVal SQLElementCmd As String = "") As Integer
        On Error GoTo ErrHandle
        Dim mCnx As New ADODB.Connection
        Dim mrs As New ADODB.Recordset
        Dim ErrCode As Integer = 0
        Dim strSQL As String = ""

        strSQL = ""
        ErrCode = 0

        If SQLElementCmd = "" Then
            strSQL = "Select * from " & Tablename
        Else
            strSQL = "Select " & SQLElementCmd & " from " & Tablename
        End If
        mCnx.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBname & ";Persist Security Info=False")
        mrs.Open(strSQL, mCnx, ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        mrs.Close()
        mCnx.Close()
        mrs = Nothing
        mCnx = Nothing
        ErrCode = 1
        IsDBTable = ErrCode
        Exit Function
ErrHandle:
        ' Closes only an opened connection so the handler itself does not raise a second error.
        If mCnx.State = ObjectStateEnum.adStateOpen Then mCnx.Close()
        mrs = Nothing
        mCnx = Nothing
        IsDBTable = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Joins names with commas, e.g. {"a","b"} gives "a,b," and then "a,b". An empty array or an
    ''' error gives "", which callers treat as failure.
    ''' </summary>
    Private Function Create_SQL_Col_str(ByVal colStr() As String) As String
        On Error GoTo ErrHandle
        Dim mColCmd As String = ""
        Dim mitem As String = ""
        Dim ColCntr As Integer = 0
        Dim ErrCode As String = ""

        ErrCode = ""

        '---------------------------------------------------
        '                   Verify empty name packet
        '---------------------------------------------------
        If colStr.Length < 1 Then
            Create_SQL_Col_str = ErrCode
            Exit Function
        End If

        '---------------------------------------------------
        '                   Start packet construction
        '---------------------------------------------------
        For Each mitem In colStr
            mColCmd = mColCmd & mitem & ","
        Next
        ' Drops the trailing comma left by the loop.
        mColCmd = mColCmd.Substring(0, mColCmd.Length - 1)
        Create_SQL_Col_str = mColCmd
        Exit Function
ErrHandle:
        Create_SQL_Col_str = ""
        Exit Function
    End Function
    ''' <summary>
    ''' Builds and runs one CREATE TABLE statement in which every column is CHAR(100). Example:
    ''' table "Log" with {"a","b"} gives "CREATE TABLE Log (a CHAR(100),b CHAR(100))". Returns 1 on
    ''' success and -1 on any error.
    ''' </summary>
    Private Function Add_TableColumn(ByVal Dbname As String, ByVal tablename As String, ByVal tblCol() As String) As Integer
        On Error GoTo ErrHandle
        Dim mColCmd As String = ""
        Dim mrs As Recordset
        Dim mCnx As ADODB.Connection
        Dim mitem As String = ""
        Dim ColCntr As Integer = 0
        Dim ErrCode As Integer = 0

        '---------------------------------------------------
        '                   Start command construction
        '---------------------------------------------------
        mColCmd = ""
        mColCmd = "CREATE TABLE " & tablename & " ("
        For Each mitem In tblCol
            mColCmd = mColCmd & mitem & " CHAR(100),"
        Next
        ' Removes the last comma before the closing parenthesis is added.
        mColCmd = mColCmd.Substring(0, mColCmd.Length - 1)
        mColCmd = mColCmd & ")"
        mCnx = New ADODB.Connection
        mrs = New ADODB.Recordset
        ErrCode = 0

        '---------------------------------------------------
        '                   Insert each new column
        '---------------------------------------------------
        mCnx.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Dbname & ";Persist Security Info=False")
        ' The DDL runs through Recordset.Open on a private connection, apart from the shared
        ' DBConn.
        mrs.Open(mColCmd, mCnx, ADODB.CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        mCnx.Close()
        mrs = Nothing
        mCnx = Nothing
        ErrCode = 1
        Add_TableColumn = ErrCode
        Exit Function
ErrHandle:
        mrs = Nothing
        mCnx = Nothing
        Add_TableColumn = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Returns -1 for any empty column name or an error. It returns 0 when the file is missing, the
    ''' table name is empty or creation fails, 3 when the table already exists, and 1 when the table
    ''' is created and its columns become current. When it returns 3 the current columns are left as
    ''' they were, so DB_CurrentTableColumns is needed to select them.
    ''' </summary>
    Public Function Create_table(ByVal DBName As String, ByVal tableName As String, ByVal tblColname() As String) As Integer
        On Error GoTo ErrHandle
        Dim ErrCode As Integer = 0
        Dim mColEmpty As Boolean = False
        Dim currCol As String = ""
        Dim curResult As Integer = 0


        ErrCode = 0
        'leave if one entry is empty
        For Each currCol In tblColname
            ' The empty-name check runs before the file check, so it takes priority and returns -1
            ' rather than 0.
            If currCol = "" Then
                Create_table = -1
                Exit Function
            End If
        Next

        '---------------------------------------------------
        '           Verify the existance of DB file and table
        '           Verify if table don't have this table yet
        '---------------------------------------------------
        If System.IO.File.Exists(DBName) = False Or tableName = "" Then
            Create_table = ErrCode
            Exit Function
        End If
        ' A successful probe means the table already exists.
        curResult = IsDBTable(DBName, tableName, "")
        If curResult = 1 Then
            Create_table = 3
            Exit Function
        End If

        '---------------------------------------------------
        '                   Add new table column
        '                   Add array to class variable
        '---------------------------------------------------
        currTblCol = tblColname
        curResult = Add_TableColumn(DBName, tableName, currTblCol)
        If curResult = 1 Then
            mColCmdStr = Create_SQL_Col_str(currTblCol)
            If mColCmdStr = "" Then
                Create_table = 0
                Exit Function
            End If
            Create_table = 1
        Else
            Create_table = 0
        End If
        Exit Function
ErrHandle:
        Create_table = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Makes the given columns current only if a SELECT of them on DBPath and DBTablename succeeds,
    ''' so both properties must be set first. Returns 1 on success, 0 for an empty list or a failed
    ''' probe, and -1 on error.
    ''' </summary>
    Public Function DB_CurrentTableColumns(ByVal mColName() As String) As Integer
        On Error GoTo ErrHandle
        Dim mStrCol As String = ""
        Dim errCode As Integer = 0

        errCode = 0
        '---------------------------------------------------
        '                   create column str
        '               validate if column exists on the current table
        '---------------------------------------------------
        mStrCol = Create_SQL_Col_str(mColName)
        If mStrCol = "" Then
            DB_CurrentTableColumns = errCode
            Exit Function
        End If
        If IsDBTable(mDBname, mDBTable, mStrCol) <> 1 Then
            DB_CurrentTableColumns = errCode
            Exit Function
        End If

        mColCmdStr = mStrCol
        currTblCol = mColName
        DB_CurrentTableColumns = 1
        Exit Function
ErrHandle:
        DB_CurrentTableColumns = -1
        Exit Function
    End Function

    'Properties
    Public ReadOnly Property DB_connected() As Boolean
        Get
            ' Reflects the flag ConnectDB sets, not a live query of the connection state.
            DB_connected = mDBconnection
        End Get
    End Property
    Public Property OPCLog_directory() As String
        Get
            OPCLog_directory = mOPCLog_folder
        End Get
        Set(ByVal value As String)
            mOPCLog_folder = value
        End Set
    End Property
    Public Property Backup_directory() As String
        Get
            Backup_directory = mBackupFolder
        End Get
        Set(ByVal value As String)
            mBackupFolder = value
        End Set
    End Property
    Public Property SQLCommand() As String
        Get
            SQLCommand = mQuery
        End Get
        Set(ByVal value As String)
            mQuery = value
        End Set
    End Property
    Public Property DBPath() As String
        Get
            DBPath = mDBname
        End Get
        Set(ByVal value As String)
            mDBname = value
        End Set
    End Property
    Public Property DBTablename() As String
        Get
            DBTablename = mDBTable
        End Get
        Set(ByVal value As String)
            mDBTable = value
        End Set
    End Property
    ''' <summary>
    ''' Values other than 0-3 match no branch in Start_CSV_backup and leave the file untouched.
    ''' </summary>
    Public Property CSV_backup_option() As Integer
        Get
            CSV_backup_option = mCSV_BKOption
        End Get
        Set(ByVal value As Integer)
            mCSV_BKOption = value
        End Set
    End Property
    ''' <summary>
    ''' True opens DBConn on DBPath: 1 on success, 0 if the file is missing, -1 on error. False
    ''' closes the connection if it was open, then releases both the connection and the recordset
    ''' objects and returns 1.
    ''' </summary>
    Public Function ConnectDB(ByVal mstatus As Boolean) As Integer
        On Error GoTo ErrHandle
        Dim ErrCode As Integer = 0
        If mstatus = True Then
            If System.IO.File.Exists(mDBname) = False Then
                ConnectDB = ErrCode
                Exit Function
            End If
            DBConn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mDBname & ";Persist Security Info=False")
            ErrCode = 1
            mDBconnection = True
            ConnectDB = ErrCode
            Exit Function
        Else
            If mDBconnection = True Then DBConn.Close()
            mDBconnection = False
            rs = Nothing
            DBConn = Nothing
        End If
        ConnectDB = 1
        Exit Function
ErrHandle:
        ConnectDB = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Runs SQLcmd, or SQLCommand when SQLcmd is empty; 0 is returned when both are empty. Without
    ''' values the text runs through rs. With values it becomes a Command with one parameter per
    ''' value, and any failure raises DB_Insert_Error 100 and returns -1.
    ''' </summary>
    Private Function InsertQuery(Optional ByVal SQLcmd As String = "", Optional ByVal SQLvalues() As String = Nothing) As Integer
        On Error GoTo ErrHandle
        Dim mQueryStr As String = ""
        Dim ErrCode As Integer = 0


        ErrCode = 0
        If SQLcmd = "" Then
            If mQuery = "" Then
                InsertQuery = ErrCode
                Exit Function
            End If
            mQueryStr = mQuery
        Else
            mQueryStr = SQLcmd
        End If

        If SQLvalues Is Nothing Then
            rs.Open(mQueryStr, DBConn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Else
            Dim mCmd As New ADODB.Command
            mCmd.ActiveConnection = DBConn
            mCmd.CommandText = mQueryStr
            For Each mValue As String In SQLvalues
                ' Parameters are unnamed, so they bind by position to the ? marks; each is sent as
                ' input varchar of size 100.
                mCmd.Parameters.Append(mCmd.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 100, mValue))
            Next
            mCmd.Execute()
        End If
        InsertQuery = 1
        Exit Function
ErrHandle:
        RaiseEvent DB_Insert_Error(100, "")
        rs = New ADODB.Recordset
        InsertQuery = -1
        Exit Function

    End Function
    ''' <summary>
    ''' One polling pass that ages busy slots, collects new CSV files and deletes non-CSV ones. It
    ''' then connects if needed and starts a worker per filled slot. Join blocks the caller until
    ''' each worker ends, so the workers run one after another within the pass.
    ''' </summary>
    Public Sub Start_Open_CSV()
        Dim mth1 As Thread
        Dim mth2 As Thread
        Dim mth3 As Thread
        Dim fcount As Integer = 0
        Dim fcountmain As Integer = 0
        Dim openslot As Boolean() = New Boolean(3) {}

        ' A missing log folder or a restart in progress skips the whole pass.
        If System.IO.Directory.Exists(mOPCLog_folder) = False Or mRestart = True Then
            Exit Sub
        End If
        ' Three fresh threads are built each call, all running CSV_Stream_Read; the name given
        ' before Start picks the slot.
        mth1 = New Thread(AddressOf Me.CSV_Stream_Read)
        mth2 = New Thread(AddressOf Me.CSV_Stream_Read)
        mth3 = New Thread(AddressOf Me.CSV_Stream_Read)
        mCSVMain(0) = ""
        mCSVMain(1) = ""
        mCSVMain(2) = ""
        mCSVMain(3) = ""

        ' A free slot adds one to the number of files to collect. A busy slot only ages, and once
        ' timed out it is freed but flagged in openslot, so it neither takes a file nor starts in
        ' this pass.
        If mThread_active(0) = False Then
            fcountmain += 1
            openslot(0) = False
        Else
            If mThread_TO(0) < THREAD_TIMEOUT Then
                mThread_TO(0) += 1
            Else
                mThread_TO(0) = 0
                mth1.Abort()
                mth1 = Nothing
                openslot(0) = True
                mThread_active(0) = False
            End If
        End If

        If mThread_active(1) = False Then
            fcountmain += 1
            openslot(1) = False
        Else
            If mThread_TO(1) < THREAD_TIMEOUT Then
                mThread_TO(1) += 1
            Else
                mThread_TO(1) = 0
                mth2.Abort()
                mth2 = Nothing
                mThread_active(1) = False
                openslot(1) = True
            End If
        End If

        If mThread_active(2) = False Then
            fcountmain += 1
            openslot(2) = False
        Else
            If mThread_TO(2) < THREAD_TIMEOUT Then
                mThread_TO(2) += 1
            Else
                mThread_TO(2) = 0
                mth3.Abort()
                mth3 = Nothing
                mThread_active(2) = False
                openslot(2) = True
            End If

        End If
        'exit if there are no free slots for the main thread
        If fcountmain <= 0 Then
            Exit Sub
        End If

        '--------------------------------------------------------------------------------------------------
        '                                         main csv extraction
        '   for thread activation, if there are available slots for open threaths on time, start processing
        '--------------------------------------------------------------------------------------------------
        For Each foundFile In System.IO.Directory.GetFiles(mOPCLog_folder)
            ' The folder is listed again on each iteration, so emptying it mid-loop ends the pass.
            If System.IO.Directory.GetFiles(mOPCLog_folder).Length < 1 Then
                Exit Sub
            End If
            '___________________if file is not csv, delete
            If Check_File_extension(foundFile) <> 1 Then
                RaiseEvent DB_Insert_Error(500, foundFile)
                System.IO.File.Delete(foundFile)
            ElseIf System.IO.File.Exists(foundFile) = True And Not mCSVImported.Contains(foundFile & File.GetLastWriteTimeUtc(foundFile)) Then
                '---------------------------------------------------
                '                   If the main thread has areadly reach the 
                '                       available treads(fcountmain), exit loop
                '---------------------------------------------------
                If fcount >= fcountmain Then
                    Exit For
                End If
                mCSVMain(fcount) = foundFile
                fcount += 1
            End If
        Next
        ' Status 2 with an empty thread name tells the host this pass found nothing to import.
        If fcount <= 0 Then
            RaiseEvent DB_Insert_write_completed("", 2)
            Exit Sub
        End If

        ' Connects lazily; a failed connect ends the pass before any worker starts.
        If mDBconnection = False Then
            If ConnectDB(True) <> 1 Then
                Exit Sub
            End If
        End If

        '_____________________verify if thread is not active and slot has not change state and has data
        If mThread_active(0) = False And openslot(0) = False And mCSVMain(0) <> "" Then
            mThread_active(0) = True
            mThread_TO(0) = 0
            mth1.IsBackground = True
            mth1.Name = "csv1"
            mth1.Start()
            mth1.Join()
        End If

        If mThread_active(1) = False And openslot(1) = False And mCSVMain(1) <> "" Then
            mThread_active(1) = True
            mThread_TO(1) = 0
            mth2.Name = "csv2"
            mth2.IsBackground = True
            mth2.Start()
            mth2.Join()
        End If

        If mThread_active(2) = False And openslot(2) = False And mCSVMain(2) <> "" Then
            mThread_active(2) = True
            mth3.Name = "csv3"
            mth3.IsBackground = True
            mth3.Start()
            mth3.Join()
        End If
    End Sub
    ''' <summary>
    ''' Compares the last three characters, case-insensitively, by removing the rest of the name.
    ''' Example: "C:\log\a.csv" has 12 characters, so the first 9 are removed, leaving "csv" and
    ''' returning 1. Names of one character or fewer return 0, and other errors return -1.
    ''' </summary>
    Private Function Check_File_extension(ByVal filename As String) As Integer
        On Error GoTo ErrHandle
        Dim filedir As String = ""
        Dim fileExt As String = ""
        Dim cnt As Integer = 0
        Dim ErrCode As Integer = 0

        ErrCode = 0
        filedir = filename
        If filedir.Length > 1 Then
            cnt = filedir.Length - 3
            fileExt = filedir.Substring(0, cnt)
            filedir = filedir.Replace(fileExt, "")
            If filedir.ToLower = "csv" Then
                Check_File_extension = 1
                Exit Function
            End If
        End If
        Check_File_extension = ErrCode
        Exit Function
ErrHandle:
        Check_File_extension = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Frees a slot so the next Start_Open_CSV can reuse it; out-of-range ids are ignored.
    ''' </summary>
    Public Sub Reset_Insert_Thread_status(ByVal ThreadId As Integer)
        If ThreadId < 0 Or ThreadId > 3 Then
            Exit Sub
        End If
        mThread_active(ThreadId) = False
    End Sub

    ''' <summary>
    ''' Returns 1 when the header has as many names as curCol and each matches currTblCol
    ''' case-insensitively by position. A count or name mismatch returns 0. An empty header also
    ''' returns 1, because GetTableColumn then returns 0. Errors raise code 200 and return -1.
    ''' </summary>
    Private Function CSV_col_monitor(ByVal mColData As String, ByVal curCol() As String) As Integer
        On Error GoTo ErrHandle
        Dim fileColName() As String
        Dim ColChk As Integer = 0
        Dim ErrCode As Integer = 0

        ErrCode = 0
        '----------------------------------------------------
        '           Get to dB current columns
        '----------------------------------------------------
        If GetTableColumn(mColData, fileColName) = 1 Then
            If curCol.Length = fileColName.Length And fileColName.Length >= 1 Then
                For ColChk = 0 To UBound(fileColName)
                    ' Header names arrive bracketed from GetTableColumn, so "Timestamp" matches
                    ' only a stored name of "[Timestamp]".
                    If fileColName(ColChk).ToLower <> currTblCol(ColChk).ToLower Then
                        CSV_col_monitor = ErrCode
                        Exit Function
                    End If
                Next
            Else
                CSV_col_monitor = ErrCode
                Exit Function
            End If
        End If
        CSV_col_monitor = 1
        Exit Function
ErrHandle:
        ErrCode = -1
        RaiseEvent DB_Insert_Error(200, "")
        CSV_col_monitor = ErrCode
        Exit Function
    End Function
    ''' <summary>
    ''' Splits a header on commas and wraps timestamp, values and qualities, matched
    ''' case-insensitively, in square brackets so they can be used as SQL identifiers; the original
    ''' casing is kept. Example: "Timestamp,Tag" gives {"[Timestamp]","Tag"}. An empty string
    ''' returns 0.
    ''' </summary>
    Private Function GetTableColumn(ByVal mColStr As String, ByRef mColName() As String) As Integer
        On Error GoTo ErrHandle
        Dim tcol() As String
        Dim ColItem As String
        Dim cntr As Integer = 0
        Dim ErrCode As Integer = 0


        ErrCode = 0
        If mColStr = "" Then
            GetTableColumn = ErrCode
            Exit Function
        End If
        tcol = mColStr.Split(",")
        If tcol.Length > 0 Then
            For cntr = 0 To UBound(tcol)
                ColItem = tcol(cntr)
                If ColItem.ToLower = "timestamp" Then
                    tcol(cntr) = "[" & ColItem & "]"
                ElseIf ColItem.ToLower = "values" Then
                    tcol(cntr) = "[" & ColItem & "]"
                ElseIf ColItem.ToLower = "qualities" Then
                    tcol(cntr) = "[" & ColItem & "]"
                End If
            Next
            mColName = tcol
            GetTableColumn = 1
            Exit Function
        End If
        GetTableColumn = 2
        Exit Function
ErrHandle:
        GetTableColumn = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Worker body that reads the slot's whole file, checks its header, applies the backup option,
    ''' and inserts each data line. It then reports through DB_Insert_write_completed; any error
    ''' goes to the handler and reports status 1.
    ''' </summary>
    Private Sub CSV_Stream_Read()
        On Error GoTo ErrHandle
        Dim errCode As Integer = 0
        Dim cntr As Integer = 0
        Dim filename As String = ""
        Dim ActionBackupCode As Integer = 0
        Dim strArray() As String
        Dim strValues() As String

        errCode = 0
        '--------------------------------------------------
        '                Get Thread Name
        '               Get file name accoding to the
        '                   thread name
        '--------------------------------------------------
        If Thread.CurrentThread.Name = "csv1" Then
            filename = mCSVMain(0)
        ElseIf Thread.CurrentThread.Name = "csv2" Then
            filename = mCSVMain(1)
        ElseIf Thread.CurrentThread.Name = "csv3" Then
            filename = mCSVMain(2)
        End If


        '-----------------------------------------------
        '                   Exit if file does not exist
        '-----------------------------------------------
        If System.IO.File.Exists(filename) = False Then
            Exit Sub
        End If
        SyncLock filename
            '----------------------------------------------
            '           Open filestream
            '----------------------------------------------
            Dim CSV_ErrFile As String
            Dim sr As StreamReader = System.IO.File.OpenText(filename)
            While sr.EndOfStream = False
                ' Keeps one spare element past the last line. Example: a 3-line file gives indices
                ' 0-3 with index 3 Nothing, and the insert loop skips it because Nothing compares
                ' equal to "".
                ReDim Preserve strArray(cntr + 1)
                strArray(cntr) = sr.ReadLine
                cntr += 1
            End While
            sr.Close()
            sr = Nothing
            '----------------------------------------------------
            '               Compare file columns vs db columns
            '                   remove file if columns were changed
            '----------------------------------------------------
            If CSV_col_monitor(strArray(0), currTblCol) <> 1 Then
                Move_after_CSV_read(filename, mOPCLog_folder & "\error", 2) ' move to folder error
                RaiseEvent DB_Insert_Error(201, filename)
                RaiseEvent DB_Insert_write_completed(Thread.CurrentThread.Name, 1)
                Thread.CurrentThread.Abort()
            End If

            '-----------------------------------------------
            '                   Get backup action code to update event log
            '-----------------------------------------------
            CSV_ErrFile = ""
            ' The backup runs before the inserts. With options 2 and 3 the file has already left
            ' the folder, and the rows come from the lines held in memory.
            ActionBackupCode = Start_CSV_backup(filename, mCSV_BKOption, mBackupFolder, CSV_ErrFile)
            If ActionBackupCode = 20 Then
                RaiseEvent DB_Insert_Error(300, CSV_ErrFile)
            ElseIf ActionBackupCode = 30 Then
                RaiseEvent DB_Insert_Error(301, CSV_ErrFile)
            ElseIf ActionBackupCode = 40 Then
                RaiseEvent DB_Insert_Error(302, CSV_ErrFile)
            End If
            '-----------------------------------------------
            '       A file left in the folder (option 0, 1 or a failed
            '       move) is not imported again while unchanged
            '-----------------------------------------------
            If File.Exists(filename) Then mCSVImported.Add(filename & File.GetLastWriteTimeUtc(filename))

            Dim mSQLCom As String = ""
            For cntr = 1 To UBound(strArray)
                ' Blank lines are skipped, and so is every row once the connection flag is false.
                If strArray(cntr) <> "" And mDBconnection = True Then
                    strValues = Get_CSV_Values(strArray(cntr))
                    ' The number of ? marks follows the line, not the column list. Example: table
                    ' "Log", columns "a,b" and line "1,'x,y'" give "INSERT INTO Log (a,b) VALUES
                    ' (?,?)" with values "1" and "x,y".
                    mSQLCom = "INSERT INTO " & mDBTable & " (" & mColCmdStr & ") VALUES (" & String.Join(",", Enumerable.Repeat("?", strValues.Length)) & ")"
                    ' One failed row sets status 1 for the whole file, but the remaining rows are
                    ' still tried.
                    If InsertQuery(mSQLCom, strValues) <> 1 Then errCode = 1
                End If
            Next
            RaiseEvent DB_Insert_write_completed(Thread.CurrentThread.Name, errCode)
        End SyncLock
        Exit Sub
ErrHandle:
        RaiseEvent DB_Insert_write_completed(Thread.CurrentThread.Name, 1)
        Exit Sub
    End Sub

    ''' <summary>
    ''' The values of one CSV data line: split on the commas outside 'quoted' values, a quoted
    ''' value taken without its quotes and with '' as one quote.
    ''' </summary>
    Private Function Get_CSV_Values(ByVal mLine As String) As String()
        Dim mValues As New List(Of String)
        Dim mItem As String = ""
        Dim mQuoted As Boolean = False
        Dim cntr As Integer = 0

        For cntr = 0 To mLine.Length - 1
            ' Inside quotes, a doubled quote adds one quote character and skips the second one.
            If mLine(cntr) = "'" And mQuoted And cntr < mLine.Length - 1 AndAlso mLine(cntr + 1) = "'" Then
                mItem &= "'"
                cntr += 1
            ElseIf mLine(cntr) = "'" And (mQuoted Or mItem.Trim = "") Then
                If Not mQuoted Then mItem = ""
                mQuoted = Not mQuoted
            ElseIf mLine(cntr) = "," And Not mQuoted Then
                mValues.Add(mItem)
                mItem = ""
            Else
                mItem &= mLine(cntr)
            End If
        Next
        ' The last value is always added, so n unquoted commas give n+1 values and an empty line
        ' gives one empty value.
        mValues.Add(mItem)
        Get_CSV_Values = mValues.ToArray
    End Function


    ''' <summary>
    ''' Acts on mCSV_BKOption. Option 0 leaves the file and returns 1. Options 1 and 2 copy or move
    ''' it, returning 2 or 3 on success and 20 or 30 on failure. Option 3 deletes it, returning 4,
    ''' or 40 if the file is missing. Only 20, 30 and 40 set mErrFile, and errors return -1.
    ''' </summary>
    Private Function Start_CSV_backup(ByVal filename As String, ByVal BackupOption As Integer, ByVal BackupDestination As String, Optional ByRef mErrFile As String = "") As Integer
        On Error GoTo ErrHandle
        Dim ErrCode As Integer = 0

        ErrCode = 0
        If mCSV_BKOption = 0 Then
            Start_CSV_backup = 1
            Exit Function
        ElseIf mCSV_BKOption = 1 Then
            ' The option number is passed on as the action code, where 1 means copy and 2 means
            ' move.
            If Move_after_CSV_read(filename, BackupDestination, mCSV_BKOption) <> 1 Then
                mErrFile = filename
                Start_CSV_backup = 20
                Exit Function
            End If
            Start_CSV_backup = 2

        ElseIf mCSV_BKOption = 2 Then
            If Move_after_CSV_read(filename, BackupDestination, mCSV_BKOption) <> 1 Then
                mErrFile = filename
                Start_CSV_backup = 30
                Exit Function
            End If
            Start_CSV_backup = 3

        ElseIf mCSV_BKOption = 3 Then
            If File.Exists(filename) = True Then
                File.Delete(filename)
                Start_CSV_backup = 4
            Else
                mErrFile = filename
                Start_CSV_backup = 40
                Exit Function
            End If
        End If
        Exit Function
ErrHandle:
        Start_CSV_backup = -1
        Exit Function
    End Function
    ''' <summary>
    ''' Copies (actCode 1) or moves (actCode 2) a file into Destfolder, creating the folder if
    ''' needed. It returns 0 when the source is missing, 1 on completion (also for other codes,
    ''' which do nothing) and -1 on error.
    ''' </summary>
    Private Function Move_after_CSV_read(ByVal SourceFilename As String, ByVal Destfolder As String, ByVal actCode As Integer, Optional ByVal FileToMove As String = "") As Integer
        On Error GoTo ErrHandle
        Dim newDest As String = ""
        Dim fileKey As String = ""
        Dim DiagFile As String = ""
        Dim duplicateSubfolder As String = "duplicate"
        Dim ErrCode As Integer = 0

        ErrCode = 0
        '----------------------------------------------------
        '                   Verify source file
        '----------------------------------------------------
        If System.IO.File.Exists(SourceFilename) = False Then
            Move_after_CSV_read = ErrCode
            Exit Function
        End If
        If System.IO.Directory.Exists(Destfolder) = False Then
            System.IO.Directory.CreateDirectory(Destfolder)
        End If
        '----------------------------------------------------
        '                   Construct new (destination file name)
        '____________________verify file name of source file
        '____________________verify file name to move
        '____________________construct new file name and subfolder
        '____________________start verification of the existance of the new file, new subfolders, duplicates
        '----------------------------------------------------
        If FileToMove = "" Then
            DiagFile = Path.GetFileName(SourceFilename)
            newDest = Destfolder & "\" & DiagFile
        Else
            newDest = Destfolder & "\" & FileToMove
        End If
        ' A name clash sends the file to a duplicate subfolder. Example: moving "C:\logs\a.csv" to
        ' "D:\bk" when "D:\bk\a.csv" exists targets "D:\bk\duplicate\a.csv". If that file exists
        ' too, Copy or Move raises an error and -1 is returned.
        If System.IO.File.Exists(newDest) = True Then
            If System.IO.Directory.Exists(Destfolder & "\" & duplicateSubfolder) = False Then
                System.IO.Directory.CreateDirectory(Destfolder & "\" & duplicateSubfolder)
            End If
            newDest = Destfolder & "\" & duplicateSubfolder & "\" & DiagFile
        End If

        '----------------------------------------------------
        '                   Move to new folder
        '       1 = copy
        '       2 = move
        '----------------------------------------------------
        If actCode = 2 Then
            File.Move(SourceFilename, newDest)
        ElseIf actCode = 1 Then
            File.Copy(SourceFilename, newDest)
        End If
        Move_after_CSV_read = 1
        Exit Function
ErrHandle:
        Move_after_CSV_read = -1
        Exit Function
    End Function

End Class
