''' <summary>The Start job: the main form as the start creates it.</summary>
Public Class StartTests
    Inherits FlatdataTest

    <Fact>
    Public Sub FirstRunWritesDefaultGenXmlAndReadsItBack()
        ' With no gen.xml, getting the default-instance form writes gen.xml with default values
        ' and loads them into mSQL_setting and mOPE_setting. Finally drops that form and deletes
        ' the default database file it made.
        Try
            Dim f As frmSQLConverter = Flatdata.My.MyProject.Forms.frmSQLConverter

            Dim x As New XML_engine(GenXml)
            Dim dbValues() As String = Nothing
            Dim opValues() As String = Nothing
            x.Read_data("database", dbValues)
            x.Read_data("operation", opValues)
            ' Take keeps only the leading fields, so any further slots in the read arrays are not
            ' compared.
            Assert.Equal({"C:\SQL_app_DB.mdb", "Table1", "", "0", "0"}, dbValues.Take(5))
            Assert.Equal({"C:\csv", "c:\bckCSV", "2", ""}, opValues.Take(4))
            Assert.Equal("C:\SQL_app_DB.mdb", mSQL_setting.SQL_db_path)
            Assert.Equal("Table1", mSQL_setting.SQL_tablename)
            Assert.False(mSQL_setting.tblCreate)
            Assert.Equal("C:\csv", mOPE_setting.CSV_path)
            Assert.Equal("c:\bckCSV", mOPE_setting.CSV_backup_path)
            Assert.Equal(2, mOPE_setting.CSV_backup_code)
            ' No columns known yet: waiting for a CSV header, with the database made and connected.
            Assert.Equal(2, f.mDB_Table_status)
            Assert.True(Worker(f).DB_connected)
            Assert.Equal("  Waiting for CSV file...", f.n_Icon.BalloonTipText)
            Assert.Equal("Flatdata version 1.56D - Running", f.n_Icon.Text)
        Finally
            Flatdata.My.MyProject.Forms.frmSQLConverter = Nothing
            File.Delete("C:\SQL_app_DB.mdb")
        End Try
    End Sub

    <Fact>
    Public Sub MatchingTableStartsRunningAndConnected()
        ' The table matches the header that gen.xml names, so the converter starts converting in
        ' state 1, with a connection.
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        WriteGen(Header, True, 2)

        Dim f As frmSQLConverter = Converter()

        Assert.Equal(1, f.mDB_Table_status)
        Assert.True(f.mStartConvert)
        Assert.True(Worker(f).DB_connected)
    End Sub

    <Fact>
    Public Sub MissingCsvFolderIsReported()
        ' The CSV folder is removed before the converter starts, and the balloon must report it.
        Directory.Delete(Csv)
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        WriteGen(Header, True, 2)

        Dim f As frmSQLConverter = Converter()

        Assert.Equal("  CSV file folder not found...", f.n_Icon.BalloonTipText)
    End Sub
End Class
