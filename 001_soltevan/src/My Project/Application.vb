Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            ' The application framework creates and shows frmPLLIB's default instance at startup.
            Me.MainForm = Global.soltevan.frmPLLIB
        End Sub
    End Class
End Namespace
