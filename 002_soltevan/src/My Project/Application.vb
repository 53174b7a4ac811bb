Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Makes frmSolteVan the form the application opens at startup.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.soltevan.frmSolteVan
        End Sub
    End Class
End Namespace
