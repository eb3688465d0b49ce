''' <summary>
''' Drives the main window's MIDI wiring from end to end. Each test opens a fresh FrmMain with
''' ShowMain, acts through the piano keys, the keyboard input or CaDLL1's toolbar controls, and
''' closes the window in Finally with CloseMain. Sound output is checked by taking SynthMark before
''' the action and reading SynthLines(mark) afterwards, which gives the hex messages the synthesizer
''' received since that mark. Keyboard input is checked by polling with WaitFor, while the effects
''' of mouse clicks and toolbar changes are asserted at once.
''' </summary>
Public Class MidiDeviceTests

    <Fact>
    Public Sub MouseKeyGoesToTheSynthesizerAndShowsTheKeyPressed()
        Dim f As FrmMain = ShowMain()
        Try
            Dim mark As Long = SynthMark()
            MouseKey(f, 60, True)
            ' Pressing the key swaps its picture for the pressed white-key image, and releasing it
            ' puts the plain image back; Assert.Same compares the very Image objects.
            Assert.Same(f.CaDLL1.picTasteWeiss4.Image, Key(f, 60).Image)
            MouseKey(f, 60, False)
            Assert.Same(f.CaDLL1.picTasteWeiss1.Image, Key(f, 60).Image)
            ' Hex 3C is note 60 and hex 64 is velocity 100; the release goes out as its own
            ' message with velocity 00.
            Assert.Equal({"91 3C 64", "81 3C 00"}, SynthLines(mark))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub KeyboardNotesLightKeysCountForReplayAndEchoOnlyWithAnInstrument()
        Dim f As FrmMain = ShowMain()
        Try
            ' With an instrument chosen the keyboard's note sounds through MIDI out.
            f.CaDLL1.tscboMidiOutInstruments.SelectedIndex = 1
            ' Two notes of pitch 62 in the music and NachspielKanal 0 make the played key count
            ' towards replay, which li_Gespielt then records.
            CG.cMF.AddNote(62, 100, 0)
            CG.cMF.AddNote(62, 0, 480)
            f.CaDLL1.NachspielKanal = 0
            Dim mark As Long = SynthMark()
            KeyboardSend("90 3E 64")
            Assert.True(WaitFor(Function() CG.li_Gespielt.Count = 1))
            Assert.Equal(62S, CG.li_Gespielt(0).note)
            Assert.Same(f.CaDLL1.picTasteWeiss4.Image, Key(f, 62).Image)
            Assert.True(WaitFor(Function() SynthLines(mark).Contains("90 3E 64")))

            ' The external keyboard as sound source (first entry): no echo.
            f.CaDLL1.NachspielKanal = -1
            ' Index 0 maps to instrument number -1, as the next assert shows, and with it the
            ' played note is no longer echoed.
            f.CaDLL1.tscboMidiOutInstruments.SelectedIndex = 0
            Assert.Equal(-1S, CMidi.i_InstrNr)
            mark = SynthMark()
            KeyboardSend("80 3E 00")
            Assert.True(WaitFor(Function() Key(f, 62).Image Is f.CaDLL1.picTasteWeiss1.Image))
            ' The release still turns the key's picture back, yet the synthesizer receives
            ' nothing.
            Assert.Empty(SynthLines(mark))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub PedalControllersFromTheKeyboardLightTheirLabels()
        Dim f As FrmMain = ShowMain()
        Try
            ' Controllers hex 40 and 43 (64 and 67) at value 7F light the right and left pedal
            ' labels, the middle label stays off, and value 00 turns the right label off again.
            KeyboardSend("B0 40 7F")
            KeyboardSend("B0 43 7F")
            Assert.True(WaitFor(Function() f.CaDLL1.tslblPedalRechts.Enabled And f.CaDLL1.tslblPedalLinks.Enabled))
            Assert.False(f.CaDLL1.tslblPedalMitte.Enabled)
            KeyboardSend("B0 40 00")
            Assert.True(WaitFor(Function() Not f.CaDLL1.tslblPedalRechts.Enabled))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub ChoosingAnInstrumentSendsProgramChangeAndHeadersMoveToTheNextInstrument()
        Dim f As FrmMain = ShowMain()
        Try
            Dim mark As Long = SynthMark()
            f.CaDLL1.tscboMidiOutInstruments.SelectedIndex = 3
            ' Choosing index 3 sends program 2 on channels 0, 1 and 2 at once.
            Assert.Equal({"C0 02", "C1 02", "C2 02"}, SynthLines(mark))
            f.CaDLL1.tscboMidiOutInstruments.SelectedItem = "ORGEL"
            ' The header text is not kept as the selection; it moves on to the next instrument,
            ' whose program, hex 10 (16), is one below the 017 in the item's name.
            Assert.Equal("017 Hammondorgel", f.CaDLL1.tscboMidiOutInstruments.SelectedItem)
            Assert.Contains("C0 10", SynthLines(mark))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub MidiOutSwitchedOffSendsNothing()
        Dim f As FrmMain = ShowMain()
        Try
            f.CaDLL1.tsbtnMidiOutAktiv.PerformClick()
            Assert.False(CMidi.MidiOutAktiv)
            Assert.False(f.CaDLL1.tsbtnMidiOutAktiv.Checked)
            Assert.False(f.CaDLL1.tscboMidiOutInstruments.Enabled)
            Dim mark As Long = SynthMark()
            Tap(f, 64)
            Assert.Empty(SynthLines(mark))
            ' mark is not taken again, so the only two lines after switching back on show that
            ' nothing was sent while MIDI out was off.
            f.CaDLL1.tsbtnMidiOutAktiv.PerformClick()
            Assert.True(CMidi.MidiOutAktiv)
            Tap(f, 64)
            Assert.Equal({"90 40 64", "90 40 00"}, SynthLines(mark))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub DevicesAndInstrumentAreSavedOnCloseAndRestoredOnTheNextStart()
        Dim f As FrmMain = ShowMain()
        ' No Try here, because index 5 and MIDI in switched off must both be in place when
        ' CloseMain saves them.
        f.CaDLL1.tscboMidiOutInstruments.SelectedIndex = 5
        f.CaDLL1.tsbtnMidiInAktiv.PerformClick()
        Assert.False(CMidi.MidiInAktiv)
        CloseMain(f)

        f = ShowMain()
        Try
            Assert.Equal(5, f.CaDLL1.tscboMidiOutInstruments.SelectedIndex)
            Assert.Equal(5S, CMidi.i_InstrNr)
            Assert.False(CMidi.MidiInAktiv)
            Assert.True(CMidi.MidiOutAktiv)
            Assert.Equal("Stand-in Keyboard", f.CaDLL1.tscboMidiInDevs.Text)
        Finally
            ' Switching MIDI in back on and returning to index 1 means this close saves that state
            ' for the next start.
            f.CaDLL1.tsbtnMidiInAktiv.PerformClick()
            f.CaDLL1.tscboMidiOutInstruments.SelectedIndex = 1
            CloseMain(f)
        End Try
    End Sub
End Class
