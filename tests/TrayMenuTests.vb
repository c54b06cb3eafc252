''' <summary>Stop / Start, the Info menu, the About box, closing and Exit, from the tray menu.</summary>
Public Class TrayMenuTests
    Inherits FlatdataTest

    ''' <summary>
    ''' Makes a converter whose table matches gen.xml, so it starts running. The form is listed for
    ''' disposal by the base class.
    ''' </summary>
    Private Function Running() As frmSQLConverter
        MakeTable("T1", "[Timestamp]", "[Values]", "[Qualities]")
        WriteGen(Header, True, 2)
        Return Converter()
    End Function

    <Fact>
    Public Sub StopAndStartAskThenSwitchConversion()
        Dim f As frmSQLConverter = Running()

        ' Answering No leaves conversion on. Answering Yes turns it off, swaps which of Start and
        ' Stop is enabled, and marks the tray text Stopped.
        Answer(AddressOf f.mnuStop.PerformClick, DialogResult.No)
        Assert.True(f.mStartConvert)
        Assert.True(f.mnuStop.Enabled)

        Assert.Equal({"Stop the CSV data conversion now ?"}, Answer(AddressOf f.mnuStop.PerformClick, DialogResult.Yes))
        Assert.False(f.mStartConvert)
        Assert.True(f.mnuStart.Enabled)
        Assert.False(f.mnuStop.Enabled)
        Assert.Equal("Flatdata version 1.56D - Stopped...", f.n_Icon.Text)

        ' Start asks as well, and Yes turns conversion back on with a balloon saying so.
        Answer(AddressOf f.mnuStart.PerformClick, DialogResult.Yes)
        Assert.True(f.mStartConvert)
        Assert.False(f.mnuStart.Enabled)
        Assert.True(f.mnuStop.Enabled)
        Assert.Equal("The data conversion is started by user.", f.n_Icon.BalloonTipText)
    End Sub

    <Fact>
    Public Sub UserManualMissingShowsTheErrorBox()
        Dim f As frmSQLConverter = Running()

        ' The test expects one error box from the manual item.
        Assert.Equal({"Failed to open the Flatdata user manual."}, Answer(AddressOf f.mnuUserManual.PerformClick, DialogResult.OK))
    End Sub

    <Fact>
    Public Sub AboutLinksTurnRedUnderTheMouseAndBlueOffThem()
        Dim f As frmSQLConverter = Running()
        f.mnuAbout.PerformClick()
        Dim a As AboutSoft = Flatdata.My.MyProject.Forms.AboutSoft
        ' A move with no button at point 2,2. A label's own OnMouseMove turns it red, and the
        ' form's OnMouseMove turns both labels back to blue.
        Dim move As New MouseEventArgs(MouseButtons.None, 0, 2, 2, 0)

        Assert.True(a.Visible)
        Assert.NotNull(a.picLogo.Image)
        CallPrivate(a.lblSite, "OnMouseMove", move)
        CallPrivate(a.lblEmail, "OnMouseMove", move)
        Assert.Equal({Color.Red, Color.Red}, {a.lblSite.ForeColor, a.lblEmail.ForeColor})
        CallPrivate(a, "OnMouseMove", move)
        Assert.Equal({Color.Blue, Color.Blue}, {a.lblSite.ForeColor, a.lblEmail.ForeColor})
    End Sub

    <Fact>
    Public Sub ClosingHidesAndExitAnsweredNoKeepsRunning()
        Dim f As frmSQLConverter = Running()
        ' The form is shown first so that Close has something to hide. Closing hides it without
        ' disposing it, and Exit answered No keeps it alive.
        f.Show()

        f.Close()
        Assert.False(f.Visible)
        Assert.False(f.IsDisposed)

        Assert.Equal({"Do you want to terminate Flatdata now ?"}, Answer(AddressOf f.mnuExit.PerformClick, DialogResult.No))
        Assert.False(f.IsDisposed)
    End Sub
End Class
