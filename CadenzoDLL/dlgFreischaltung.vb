''' <summary>
''' A modal dialog that collects three short codes, exposed as HWC, SWC and CSM, and returns OK or
''' Cancel. On load it fills HWC from CG.GetHardwareCode and prefills the other two boxes when a
''' saved csm value matches CG.GetDemoCheck. Focus then advances box by box as each box reaches four
''' characters.
''' </summary>
Public Class DlgFreischaltung

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult makes ShowDialog return OK, after which the caller can read the
        ' three properties.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Public Property HWC() As String
        Get
            Return txtHWC.Text
        End Get
        Set(ByVal value As String)
            txtHWC.Text = value
        End Set
    End Property

    Public Property SWC() As String
        Get
            Return txtSWC.Text
        End Get
        Set(ByVal value As String)
            txtSWC.Text = value
        End Set
    End Property

    Public Property CSM() As String
        Get
            Return txtCSM.Text
        End Get
        Set(ByVal value As String)
            txtCSM.Text = value
        End Set
    End Property

    Private Sub DlgFreischaltung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHWC.Text = CG.GetHardwareCode("C:\")
        ' GetSetting reads key csm under application Lorlenor and section CG.SWC, and returns an
        ' empty string when the entry is missing.
        Dim savedCsm As String = GetSetting("Lorlenor", CG.SWC, "csm", "")

        If CG.GetDemoCheck(txtHWC.Text, CG.SWC) = savedCsm Then
            txtSWC.Text = CG.SWC
            txtCSM.Text = savedCsm
            OK_Button.Focus()
        Else
            ' On a mismatch nothing is prefilled, so entry starts in the SWC box.
            txtSWC.Select()
        End If
    End Sub

    Private Sub txtHWC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHWC.TextChanged
        ' Only a length of exactly four moves focus, so pasting longer text does not advance.
        If Len(txtHWC.Text) = 4 Then txtSWC.Focus()
    End Sub

    Private Sub txtSWC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSWC.TextChanged
        If Len(txtSWC.Text) = 4 Then txtCSM.Focus()
    End Sub

    Private Sub txtCSM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCSM.TextChanged
        If Len(txtCSM.Text) = 4 Then OK_Button.Focus()
    End Sub
End Class
