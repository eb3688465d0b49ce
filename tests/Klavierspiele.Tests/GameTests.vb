Public Class GameTests

    ''' <summary>
    ''' Reads CG.cMF when called, so it always sees the current melody. It keeps the key number of
    ''' each note-on (status &amp;H90 to &amp;H9F, any of the 16 channels) whose velocity is above
    ''' 0, because these files mark a release as a note-on with velocity 0.
    ''' </summary>
    Private Shared Function NotesOn() As Integer()
        Return CG.cMF.tMidi.Track(0).Where(Function(e) e.Data(0) >= &H90 And e.Data(0) <= &H9F And e.Data(2) > 0).Select(Function(e) CInt(e.Data(1))).ToArray
    End Function

    ''' <summary>Plays along: presses each note of the music as it is played for the replay check.</summary>
    Private Shared Function PlayAlong(ByVal f As FrmMain) As Timer
        ' Remembers which MidiFile2 already has the handler, so each instance gets it only once;
        ' after CG.cMF is replaced, the next tick attaches to the new file.
        Dim heard As MidiFile2 = Nothing
        Dim tmr As New Timer With {.Interval = 10, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 If CG.cMF Is heard Then Exit Sub
                                 heard = CG.cMF
                                 AddHandler heard.Midi_Out, Sub(bytes, kanal)
                                                                ' Answers only while CG.i_NachspielKanal is 0, and
                                                                ' only to a press on the first channel (&H90 with
                                                                ' velocity above 0); releases are skipped because
                                                                ' Tap sends its own.
                                                                If CG.i_NachspielKanal = 0 AndAlso bytes(0) = &H90 AndAlso bytes(2) > 0 Then Tap(f, bytes(1))
                                                            End Sub
                             End Sub
        ' The caller disposes this timer with Using, which stops new attachments; handlers already
        ' added stay on their files.
        Return tmr
    End Function

    ''' <summary>
    ''' Three tones and index 0 of the other boxes, so the game 2 test can expect exactly three
    ''' notes from Neu.
    ''' </summary>
    Private Shared Sub FastMelodies(ByVal f As FrmMain)
        f.cboTonAnz.Text = "3"
        f.cboTonPlus.SelectedIndex = 0
        f.cboSpeed.SelectedIndex = 0
        f.cboRhythmus.SelectedIndex = 0
    End Sub

    <Fact>
    Public Sub Game1RightToneScoresAndAddsATone_WrongToneEndsTheGame()
        Dim f As FrmMain = ShowMain()
        Try
            ' Tab 1 is game 1, which begins with a single tone and waits for it to be replayed.
            f.TabControl1.SelectedIndex = 1
            f.btnStartStop.PerformClick()
            Assert.Equal("Bitte nachspielen!", f.lblInfo.Text)
            Dim tones As Integer() = NotesOn()
            Assert.Single(tones)
            ' Replaying the tone scores one point, makes it the high score, and extends the melody
            ' to two tones that keep the first one.
            Tap(f, CByte(tones(0)))
            Assert.Equal("001", f.lblScore1.Text)
            Assert.Equal("001", f.lblHigh1.Text)
            Assert.Equal(2, NotesOn.Length)
            Assert.Equal(tones(0), NotesOn()(0))

            ' The "Falsch" label may show only for a moment, so a 50 ms probe ORs in every
            ' sighting while the wrong note is being handled.
            Dim sawFalsch As Boolean = False
            Using probe As New Timer With {.Interval = 50, .Enabled = True}
                AddHandler probe.Tick, Sub() sawFalsch = sawFalsch Or f.lblFalsch.Visible
                f.CaDLL1.PlayNote(40, 100)
            End Using
            Assert.True(sawFalsch)
            Assert.Equal("Bitte ein Spiel wählen!", f.lblInfo.Text)
            Assert.Equal("Start", f.btnStartStop.Text)
            ' Losing ends the game, returns to the game choice and leaves no music on track 0.
            Assert.False(CG.cMF.HasMusic(0))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub Game2PlayAlongIsEvaluated_NochmalKeepsTheMelody_NeuMakesANewOne()
        Dim f As FrmMain = ShowMain()
        Try
            FastMelodies(f)
            f.TabControl1.SelectedIndex = 2
            ' PlayAlong replays every note at once, so the evaluation must find no wrong notes;
            ' the failure message adds the melody for diagnosis.
            Using PlayAlong(f)
                f.btnStartStop.PerformClick()
                Assert.True(f.txtSpiel2.Text.Contains("Falsch: 0" & Environment.NewLine), f.txtSpiel2.Text & String.Join(",", NotesOn))
                Assert.Matches("Sehr genau: \d x 10 Punkte", f.txtSpiel2.Text)
                Assert.InRange(CInt(f.lblScore2.Text), 15, 30)
                Assert.Equal(f.lblScore2.Text, f.lblHigh2.Text)
                ' The total printed in the text must match the score label, which is also the new
                ' high score.
                Assert.Contains("Punkte: " & CInt(f.lblScore2.Text), f.txtSpiel2.Text)

                Dim melody As MidiFile2 = CG.cMF
                Dim tones As Integer() = NotesOn()
                ' Nochmal replays the same MidiFile2 instance with the same notes, and the second
                ' evaluation adds a second "-----" to the text.
                f.btnSpiel2Nochmal.PerformClick()
                Assert.Same(melody, CG.cMF)
                Assert.Equal(tones, NotesOn)
                Assert.Equal(2, Text.RegularExpressions.Regex.Matches(f.txtSpiel2.Text, "-----").Count)

                ' Neu builds a new file with the three tones chosen by FastMelodies.
                f.btnSpiel2Neu.PerformClick()
                Assert.NotSame(melody, CG.cMF)
                Assert.Equal(3, NotesOn.Length)
            End Using

            ' A range with only c and d still gives three tones, none the same as its predecessor.
            f.cboTonUmfang.Text = "2"
            f.chkSchwarzeTasten.Checked = False
            f.CaDLL1.SetNewMidiFileInstance("")
            ' Runs on a background thread with a 5 s Join, so a generator that cannot avoid
            ' repeats with two tones fails the test instead of hanging.
            Dim worker As New Threading.Thread(Sub() CallPrivate(f, "MelodieCreate", 3S, False, True)) With {.IsBackground = True}
            worker.Start()
            Assert.True(worker.Join(5000), "no melody within 5 s")
            Dim few As Integer() = NotesOn()
            Assert.Equal(3, few.Length)
            Assert.All(few, Sub(t) Assert.Contains(t, {60, 62}))
            ' With two tones and no repeat, only 60,62,60 or 62,60,62 can pass.
            Assert.True(few(0) <> few(1) And few(1) <> few(2), String.Join(",", few))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub Game2VorgabeRecordsUntilTheStopNoteAndPlaysItBack()
        Dim f As FrmMain = ShowMain()
        Try
            f.TabControl1.SelectedIndex = 2
            f.btnVorgeben.PerformClick()
            ' Vorgeben switches the memory file to recording.
            Assert.True(CG.cMF.IsRecording)
            Using PlayAlong(f)
                Tap(f, 60)
                Pump(300)
                Tap(f, 64)
                Pump(300)
                ' Playing the first note again stops the recording: it is not stored, the track
                ' starts with delta 0 so the wait before the first note is dropped, and i_StopTon
                ' returns to 0.
                f.CaDLL1.PlayNote(60, 100)
            End Using
            Assert.Equal({60, 64}, NotesOn)
            Assert.Equal(0, CG.cMF.tMidi.Track(0)(0).DeltaTime)
            Assert.Equal(0, CG.i_StopTon)
            Assert.Equal("Bitte ein Spiel wählen!", f.lblInfo.Text)
            Assert.Matches("Sehr genau: \d x 10 Punkte", f.txtSpiel2.Text)
            Assert.InRange(CInt(f.lblScore2.Text), 10, 20)
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub Game2EvaluationBands()
        Dim f As FrmMain = ShowMain()
        Try
            ' Spiel2_Auswertung is fed directly, without playing; each entry is note 60 with the
            ' given delta, and the assertions fix the tallies and the total of 32, shown padded as
            ' "032".
            CG.li_Gespielt = {100, -100, 101, -300, -301, 1000, 999999, 5000}.Select(Function(d) New CG.NachspielTyp(60, d, 0)).ToList
            CallPrivate(f, "Spiel2_Auswertung")
            For Each line As String In {"Sehr genau: 2 x", "Ziemlich genau: 2 x", "Zu früh: 1 x", "Zu spät: 1 x", "Falsch: 1", "Punkte: 32"}
                Assert.Contains(line, f.txtSpiel2.Text)
            Next
            Assert.Equal("032", f.lblScore2.Text)
        Finally
            CloseMain(f)
        End Try
    End Sub

    ''' <summary>
    ''' The file dialog is modal, so PerformClick returns only after the Dialogs timer has typed the
    ''' path and pressed Open; disposing it afterwards stops the timer.
    ''' </summary>
    Private Shared Function LoadByDialog(ByVal f As FrmMain, ByVal path As String) As Dialogs
        Dim d As New Dialogs With {.Answer = Sub(dlg) Dialogs.Enter(dlg, path)}
        f.btnLaden.PerformClick()
        d.Dispose()
        Return d
    End Function

    <Fact>
    Public Sub Game3LoadedNotesPlayedInOrderAgainstTheCountdownAreEvaluated()
        Dim f As FrmMain = ShowMain()
        Dim path As String = TempFile(".mid")
        Try
            Dim mf As New MidiFile2
            ' Each note is pressed at velocity 100 and released 240 ticks later.
            For Each n As Byte In {60, 62, 64}
                mf.AddNote(n, 100, 0)
                mf.AddNote(n, 0, 240)
            Next
            mf.Save(path)
            f.TabControl1.SelectedIndex = 3
            Dim mark As Long = SynthMark()
            LoadByDialog(f, path)
            Assert.Equal({60, 62, 64}, NotesOn)
            ' Loading plays the piece: three presses plus three releases, each written as a "90 "
            ' line.
            Assert.Equal(6, SynthLines(mark).Count(Function(l) l.StartsWith("90 ")))

            f.btnStartStop.PerformClick()
            Assert.Equal("600", f.lblScore3.Text)
            ' The countdown starts at 600; waiting until it falls below 598 proves it is running
            ' before any note is tapped.
            Assert.True(WaitFor(Function() CInt(f.lblScore3.Text) < 598))
            For Each n As Byte In {60, 62, 64}
                Pump(100)
                Tap(f, n)
            Next
            ' The countdown left after the last correct note gives the speed points.
            Dim speed As Integer = CInt(f.lblScore3.Text)
            Assert.InRange(speed, 500, 597)
            Assert.Contains("Geschwindigkeitspunkte: " & speed.ToString("000"), f.txtSpiel3.Text)
            Assert.Contains("Zusatzpunkte für gespielte Noten: 3 x 5 = 15", f.txtSpiel3.Text)
            Assert.Contains("Zusatzpunkte für gleichmäßigen Anschlag: 5", f.txtSpiel3.Text)
            Assert.Contains("Ergibt eine Gesamtpunktzahl von: " & CInt(f.lblHigh3.Text), f.txtSpiel3.Text)
            ' Total = speed + 15 for notes + 5 for touch + a tempo bonus between 0 and 50, hence
            ' speed+20 to speed+70.
            Assert.InRange(CInt(f.lblHigh3.Text), speed + 20, speed + 70)

            ' A wrong note sets the score to 000.
            f.btnStartStop.PerformClick()
            f.CaDLL1.PlayNote(70, 100)
            ' Note 70 is not the next expected note, so the game stops with 000.
            Assert.Equal("000", f.lblScore3.Text)
            Assert.Equal("Start", f.btnStartStop.Text)
        Finally
            CloseMain(f)
            IO.File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub Game3WithoutMusicShowsAMessage()
        Dim f As FrmMain = ShowMain()
        Try
            f.TabControl1.SelectedIndex = 3
            Using d As New Dialogs
                f.btnStartStop.PerformClick()
                Assert.Equal({"Keine Musik im Speicher: Bitte erst das nachzuspielende Musikstück laden"}, d.Seen)
            End Using
            ' No game is running after the message, so changing tabs is allowed.
            f.TabControl1.SelectedIndex = 1
            Assert.Equal(1, f.TabControl1.SelectedIndex)
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub Game3StatisticBonusesForEvenTempoAndTouch()
        Dim f As FrmMain = ShowMain()
        Try
            ' The first counted note is only the start; note 0 and mistakes are left out.
            CG.li_Gespielt = New List(Of CG.NachspielTyp) From {New CG.NachspielTyp(60, 3000, 90), New CG.NachspielTyp(62, 100, 0), New CG.NachspielTyp(64, 120, 10), New CG.NachspielTyp(0, 5, 0), New CG.NachspielTyp(65, 999999, -100)}
            f.lblScore3.Text = "100"
            ' Of the five entries, three are counted: 3 x 5 = 15, tempo 50 and touch 5 on the
            ' score 100 give 170.
            CallPrivate(f, "Spiel3_Auswertung")
            Assert.Contains("gespielte Noten: 3 x 5 = 15", f.txtSpiel3.Text)
            Assert.Contains("gleichmäßiges Tempo: 50", f.txtSpiel3.Text)
            Assert.Contains("gleichmäßigen Anschlag: 5" & Environment.NewLine & "Ergibt eine Gesamtpunktzahl von: 170", f.txtSpiel3.Text)

            CG.li_Gespielt = New List(Of CG.NachspielTyp) From {New CG.NachspielTyp(60, 0, 0), New CG.NachspielTyp(62, 100, 0), New CG.NachspielTyp(64, 400, 40)}
            ' Deltas 0, 100 and 400 with third values up to 40 earn neither bonus: 100 + 15 = 115.
            ' The high score stays 170 because 115 is lower.
            CallPrivate(f, "Spiel3_Auswertung")
            ' The result text begins with the current date, taken as the first ten characters of
            ' Now.
            Assert.StartsWith(Now.ToString.Substring(0, 10), f.txtSpiel3.Text)
            Assert.Contains("gleichmäßiges Tempo: 0" & Environment.NewLine & "Zusatzpunkte für gleichmäßigen Anschlag: 0" & Environment.NewLine & "Ergibt eine Gesamtpunktzahl von: 115", f.txtSpiel3.Text)
            Assert.Equal("170", f.lblHigh3.Text)

            ' One counted note earns no bonus; with no delta above 0 the spread decides.
            Using d As New Dialogs
                CG.li_Gespielt = New List(Of CG.NachspielTyp) From {New CG.NachspielTyp(60, 40, 0)}
                CallPrivate(f, "Spiel3_Auswertung")
                Assert.Contains("gleichmäßiges Tempo: 0" & Environment.NewLine & "Zusatzpunkte für gleichmäßigen Anschlag: 0" & Environment.NewLine & "Ergibt eine Gesamtpunktzahl von: 105", f.txtSpiel3.Text)
                CG.li_Gespielt = New List(Of CG.NachspielTyp) From {New CG.NachspielTyp(60, 0, 0), New CG.NachspielTyp(62, -300, 0), New CG.NachspielTyp(64, 0, 0)}
                CallPrivate(f, "Spiel3_Auswertung")
                Assert.Contains("gleichmäßiges Tempo: 0" & Environment.NewLine & "Zusatzpunkte für gleichmäßigen Anschlag: 5" & Environment.NewLine & "Ergibt eine Gesamtpunktzahl von: 120", f.txtSpiel3.Text)
                ' No message box may open, even for a single note or for deltas that are all 0 or
                ' negative (105 = 100 + 5; 120 = 100 + 15 + 5).
                Assert.Empty(d.Seen)
            End Using
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub MelodyGeneratorFollowsTheSettingsAndPlaysTheMelody()
        Dim f As FrmMain = ShowMain()
        Try
            f.cboTonAnz.Text = "5"
            f.cboTonPlus.SelectedIndex = 0
            ' A range of 4 without black keys allows only 60, 62 and 64.
            f.cboTonUmfang.Text = "4"
            f.chkSchwarzeTasten.Checked = False
            f.cboRhythmus.SelectedIndex = 1
            f.cboSpeed.SelectedIndex = 0
            Dim mark As Long = SynthMark()
            f.btnMelodieCreate.PerformClick()
            Dim tones As Integer() = NotesOn()
            Assert.Equal(5, tones.Length)
            Assert.All(tones, Sub(t) Assert.Contains(t, {60, 62, 64}))
            Dim lengths = CG.cMF.tMidi.Track(0).Where(Function(e) e.Data(2) = 0).Select(Function(e) e.DeltaTime)
            ' Rhythm index 1 gives lengths of 512 or 1024, read from the release events.
            Assert.All(lengths, Sub(l) Assert.Contains(l, {512, 1024}))
            ' Each press reaches the synthesizer as "90 nn 64" (velocity 100 in hex), in melody
            ' order, which shows the melody was played.
            Assert.Equal(tones.Select(Function(t) "90 " & t.ToString("X2") & " 64"), SynthLines(mark).Where(Function(l) l.EndsWith(" 64")))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub SpeichernQuantisesAndSavesAfterTheCopyrightQuestion()
        Dim f As FrmMain = ShowMain()
        Dim source As String = TempFile(".mid"), target As String = TempFile(".mid")
        Try
            f.TabControl1.SelectedIndex = 3
            Using d As New Dialogs
                f.btnSpeichern.PerformClick()
                Assert.Equal({"Kein Speichern von Midi möglich: Es ist keine Musik im Speicher"}, d.Seen)
            End Using

            IO.File.WriteAllBytes(source, MidiFileTests.Format1File)
            f.DateiLaden(source)
            Dim answer As DialogResult = DialogResult.No
            Dim d2 As New Dialogs With {.Answer = Sub(dlg) If TypeOf dlg Is Form AndAlso dlg.Text.StartsWith("Original-Datei") Then dlg.DialogResult = answer Else Dialogs.Enter(dlg, target)}
            f.btnSpeichern.PerformClick()
            ' Answering No cancels the save.
            Assert.False(IO.File.Exists(target))
            answer = DialogResult.Yes
            f.btnSpeichern.PerformClick()
            d2.Dispose()
            Assert.Equal(2, d2.Seen.Where(Function(s) s.Contains("hatte Copyrights")).Count)

            Dim back As New MidiFile2(target)
            ' The saved file must hold the same notes and deltas as the quantised music in memory.
            Assert.Equal(NotesOn, back.tMidi.Track(0).Where(Function(e) e.Data(0) >= &H90 And e.Data(0) <= &H9F And e.Data(2) > 0).Select(Function(e) CInt(e.Data(1))))
            Assert.Equal(CG.cMF.tMidi.Track(0).Select(Function(e) e.DeltaTime), back.tMidi.Track(0).Select(Function(e) e.DeltaTime))
        Finally
            CloseMain(f)
            IO.File.Delete(source)
            IO.File.Delete(target)
        End Try
    End Sub

    <Fact>
    Public Sub QuantisierenGivesEveryNoteTheFixedLength()
        Dim f As FrmMain = ShowMain()
        Try
            CG.cMF.AddNote(60, 90, 7)
            CG.cMF.AddNote(60, 0, 333)
            ' An explicit note-off, a sustain off and a two-byte program change, all at delta 5.
            CG.cMF.tMidi.Track(0).Add(New MidiFile.MidiElementeType(5, New Byte() {&H80, 62, 0}))
            ' A sustain off and a program change of two bytes keep their data.
            CG.cMF.tMidi.Track(0).Add(New MidiFile.MidiElementeType(5, New Byte() {&HB0, 64, 0}))
            CG.cMF.tMidi.Track(0).Add(New MidiFile.MidiElementeType(5, New Byte() {&HC0, 5}))
            f.TabControl1.SelectedIndex = 3
            Using d As New Dialogs
                f.btnQuantisieren.PerformClick()
                Assert.Empty(d.Seen)
            End Using
            ' The first delta of 7 becomes 0; both endings get 250; the controller and the program
            ' change move to delta 0 with their bytes unchanged.
            Assert.Equal({"0:90-3C-64", "250:90-3C-00", "250:80-3E-00", "0:B0-40-00", "0:C0-05"}, CG.cMF.tMidi.Track(0).Select(Function(e) e.DeltaTime & ":" & BitConverter.ToString(e.Data)))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub F5StartsAndStopsTheGameAndTabsStayWhileItRuns()
        Dim f As FrmMain = ShowMain()
        Try
            f.TabControl1.SelectedIndex = 1
            ' The key handler is called directly with F5, standing in for a key press.
            CallPrivate(f, "FrmMain_KeyUp", f, New KeyEventArgs(Keys.F5))
            Assert.Equal("Stop", f.btnStartStop.Text)
            Using d As New Dialogs
                f.TabControl1.SelectedIndex = 2
                ' Gives the Dialogs timer (30 ms) time to see the refusal, and the tab stays on 1.
                Pump(100)
                Assert.Equal({"Klavierspiele: Bitte erst das aktuelle Spiel beenden"}, d.Seen)
            End Using
            Assert.Equal(1, f.TabControl1.SelectedIndex)
            CallPrivate(f, "FrmMain_KeyUp", f, New KeyEventArgs(Keys.F5))
            Assert.Equal("Start", f.btnStartStop.Text)
            ' Stopping the game sets the replay channel to -1.
            Assert.Equal(-1S, f.CaDLL1.NachspielKanal)
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
