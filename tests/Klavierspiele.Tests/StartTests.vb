''' <summary>
''' Starts the whole program through its application Main and inspects the running main window from
''' a timer, because Main does not return until that window closes. The timer polls every 50 ms
''' until FrmMain is visible with key 60 present. It then records the tab count, the MIDI out
''' devices, the device states and whether game 1's score box has dark pixels, and closes the
''' window. Main then returns to the asserts on program identity, demo mode, hardware code and the
''' saved MIDI out device.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub ProgramStartShowsMainWindowInDemoModeAndSavesDevicesOnClose()
        Dim tabs As Integer = 0
        Dim scoreDrawn As Boolean = False
        Dim outDevs As String = ""
        Dim main As FrmMain = Nothing
        Dim tmr As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 Dim f As FrmMain = Application.OpenForms.OfType(Of FrmMain).FirstOrDefault
                                 If f Is Nothing OrElse Not f.Visible OrElse Key(f, 60) Is Nothing Then Exit Sub
                                 ' Stopping the timer first keeps a later tick from repeating this
                                 ' check while the window is closing.
                                 tmr.Stop()
                                 main = f
                                 tabs = f.TabControl1.TabCount
                                 outDevs = String.Join(",", f.CaDLL1.tscboMidiOutDevs.Items.Cast(Of String))
                                 Assert.True(CMidi.MidiOutAktiv And CMidi.MidiInAktiv)
                                 ' Game 1's score box draws its text (dark pixels on its light background).
                                 Using bmp As New Bitmap(f.lblScore1.Width, f.lblScore1.Height)
                                     f.lblScore1.DrawToBitmap(bmp, New Rectangle(Point.Empty, bmp.Size))
                                     ' Any pixel with a brightness below 0.3 counts as drawn text;
                                     ' the flat index i visits pixels row by row, as column i Mod
                                     ' width and row i \ width.
                                     scoreDrawn = Enumerable.Range(0, bmp.Width * bmp.Height).Any(Function(i) bmp.GetPixel(i Mod bmp.Width, i \ bmp.Width).GetBrightness < 0.3)
                                 End Using
                                 f.Close()
                             End Sub
        ' The Main that the compiler generates for the VB application framework, as Mono runs it.
        Klavierspiele.My.MyApplication.Main(New String() {})
        tmr.Dispose()
        main.CaDLL1 = Nothing

        Assert.Equal(4, tabs)
        Assert.True(scoreDrawn, "game 1's score box shows no text")
        Assert.Equal("Stand-in Synthesizer", outDevs)
        Assert.Equal("Klavierspiele", CG.ProgName)
        Assert.Equal("KLTR", CG.SWC)
        Assert.False(CG.IsVollversion)
        Dim hwc As String = CG.GetHardwareCode()
        ' The hardware code has four characters and is not ERRO.
        Assert.Equal(4, hwc.Length)
        Assert.NotEqual("ERRO", hwc)
        ' Closing the window saved the MIDI out device under the KLTR section.
        Assert.Equal("Stand-in Synthesizer", GetSetting("Lorlenor", "KLTR", "MidiOutDev"))
    End Sub
End Class
