Namespace My
    ''' <summary>
    ''' The application framework's start: frmMain is the main form.
    ''' </summary>
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.APIinfo.frmMain
        End Sub
    End Class
End Namespace
