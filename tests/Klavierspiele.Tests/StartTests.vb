Public Class StartTests

    <Fact>
    Public Sub ProgramStartShowsMainWindowInDemoModeAndSavesDevicesOnClose()
        Dim app As New Klavierspiele.My.MyApplication
        Dim tabs As Integer = 0
        Dim outDevs As String = ""
        Dim main As FrmMain = Nothing
        Dim tmr As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 Dim f As FrmMain = Application.OpenForms.OfType(Of FrmMain).FirstOrDefault
                                 If f Is Nothing OrElse Not f.Visible OrElse Key(f, 60) Is Nothing Then Exit Sub
                                 tmr.Stop()
                                 main = f
                                 tabs = f.TabControl1.TabCount
                                 outDevs = String.Join(",", f.CaDLL1.tscboMidiOutDevs.Items.Cast(Of String))
                                 Assert.True(CMidi.MidiOutAktiv And CMidi.MidiInAktiv)
                                 f.Close()
                             End Sub
        app.Run(New String() {})
        tmr.Dispose()
        main.CaDLL1 = Nothing

        Assert.Equal(4, tabs)
        Assert.Equal("Stand-in Synthesizer", outDevs)
        Assert.Equal("Klavierspiele", CG.ProgName)
        Assert.Equal("KLTR", CG.SWC)
        Assert.False(CG.IsVollversion)
        Dim hwc As String = CG.GetHardwareCode()
        Assert.Equal(4, hwc.Length)
        Assert.NotEqual("ERRO", hwc)
        Assert.Equal("Stand-in Synthesizer", GetSetting("Lorlenor", "KLTR", "MidiOutDev"))
    End Sub
End Class
