Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Flatdata.frmSQLConverter
        End Sub
    End Class
End Namespace
