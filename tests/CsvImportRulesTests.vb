''' <summary>The CSV import's rules, through SQL_engine.Start_Open_CSV as the converter calls it.</summary>
Public Class CsvImportRulesTests
    Inherits FlatdataTest

    ''' <summary>
    ''' Error ids raised through DB_Insert_Error during the test, in the order they came.
    ''' </summary>
    Private ReadOnly mErrors As New List(Of Integer)

    ''' <summary>One pass over the CSV folder with the table T1 of the Header columns.</summary>
    Private Function ImportPass(ByVal backupOption As Integer) As SQL_engine
        ' Sets the engine up the way the converter does: database, table T1, the CSV and backup
        ' folders and the chosen option. It then connects, expecting 1, and runs a single pass.
        Dim engine As SQL_engine = MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        AddHandler engine.DB_Insert_Error, Sub(id, note) mErrors.Add(id)
        engine.DBPath = Db
        engine.DBTablename = "T1"
        engine.OPCLog_directory = Csv
        engine.Backup_directory = Backup
        engine.CSV_backup_option = backupOption
        Assert.Equal(1, engine.ConnectDB(True))
        engine.Start_Open_CSV()
        Return engine
    End Function

    <Theory>
    <InlineData(0, True, False)>
    <InlineData(1, True, True)>
    <InlineData(2, False, True)>
    <InlineData(3, False, False)>
    Public Sub BackupOptionHandlesTheImportedFileOnce(ByVal backupOption As Integer, ByVal staysInCsv As Boolean, ByVal inBackup As Boolean)
        ' Two data lines. T1 still holds two rows after a second pass, so a file that options 0
        ' and 1 leave in the CSV folder is not imported again.
        WriteCsv("a.csv", Header, "'2024-01-01','1','Good'", "'2024-01-02','2','Good'")

        Dim engine As SQL_engine = ImportPass(backupOption)
        engine.Reset_Insert_Thread_status(0)
        engine.Start_Open_CSV()

        Assert.Equal(2, Rows())
        Assert.Equal(staysInCsv, File.Exists(Path.Combine(Csv, "a.csv")))
        Assert.Equal(inBackup, File.Exists(Path.Combine(Backup, "a.csv")))
        Assert.Empty(mErrors)
    End Sub

    <Fact>
    Public Sub DataLinesAreWrittenAsValuesQuotedOrNot()
        ' The first line is quoted, with a doubled quote and a comma inside one value; the second
        ' line is unquoted. Both must split into the same three columns.
        WriteCsv("a.csv", Header, "'2024-01-01 10:00','O''Neil, 1.5','Good'", "2024-01-02 10:00,2.5,Bad")

        ImportPass(3)

        ' group_concat joins each row's values with bars and the rows with semicolons, so one
        ' string checks every value of both rows.
        Assert.Equal("2024-01-01 10:00|O'Neil, 1.5|Good;2024-01-02 10:00|2.5|Bad",
                     Scalar("SELECT group_concat([Timestamp] || '|' || [Values] || '|' || [Qualities], ';') FROM T1"))
        Assert.Empty(mErrors)
    End Sub

    <Fact>
    Public Sub FailedLineIsReportedAndLaterLinesStillWritten()
        ' The first data line has two values for three columns. It is reported with id 100, and
        ' the following line is still written.
        WriteCsv("a.csv", Header, "'2024-01-01','1'", "'2024-01-02','2','Good'")

        ImportPass(3)

        Assert.Equal(1, Rows())
        Assert.Equal({100}, mErrors)
    End Sub

    <Fact>
    Public Sub NameClashInBackupGoesToDuplicateSubfolder()
        ' An older a.csv already in the backup folder must stay untouched, so the moved file goes
        ' to the duplicate subfolder instead.
        Directory.CreateDirectory(Backup)
        File.WriteAllText(Path.Combine(Backup, "a.csv"), "earlier")
        WriteCsv("a.csv", Header, "'2024-01-01','1','Good'")

        ImportPass(2)

        Assert.Equal("earlier", File.ReadAllText(Path.Combine(Backup, "a.csv")))
        Assert.True(File.Exists(Path.Combine(Backup, "duplicate", "a.csv")))
        Assert.False(File.Exists(Path.Combine(Csv, "a.csv")))
    End Sub

    <Fact>
    Public Sub DifferingHeaderGoesToErrorSubfolderUnwritten()
        ' A header other than the table's columns: nothing is written, the file goes to the error
        ' subfolder of the CSV folder rather than to backup, and id 201 is raised.
        WriteCsv("a.csv", "Tag,Val", "'x','1'")

        ImportPass(2)

        Assert.Equal(0, Rows())
        Assert.True(File.Exists(Path.Combine(Csv, "error", "a.csv")))
        Assert.False(File.Exists(Path.Combine(Backup, "a.csv")))
        Assert.Equal({201}, mErrors)
    End Sub

    <Fact>
    Public Sub NonCsvFileIsDeleted()
        ' A file without the .csv extension is deleted, and id 500 is raised.
        File.WriteAllText(Path.Combine(Csv, "note.txt"), "x")

        ImportPass(2)

        Assert.False(File.Exists(Path.Combine(Csv, "note.txt")))
        Assert.Equal({500}, mErrors)
    End Sub
End Class
