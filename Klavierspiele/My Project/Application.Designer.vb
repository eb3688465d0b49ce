Namespace My
    ' Start of the VB application framework: FrmMain is the main form.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Klavierspiele.FrmMain
        End Sub

        ' Read by the generated Main: with GDI+ text rendering Mono also draws the text of a label
        ' whose line is taller than its client area, as in the games' score boxes.
        Protected Shared Shadows ReadOnly Property UseCompatibleTextRendering() As Boolean
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace
