''' <summary>The Configuration dialog, opened from the tray menu on gen.xml.</summary>
Public Class ConfigurationTests
    Inherits FlatdataTest

    ''' <summary>
    ''' Clicks the tray menu's Configuration item on the default-instance converter form, then
    ''' returns the default-instance settings form, which is the dialog that click opened.
    ''' </summary>
    Private Function OpenFromTray() As frmSetting
        Dim f As frmSQLConverter = Flatdata.My.MyProject.Forms.frmSQLConverter
        f.mnuConfiguration.PerformClick()
        Return Flatdata.My.MyProject.Forms.frmSetting
    End Function

    ''' <summary>
    ''' Reads one gen.xml block through XML_engine and returns one field of it. The fields follow
    ''' the order the inserts write them: in the database block, 1 is the table, 2 the columns and 4
    ''' the create flag; in the operation block, 1 is the backup folder and 2 the backup option.
    ''' </summary>
    Private Function GenValue(ByVal block As String, ByVal index As Integer) As String
        Dim values() As String = Nothing
        Call New XML_engine(GenXml).Read_data(block, values)
        Return values(index)
    End Function

    <Fact>
    Public Sub OpensFilledFromGenXmlAndCancelCloses()
        ' Columns Tag,Val, table creation off and backup option 3. The dialog must show each of
        ' these values, with the column box disabled because creation is off and the Delete choice
        ' checked for option 3.
        WriteGen("Tag,Val", False, 3)

        Dim s As frmSetting = OpenFromTray()

        Assert.True(s.Visible)
        Assert.Equal(Db, s.txtDBpath.Text)
        Assert.Equal("T1", s.txtDBtable.Text)
        Assert.Equal("Tag,Val", s.txtTblCol.Text)
        Assert.False(s.chkTblCreate.Checked)
        Assert.False(s.txtTblCol.Enabled)
        Assert.Equal(Csv, s.txtCSVpath.Text)
        Assert.Equal(Backup, s.txtBackupFolder.Text)
        Assert.True(s.rdDelete.Checked)
        ' Cancel must close and dispose the dialog.
        s.cmdCancel.PerformClick()
        Assert.True(s.IsDisposed)
    End Sub

    <Fact>
    Public Sub UnreadableGenXmlIsReportedOnceAndTheDialogStaysClosed()
        ' gen.xml is written so that the converter form can be built, then deleted so that the
        ' Configuration click finds nothing to read.
        WriteGen("", False, 2)
        Dim f As frmSQLConverter = Flatdata.My.MyProject.Forms.frmSQLConverter
        File.Delete(GenXml)

        ' Exactly one box is expected, so the click must stop after the load error instead of
        ' going on to show the dialog.
        Assert.Equal({"Failed to load the database parameters !"}, Answer(AddressOf f.mnuConfiguration.PerformClick, DialogResult.OK))
    End Sub

    <Fact>
    Public Sub EmptyRequiredFieldTurnsGreenAndApplyIsRefused()
        WriteGen("", False, 2)
        Dim s As frmSetting = OpenFromTray()
        ' The table box is emptied and its colour reset, so a green box afterwards can only come
        ' from Apply's check.
        s.txtDBtable.Text = ""
        s.txtDBtable.BackColor = Color.White

        Dim boxes As List(Of String) = Answer(AddressOf s.cmdApply.PerformClick, DialogResult.OK)

        Assert.Equal({"Invalid data in the parameter setting !"}, boxes)
        Assert.Equal(Color.LightGreen, s.txtDBtable.BackColor)
        ' A refused Apply writes nothing, so gen.xml still holds the old table name, and the
        ' dialog stays open.
        Assert.Equal("T1", GenValue("database", 1))
        Assert.False(s.IsDisposed)
    End Sub

    <Fact>
    Public Sub ApplyWritesGenXmlAndNoDefersTheRestart()
        WriteGen("", False, 2)
        Dim s As frmSetting = OpenFromTray()
        ' Turning creation on enables the column box for Tag, and Copy should be stored as backup
        ' option 1.
        s.chkTblCreate.Checked = True
        s.txtTblCol.Text = "Tag"
        s.txtBackupFolder.Text = Path.Combine(Work, "keep")
        s.rdCopy.Checked = True

        ' The first box is answered Yes and the second No. The test then expects gen.xml written
        ' but no restart scheduled.
        Dim boxes As List(Of String) = Answer(AddressOf s.cmdApply.PerformClick, DialogResult.Yes, DialogResult.No)

        Assert.Equal(2, boxes.Count)
        Assert.Equal({"Tag", "1"}, {GenValue("database", 2), GenValue("database", 4)})
        Assert.Equal({Path.Combine(Work, "keep"), "1"}, {GenValue("operation", 1), GenValue("operation", 2)})
        Dim f As frmSQLConverter = Flatdata.My.MyProject.Forms.frmSQLConverter
        ' After No, mRestartSQLApp stays 0, and only the balloon tells the user that a restart is
        ' needed.
        Assert.Equal(0, f.mRestartSQLApp)
        Assert.Equal("The new database parameter will take effect after restarting Flatdata.", f.n_Icon.BalloonTipText)
        Assert.True(s.IsDisposed)
    End Sub

    <Fact>
    Public Sub ParameterChangeTellsDatabaseFromOperationChanges()
        ' A fresh frmSetting is built directly rather than from the tray, so that
        ' Check_ParameterChange can be called on its own.
        WriteGen("Tag", True, 0)
        Dim s As New frmSetting()

        ' Expected results: 0 while the boxes match gen.xml, 1 when a database field differs, and
        ' 2 when only an operation field differs. The table is set back to T1 before the CSV path
        ' change, so that only the operation block differs.
        Assert.Equal(0, s.Check_ParameterChange())
        s.txtDBtable.Text = "T2"
        Assert.Equal(1, s.Check_ParameterChange())
        s.txtDBtable.Text = "T1"
        s.txtCSVpath.Text = Backup
        Assert.Equal(2, s.Check_ParameterChange())
        s.Dispose()
    End Sub
End Class
