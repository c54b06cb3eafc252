''' <summary>The settings file rules that XML_engine keeps for gen.xml.</summary>
Public Class XmlEngineTests
    Inherits FlatdataTest

    ''' <summary>
    ''' A gen.xml in the work folder, separate from the program folder's file that the forms read.
    ''' </summary>
    Private ReadOnly mXml As String = Path.Combine(Work, "gen.xml")

    <Fact>
    Public Sub CreateXmlLeavesAnExistingFileAlone()
        Dim x As New XML_engine(mXml)

        ' Create_XML gives 1 when it makes the file and 2 when the file exists, leaving the
        ' existing content unchanged.
        Assert.Equal(1, x.Create_XML())
        x.Insert_Database("p", "t", "", False, False)
        Dim before As String = File.ReadAllText(mXml)
        Assert.Equal(2, x.Create_XML())
        Assert.Equal(before, File.ReadAllText(mXml))
    End Sub

    <Fact>
    Public Sub InsertsWriteFieldsInTheOrderReadersIndex()
        Dim x As New XML_engine(mXml)
        x.Create_XML()
        ' True and False are stored as 1 and 0, and Read_data's array has one slot more than the
        ' fields, left Nothing.
        Assert.Equal(1, x.Insert_Database("p", "t", "a,b", True, False))
        Assert.Equal(1, x.Insert_Operation("csv", "bck", 3, "h"))
        Dim values() As String = Nothing

        Assert.Equal(1, x.Read_data("database", values))
        Assert.Equal({"p", "t", "a,b", "1", "0", Nothing}, values)
        x.Read_data("operation", values)
        Assert.Equal({"csv", "bck", "3", "h", Nothing}, values)
    End Sub

    <Fact>
    Public Sub ReadTakesTheFirstMatchingBlockAndUpdateOnlyTheFirstElement()
        Dim x As New XML_engine(mXml)
        Dim values() As String = Nothing
        ' Read_data gives 0 before the file exists. Block and element names match in any letter
        ' case, and with two database blocks both the update and the read touch only the first, as
        ' the untouched second path shows.
        Assert.Equal(0, x.Read_data("database", values))
        x.Create_XML()
        x.Insert_Database("first", "t1", "", False, False)
        x.Insert_Database("second", "t2", "", False, False)

        Assert.Equal(1, x.Update_data("DATABASE", "dbpath", "new"))
        x.Read_data("DataBase", values)

        Assert.Equal({"new", "t1"}, values.Take(2))
        Assert.Contains("<DBpath>second</DBpath>", File.ReadAllText(mXml))
    End Sub
End Class
