Namespace My
    ' Start of the VB application framework: FrmMain is the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Klavierspiele.FrmMain
        End Sub
    End Class
End Namespace
