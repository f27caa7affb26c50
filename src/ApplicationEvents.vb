Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Makes the default instance of FrmMain the startup form.
        ''' </summary>
        Protected Overrides Sub OnCreateMainForm()
            MainForm = FrmMain
        End Sub
    End Class
End Namespace
