''' <summary>
''' About dialog whose labels and logo act as links. Clicking the site label or the logo opens the
''' web address, and clicking the email label opens a mailto link, all through OpenURL. MouseMove
''' handlers give hover feedback: over a link label the cursor becomes a hand and that label turns
''' red. Moving over the form's own surface restores the default cursor and turns both labels blue.
''' </summary>
Public NotInheritable Class AboutSoft

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub lblSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSite.Click
        OpenURL("http://www.softwarehome.example")
    End Sub

    Private Sub lblSite_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblSite.MouseMove
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Hand
        lblSite.ForeColor = Color.Red
    End Sub

    ''' <summary>
    ''' Process.Start passes the URL or mailto string to the shell, which opens the registered
    ''' browser or mail client.
    ''' </summary>
    Private Sub OpenURL(ByVal URL As String)

        Dim hprocess As Process 'Creates new process instance
        hprocess = System.Diagnostics.Process.Start(URL)
        ' Start can return Nothing when no new process is created. Dispose only frees the handle
        ' and leaves the opened program running.
        If hprocess IsNot Nothing Then hprocess.Dispose()

    End Sub

    Private Sub lblEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmail.Click
        OpenURL("mailto:author@mail.example")
    End Sub

    Private Sub AboutSoft_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        lblEmail.ForeColor = Color.Blue
        lblSite.ForeColor = Color.Blue
    End Sub
    Private Sub lblEmail_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblEmail.MouseMove
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Hand
        lblEmail.ForeColor = Color.Red
    End Sub

    Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
        OpenURL("http://www.softwarehome.example")
    End Sub
End Class
