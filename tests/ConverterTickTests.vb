''' <summary>The jobs that the converter's one-second timer drives.</summary>
Public Class ConverterTickTests
    Inherits FlatdataTest

    <Fact>
    Public Sub TickImportsCsvFilesIntoTheTable()
        ' T1 has the same columns as the CSV header, so the converter starts in state 1 and
        ' imports on ticks.
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        WriteGen(Header, True, 2)
        WriteCsv("a.csv", Header, "'2024-01-01 10:00','1.5','Good'", "'2024-01-01 10:01','2.5','Bad'")
        WriteCsv("b.csv", Header, "'2024-01-02 10:00','3','Good'")
        Dim f As frmSQLConverter = Converter()

        ' No rows are expected after five ticks, and all three rows after the sixth. Both files
        ' leave the CSV folder, because option 2 moves them to the backup folder.
        Tick(f, 5)
        Assert.Equal(0, Rows())
        Tick(f)

        Assert.Equal(3, Rows())
        Assert.Empty(Directory.GetFiles(Csv))
    End Sub

    <Fact>
    Public Sub EmptyCsvFileDoesNotStopTheImport()
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        WriteGen(Header, True, 2)
        ' An empty file has no header line, and the import must get past it.
        File.WriteAllText(Path.Combine(Csv, "empty.csv"), "")
        Dim f As frmSQLConverter = Converter()

        ' Six ticks reach a pass that meets the empty file. The next tick, after a.csv is written,
        ' must still import its row.
        Tick(f, 6)
        WriteCsv("a.csv", Header, "'2024-01-01 10:00','1.5','Good'")
        Tick(f)

        Assert.Equal(1, Rows())
    End Sub

    <Fact>
    Public Sub FirstCsvHeaderBecomesTheTable()
        ' With no columns and creation off, the converter starts in state 2, waiting for a header.
        WriteGen("", False, 3)
        WriteCsv("a.csv", "Tag,Timestamp,Values", "'t1','2024','1'", "'t2','2025','2'")
        Dim f As frmSQLConverter = Converter()
        Assert.Equal(2, f.mDB_Table_status)

        ' Six ticks let a pass read a.csv's header. The state becomes 1 and the header is stored
        ' at index 3 of the operation block, with no rows yet. The next tick writes both rows and
        ' removes the file under option 3.
        Tick(f, 6)
        Assert.Equal(1, f.mDB_Table_status)
        Dim opValues() As String = Nothing
        Call New XML_engine(GenXml).Read_data("operation", opValues)
        Assert.Equal("Tag,Timestamp,Values", opValues(3))
        Tick(f)

        Assert.Equal(2, Rows())
        Assert.False(File.Exists(Path.Combine(Csv, "a.csv")))
    End Sub

    <Fact>
    Public Sub ConfigurationApplyYesRestartsEngineWithNewSettings()
        ' Both tables exist, so the new settings name a table whose columns match the new column
        ' text Tag.
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        MakeTable("T2", "Tag")
        WriteGen(Header, True, 2)
        Dim f As frmSQLConverter = Flatdata.My.MyProject.Forms.frmSQLConverter
        f.mnuConfiguration.PerformClick()
        Dim s As frmSetting = Flatdata.My.MyProject.Forms.frmSetting
        s.txtDBtable.Text = "T2"
        s.txtTblCol.Text = "Tag"
        s.rdDelete.Checked = True

        ' Yes to both boxes schedules a restart. mRestartSQLApp is 1 and stays 1 through three
        ' ticks; the fourth tick restarts the worker with T2 and the delete option 3, connected
        ' and converting.
        Answer(AddressOf s.cmdApply.PerformClick, DialogResult.Yes, DialogResult.Yes)
        Assert.Equal(1, f.mRestartSQLApp)
        Tick(f, 3)
        Assert.Equal(1, f.mRestartSQLApp)
        Tick(f)

        Assert.Equal(0, f.mRestartSQLApp)
        Assert.Equal("T2", Worker(f).DBTablename)
        Assert.Equal(3, Worker(f).CSV_backup_option)
        Assert.Equal(1, f.mDB_Table_status)
        Assert.True(Worker(f).DB_connected)
        Assert.True(f.mnuStop.Checked)
        Assert.Equal("Flatdata engine restart completed...", f.n_Icon.BalloonTipText)
    End Sub
End Class
