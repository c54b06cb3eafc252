''' <summary>The Existing table job and the database rules that SQL_engine keeps.</summary>
Public Class DatabaseTests
    Inherits FlatdataTest

    <Fact>
    Public Sub ExistingTableWithOtherColumnsKeepsEngineOffline()
        ' T1 has Tag and Val while gen.xml names Timestamp, Values and Qualities. The converter
        ' finds the mismatch, takes state 3, and does not start converting.
        MakeTable("T1", "Tag", "Val")
        WriteGen(Header, True, 2)

        Dim f As frmSQLConverter = Converter()

        Assert.Equal(3, f.mDB_Table_status)
        Assert.False(f.mStartConvert)
        Assert.Equal("Flatdata version 1.56D - offline", f.n_Icon.Text)
    End Sub

    <Fact>
    Public Sub CreateDatabaseMakesTheFileAndLeavesAnExistingOneAlone()
        Dim engine As New SQL_engine(Nothing)

        ' CreateDatabase gives 1 when it makes the file and 0 when the file is already there. The
        ' table made in between must survive the second call.
        Assert.Equal(1, engine.CreateDatabase(0, Db))
        Assert.True(File.Exists(Db))
        Assert.Equal(1, engine.Create_table(Db, "T1", {"Tag"}))
        Assert.Equal(0, engine.CreateDatabase(0, Db))
        Assert.Equal(1, engine.IsDBTable(Db, "T1"))
    End Sub

    <Fact>
    Public Sub CreateTableResults()
        Dim engine As New SQL_engine(Nothing)

        ' Expected results: 0 while the database file is missing, -1 when a column name is empty,
        ' 1 when the table is made, and 3 when T1 already exists.
        Assert.Equal(0, engine.Create_table(Db, "T1", {"Tag"}))
        engine.CreateDatabase(0, Db)
        Assert.Equal(-1, engine.Create_table(Db, "T1", {"Tag", ""}))
        Assert.Equal(1, engine.Create_table(Db, "T1", {"[Timestamp]", "[Values]", "[Qualities]"}))
        Assert.Equal(3, engine.Create_table(Db, "T1", {"Tag"}))
    End Sub

    <Fact>
    Public Sub IsDBTableFailsForAMissingTableOrFile()
        Dim missing As String = Path.Combine(Work, "none.mdb")
        Dim engine As SQL_engine = MakeTable("T1", "Tag")

        ' Both a table the file lacks and a file that is not there give -1, and asking about the
        ' missing file must not create it.
        Assert.Equal(-1, engine.IsDBTable(Db, "T2"))
        Assert.Equal(-1, engine.IsDBTable(missing, "T1"))
        Assert.False(File.Exists(missing))
    End Sub

    <Fact>
    Public Sub CurrentTableColumnsMatchOnlyColumnsTheTableHas()
        Dim engine As SQL_engine = MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        engine.DBPath = Db
        engine.DBTablename = "T1"

        ' The result is 1 only when each given column is in DBTablename's table; one unknown
        ' column, Tag, gives 0.
        Assert.Equal(1, engine.DB_CurrentTableColumns({"[Timestamp]", "[Values]", "[Qualities]"}))
        Assert.Equal(0, engine.DB_CurrentTableColumns({"[Timestamp]", "Tag"}))
    End Sub
End Class
