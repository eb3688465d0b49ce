' Builds a 49-key on-screen piano and passes every MIDI short message through one handler,
' MusicRecived, whether it comes from a mouse click on a key, the MIDI input callback or the
' Midi_Out event of the cMF player. MusicRecived records the message when recording is on, echoes
' it to MIDI out, animates the key and raises MidiShortRecived. When a replay channel is set, it
' instead pairs the user's notes with the expected notes from track 0 and raises Nachgespielt with
' a tick difference or a code from 999997 to 999999. Expected-note state lives in CG.tNote,
' CG.i_TonZeit and CG.li_Gespielt, and the track position lives in a Static cursor. Setup runs
' once, on the first paint of tsbtnNotenAnzeigen. Device and instrument choices are saved when the
' handle is destroyed and read back during that first setup.
Imports System.ComponentModel

Public Class CadenzoDLL

    <Description("Tritt ein, wenn ein Midisignal (z.B. von Keyboard-Taste) empfangen wurde.")> _
    Public Event MidiShortRecived(ByVal sender As Object, ByVal status As Byte, ByVal msb As Byte, ByVal lsb As Byte)
    <Description("Tritt ein, wenn der Stopton gespielt wurde.")> _
    Public Shared Event StopTonErreicht()
    <Description("Tritt ein, wenn der Ton nachgespielt wurde. Die Differenz zum Originalton ist im Idealfall 0 und negativ, falls zu früh gespielt. Fehlerwert ist 999999")> _
    Public Shared Event Nachgespielt(ByVal differenz As Integer)
    <Description("Tritt bei Erfolg ein, z.B. wenn eine Phrase komplett nachgespielt wurde.")> _
    Public Shared Event Erfolg()

    ''' <summary>
    ''' The Static flag is per instance and is set before the DesignMode check, so the designer
    ''' never retries and this body runs at most once per control.
    ''' </summary>
    Private Sub FirstInitAfterPaint()
        ' --- wird nur 1 mal nach dem Zeichnen aufgerufen --
        Static bInitialisiert As Boolean
        If bInitialisiert Then Exit Sub
        bInitialisiert = True
        If DesignMode Then Exit Sub

        '--- Midicallback (alle Klassen) erhält ab sofort neue Werte ---
        CMidi.del_MidiIn = AddressOf MusicRecived
        KlavierZeichnen()
        GetSettings()
    End Sub
    ''' <summary>
    ''' Setting a value of zero or more starts a new scoring list. Every set rewinds the track
    ''' cursor and loads the first expected note into CG.tNote.
    ''' </summary>
    Public Property NachspielKanal() As Short
        Get
            Return CG.i_NachspielKanal
        End Get
        Set(ByVal value As Short)
            CG.i_NachspielKanal = value
            If value >= 0 Then CG.li_Gespielt = New List(Of CG.NachspielTyp)
            SetNextTonDown(True, True)
        End Set
    End Property
    ''' <summary>
    ''' Keys 0 to 48 map to MIDI notes 36 to 84 through i_TastenDiff, for example key 24 is note 60.
    ''' b_Cancel is set on dispose and then blocks play and record in SetModus.
    ''' </summary>
    Private picTasten(48) As PictureBox
    Private b_TonVelo(127) As Byte
    Private i_TastenDiff As Short = 36
    Private b_Cancel As Boolean

    Private Sub KlavierZeichnen()

        ' Running x position of the next white key, starting 2 pixels in from the panel edge.
        Dim iX As Long = 2 '<-- 1. Taste links oben

        For i As Short = 0 To UBound(picTasten)
            picTasten(i) = New PictureBox()
            With picTasten(i)
                .Parent = pnlKlavier
                .Parent.Controls.Add(picTasten(i))
                ' i Mod 12 + 1 picks one of twelve semitones starting at C, with 1 for white and 2
                ' for black. Example: i = 13 gives 2, a black key. A white key advances iX by 28
                ' but is 29 wide, so neighbours overlap by one pixel. A black key sits at iX - 7
                ' and straddles the previous white key's right edge: i = 0 is placed at 2, then i
                ' = 1 at 30 - 7 = 23.
                Select Case Choose(i Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1)
                    Case 1    '<-- Taste weiß
                        .Width = 29
                        .Height = 101
                        .Image = picTasteWeiss1.Image
                        .Left = iX
                        iX += 28
                    Case Else '<-- Taste schwarz
                        .Width = 15
                        .Height = 65
                        .Image = picTasteSchwarz1.Image
                        .Left = iX - 7
                End Select
                .BringToFront()
                .Top = 25

                .Visible = True
                AddHandler .MouseDown, AddressOf picTaste_MouseDown
                AddHandler .MouseUp, AddressOf picTaste_MouseUp

                'Die Klaviertaste soll auffallen (hinzugefügt am 30.11.10)
                AddHandler .MouseEnter, AddressOf picTaste_MouseEnter
                AddHandler .MouseLeave, AddressOf picTaste_MouseLeave
            End With
        Next i

        'für schnelleres Verschieben der Klaviertasten Schwarze Tasten nach vorne holen
        '===============================================================================================
        For i As Short = 0 To UBound(picTasten) Step 1
            ' Every key was brought to front as it was created, so a white key created later
            ' covers half of the black key before it. This second pass lifts all black keys above
            ' the whites.
            Select Case Choose(i Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1)
                Case 1 '<-- Taste weiß
                Case Else '<-- Taste schwarz
                    picTasten(i).BringToFront()
            End Select
        Next i
        pnlKlavier.Refresh()
    End Sub
    Private Function GetTastenIndex(ByVal Taste As PictureBox) As Short
        ' Linear search by reference. It returns -1 when the sender is not one of the keys, and
        ' each mouse handler exits on that value.
        For i As Integer = LBound(picTasten) To UBound(picTasten)
            If picTasten(i) Is Taste Then Return i
        Next i
        Return -1
    End Function

   
    Private Sub ShowNote(ByVal iTaste As Short)
        Dim g As Graphics
        Dim sText As String

        ' One character per semitone, with '-' at the black positions, and 'h' in German naming.
        Dim sNotenNamen As String = "c-d-ef-g-a-h"
        ' The key is refreshed first so the text is drawn on a clean image. Text drawn through
        ' CreateGraphics disappears at the next repaint of the key.
        picTasten(iTaste).Refresh()
        g = picTasten(iTaste).CreateGraphics

        ' Mid is 1-based, so key index 4 gives position 5, which is 'e'.
        sText = Mid(sNotenNamen, iTaste Mod 12 + 1, 1)

        g.DrawString(sText, Font, Brushes.Chocolate, 8, 75)
        g.Dispose()
    End Sub
    
    Public Sub KlavierNeu(Optional ByVal NotenZeigen As Boolean = False)
        ' Exceptions are swallowed, so a call made before KlavierZeichnen has filled picTasten
        ' does nothing visible.
        Try

            For i As Short = 0 To UBound(picTasten)
                With picTasten(i)
                    Select Case Choose(i Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1)
                        Case 1    '<-- Taste weiß
                            .Image = picTasteWeiss1.Image
                            ' Note names are drawn only on white keys.
                            If NotenZeigen Then ShowNote(i)
                        Case Else '<-- Taste schwarz
                            .Image = picTasteSchwarz1.Image
                    End Select
                End With
            Next i
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only ri affects the result: 1 shows the pressed image and any other value shows the normal
    ''' one. Indices outside 0 to 48, which come from notes below 36 or above 84, are ignored.
    ''' </summary>
    Private Sub TastenAnimation(ByVal index As Short, ByVal zustand As Short, ByVal ri As Short, ByVal velo As Short)
        Try
            If index < 0 Or index > UBound(picTasten) Then Exit Sub
            Select Case Choose(index Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1)
                Case 1
                    If ri = 1 Then
                        picTasten(index).Image = picTasteWeiss4.Image
                    Else
                        picTasten(index).Image = picTasteWeiss1.Image
                    End If

                Case Else

                    If ri = 1 Then
                        picTasten(index).Image = picTasteSchwarz4.Image
                    Else
                        picTasten(index).Image = picTasteSchwarz1.Image
                    End If

            End Select
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Uses the standard controller numbers 64, 66 and 67 for the sustain, sostenuto and soft
    ''' pedals. A label is enabled while the pedal value is nonzero.
    ''' </summary>
    Private Sub ShowController(ByVal Nr As Short, ByVal Wert As Short)
        '--- Wird als Controlchange empfangen: 176+ ---
        Select Case Nr
            Case 67 '<-- links: Soft-Taste - niedrig Klang
                tslblPedalLinks.Enabled = (Wert <> 0)
            Case 66 '<-- mitte
                tslblPedalMitte.Enabled = (Wert <> 0)
            Case 64 '<-- rechts: Taste - hoher Klang
                tslblPedalRechts.Enabled = (Wert <> 0)
        End Select
    End Sub

    Sub MidiAnimation(ByVal data() As Byte, ByVal kanal As Short)
        Try
            ' The status ranges cover all 16 channels. A note-on with velocity 0 is treated as a
            ' note-off, following the MIDI convention, and data(1) - 36 converts the note number
            ' to a key index.
            Select Case data(0)
                Case 128 To 143  '<-- Noteoff
                    TastenAnimation(data(1) - i_TastenDiff, 3, -1, 110)
                Case 144 To 159 '   ' 0..F Noteon, Kanal 0-9 Kanal
                    If data(2) = 0 Then
                        TastenAnimation(data(1) - i_TastenDiff, 3, -1, 110)
                    Else
                        TastenAnimation(data(1) - i_TastenDiff, 1, 1, data(2))
                    End If

                Case 176 To 191 '<-- Ctr-Change
                    ShowController(data(1), data(2))
            End Select
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Returns 1 for a note-on with velocity above 0, 2 for a note-off or a velocity-0 note-on, and
    ''' 0 for anything else, including arrays too short to index.
    ''' </summary>
    Private Function GetMidiStatus(ByVal bytes() As Byte) As Short
        Try
            Select Case bytes(0)
                Case 144 To 159  ' 0..F Noteon, Kanal 0-9 Kanal
                    If bytes(2) = 0 Then
                        Return 2
                    Else
                        Return 1
                    End If
                Case 128 To 143  '<-- Noteoff
                    Return 2
            End Select

        Catch ex As Exception
        End Try
        Return 0
    End Function

    
    ''' <summary>
    ''' Counts calls across the control's lifetime. Every 15th call shows the purchase message and
    ''' the registration info, then the counter starts again.
    ''' </summary>
    Private Sub DemoBremse()
        '--- wenn kein Lizenzkey, dann öfters "Demoversion" anzeigen ---
        Static b_Demobremse As Short      '<-- Test: bei Kauf für Demo speziell angemeldeten User entfernen ---
        b_Demobremse += 1S
        If b_Demobremse >= 15S Then
            b_Demobremse = 0
            MsgBox("Bitte erwerben Sie bei Benutzung der Software die Vollversion!", MsgBoxStyle.Information, "Demoversion")
            CG.ShowRegInfo()
        End If
    End Sub

    Public Sub MusicRecived(ByVal bytes() As Byte, ByVal kanal As Short)
        'Diese Routine wird entweder von der Klaviaturtaste 'EINZELN' aufgerufen, oder von einer Instanz von MidiFile2 ganzem Lied
        'im ersten Fall ist immer Kanal=-1 weil alle Kanäle auf einmal gesendet werden
        'BEachten, daß der Kanal NICHT MIT DER NACHSPIELFUNKTION VERWECHSELT WERDEN DARF
        'der Nachspielkanal wird über eine eigene EIgenschaft abgefragt (siehe unten) und wird dann über diesen Kanal gespielt
        'falls dieser auch Sound enthält

        If UBound(bytes) > 2 Then Exit Sub
        ' Together with the length check above, this lets through only messages of up to three
        ' bytes whose status byte is below 255.
        If bytes(0) >= 255 Then Exit Sub

        ' The stop-tone check comes before recording, so the press that ends a recording is not
        ' stored as an ordinary note.
        If CG.cMF.IsRecording Then
            If CheckIfStopTonPressed(bytes) Then Exit Sub

            '--- Aufnehmen ---
            CG.cMF.RecordElement(bytes, 0)
        End If

        ' Echo, animation and MidiShortRecived happen only when no replay channel is set or when
        ' the message comes from the user (kanal < 0). While replaying, notes fed by the file are
        ' neither sounded nor shown here. Kanal -2 together with i_InstrNr -1 suppresses the echo.
        If CG.i_NachspielKanal < 0 Or kanal < 0 Then
            If CMidi.MidiOutAktiv And Not (kanal = -2 And CMidi.i_InstrNr = -1) Then
                '--- Midi-Out: erklingen lassen --- , außer bei externes KEyboard (zum vermeiden von Echo)
                CMidi.MidiOut(bytes)
            End If
            MidiAnimation(bytes, kanal)
            OnMidiShortRecived(bytes(0), bytes(1), bytes(2))
        End If
        ' The second argument is True for user input (mouse keys pass -1) and False for notes fed
        ' by the file.
        If CG.i_NachspielKanal >= 0 Then CheckNachspiel(bytes, kanal < 0)

        ' The demo counter only advances on user note-offs.
        If Not CG.IsVollversion And kanal < 0 AndAlso GetMidiStatus(bytes) = 2 Then DemoBremse()
    End Sub
    ''' <summary>
    ''' Acts as a small state machine on CG.i_StopTon: 0 is off, and 1 arms it so the next pressed
    ''' note becomes the stop tone. Any larger value is the stop note itself. Arming returns False,
    ''' so that first press is still recorded. A later note-on of the stored note is recorded with
    ''' velocity 0, stops recording and raises Nachgespielt(999997) and then StopTonErreicht. It
    ''' returns True, so the caller neither records nor sounds the press.
    ''' </summary>
    Private Function CheckIfStopTonPressed(ByVal bytes() As Byte) As Boolean
        If CG.i_StopTon > 0 AndAlso GetMidiStatus(bytes) = 1 Then
            If CG.i_StopTon = 1 Then
                CG.i_StopTon = bytes(1)
            ElseIf CG.i_StopTon = bytes(1) Then
                bytes(2) = 0
                '--- Stopton hat gefeuert ---
                CG.cMF.RecordElement(bytes, 0)
                SetModus(0, False)

                '--- Die erste Pause-Taste digital löschen, damit Aufnahme mit exakt gleicher Zeit beginnt ---
                CG.cMF.ErstePauseEntfernen()
                OnNachgespielt(999997)
                OnStopTonErreicht()
                Return True
            End If
        End If
        Return False
    End Function
    Private Function NachspielCheck(ByVal bytes() As Byte, ByVal klaviertaste As Boolean) As Boolean
        Try
            ' Scores by timing per note number. CG.i_TonZeit holds the tick at which a note became
            ' pending, and 0 means nothing is pending.
            If CG.i_NachspielKanal < 0 Or UBound(bytes) < 1 Then Return False

            Dim zeit As Integer = CG.cMF.GetTicks2(False)
            Dim status As Short = GetMidiStatus(bytes)
            '--- Nicht gespielt, obwohl noch nicht abgelaufen ---
            If status = 0 Then Return False
            Dim bNoteon As Boolean
            bNoteon = (status = 1)

            If klaviertaste Then
                '--- Midi-Keyboard gespielt ---
                If CG.cMF.IsPlaying Then
                    '--- keine Aufnahme, Midi-File läuft ---
                    If bNoteon Then
                        ' While the file plays, a user note-on that finds a pending file note
                        ' reports zeit minus the stored tick, which is positive when late. If
                        ' nothing is pending, it stores its own tick so that the file note can be
                        ' matched later.
                        If CG.i_TonZeit(bytes(1)) > 0 Then
                            '--- Ton richtig gesetzt --- 
                            OnNachgespielt(zeit - CG.i_TonZeit(bytes(1)))
                            CG.i_TonZeit(bytes(1)) = 0
                        Else
                            '--- Zu früh gesetzt ---
                            CG.i_TonZeit(bytes(1)) = zeit
                        End If
                    Else
                        '-- Taste zu früh gelöst ---
                        If CG.i_TonZeit(bytes(1)) > 0 Then OnNachgespielt(-999999)
                        CG.i_TonZeit(bytes(1)) = 0
                    End If
                Else
                    '--- Nachspielen ohne Laufen ---
                    If bNoteon Then
                        ' When nothing is playing, only the pitch is compared with
                        ' CG.i_GesuchterTon: 0 for a match and 999999 otherwise.
                        If CG.i_GesuchterTon = bytes(1) Then
                            '--- Richtig gespielt ---
                            OnNachgespielt(0)
                        Else
                            '--- Falsch gespielt ---
                            OnNachgespielt(999999)
                        End If
                    End If

                End If
            Else
                '--- aufgenommener Ton ---
                If CG.cMF.IsPlaying Then
                    If bNoteon Then
                        ' A file note-on that finds a pending user press reports the stored tick
                        ' minus zeit. Example: the user presses at 480 and the file note comes at
                        ' 500, which gives -20, meaning too early.
                        If CG.i_TonZeit(bytes(1)) > 0 Then
                            '--- bereits gespielt (NoteOF verloren) - also zu lange gedrückt ---
                            OnNachgespielt(CG.i_TonZeit(bytes(1)) - zeit)
                            CG.i_TonZeit(bytes(1)) = 0
                        Else
                            CG.i_TonZeit(bytes(1)) = zeit
                        End If
                    Else
                        ' A file note-off that finds its note still pending is reported as 999999,
                        ' meaning not replayed. Only this branch, for notes from the file, returns
                        ' True.
                        If CG.i_TonZeit(bytes(1)) > 0 Then
                            '--- Nicht nachgespielt ---
                            OnNachgespielt(999999)
                        End If
                        CG.i_TonZeit(bytes(1)) = 0
                    End If
                End If
                Return True
            End If

        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Acts only on note-ons and always returns False. It passes each note-on to LastTonSave for
    ''' pairing.
    ''' </summary>
    Private Function CheckNachspiel(ByVal bytes() As Byte, ByVal klaviertaste As Boolean)
        '--- nur bei Noteon aufrufen ---
        Try
            If CG.i_NachspielKanal < 0 Or UBound(bytes) < 1 Then Return False

            Dim zeit As Integer = CG.cMF.GetTicks2(False)
            Dim status As Short = GetMidiStatus(bytes)
            '--- Nicht gespielt, obwohl noch nicht abgelaufen ---
            If status = 0 Then Return False
            Dim bNoteon As Boolean
            bNoteon = (status = 1)

            If bNoteon Then
                LastTonSave(bytes(1), bytes(2), zeit, klaviertaste)

                ' A user note while the file is not playing calls GetTicks2(True) and advances the
                ' expected note. When track 0 has no further note-on, tNote.note becomes 0 and
                ' Nachgespielt(999998) is raised.
                If klaviertaste And Not CG.cMF.IsPlaying Then
                    '--- Wurde der erste Ton noch nicht gespielt, dann starten ---
                    CG.cMF.GetTicks2(True)
                    SetNextTonDown(True)
                    If CG.tNote.note = 0 Then OnNachgespielt(999998)
                End If

            End If
            
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' CG.tNote holds one pending note and its source. A match needs the same pitch arriving from
    ''' the other source.
    ''' </summary>
    Private Sub LastTonSave(ByVal ton As Short, ByVal velo As Short, ByVal zeit As Integer, ByVal iskeyboard As Boolean)
        Dim diffzeit As Integer
        Dim diffvelo As Short

        ' The sign keeps late positive in both orders: file at 1000 then user at 1030 gives 30,
        ' and user at 980 then file at 1000 gives 980 - 1000 = -20. Velocity differences follow
        ' the same orientation. Clearing tNote.note stops the pair from matching a second time.
        If ton = CG.tNote.note And iskeyboard <> CG.tNote.midiinput Then

            If iskeyboard Then
                '--- Kommando war richtig in der Reihenfolge (keys-midi) ---
                diffzeit = zeit - CG.tNote.zeit
                diffvelo = velo - CG.tNote.velo
            Else
                '--- Kommando war in falscher Reihenfolge (midi-keys) ---
                diffzeit = CG.tNote.zeit - zeit
                diffvelo = CG.tNote.velo - velo
            End If

            CG.li_Gespielt.Add(New CG.NachspielTyp(ton, diffzeit, diffvelo))
            OnNachgespielt(diffzeit)
            CG.tNote.note = 0
        Else
            ' Mismatches are ignored while nothing is pending, or at the start of playback before
            ' anything has been scored. A user mismatch raises 999999. A file note that arrives
            ' over an unmatched pending note stores that note as missed (999999, -100) and raises
            ' -999999. In every case the new note then becomes the pending one.
            If (CG.tNote.note = 0) Or (CG.cMF.IsPlaying And CG.li_Gespielt.Count = 0) Then
                'Zuerst nicht registrieren
            ElseIf iskeyboard Then
                OnNachgespielt(999999)
            Else
                CG.li_Gespielt.Add(New CG.NachspielTyp(CG.tNote.note, 999999, -100))
                OnNachgespielt(-999999)
            End If
            CG.tNote.midiinput = iskeyboard
            CG.tNote.note = ton
            CG.tNote.velo = velo
            CG.tNote.zeit = zeit
        End If
    End Sub

    Public Function GetNextTonDown(ByVal weiter As Boolean, Optional ByVal start As Boolean = False) As Byte
        ' Static cursor, per instance, into track 0. It points just past the last note-on
        ' returned.
        Static iNt As Integer

        If start Then iNt = 0
        ' Scans forward for the next note-on with velocity above 0 on any channel and returns its
        ' pitch, or 0 when the track has none left. Without weiter, it returns Data(1) of the
        ' element at the cursor without moving.
        If weiter Then
            For i As Integer = iNt To CG.cMF.tMidi.Track(0).Count - 1
                Dim me_dat As MidiFile.MidiElementeType = CG.cMF.tMidi.Track(0).Item(i)
                If me_dat.Data(0) >= 144 And me_dat.Data(0) <= 159 And me_dat.Data(2) > 0 Then
                    iNt = i + 1
                    Return me_dat.Data(1)
                End If
            Next i
            Return 0 '<-- Fehlerwert
        Else
            Dim me_dat As MidiFile.MidiElementeType = CG.cMF.tMidi.Track(0).Item(iNt)
            Return me_dat.Data(1)
        End If
    End Function

    Public Sub SetNextTonDown(ByVal weiter As Boolean, Optional ByVal start As Boolean = False)
        ' Marks the expected note as coming from the file, with velocity 100, so that the next
        ' user press of that pitch pairs with it in LastTonSave.
        CG.tNote.note = GetNextTonDown(weiter, start)
        CG.tNote.midiinput = False
        CG.tNote.zeit = CG.cMF.GetTicks2(True)
        CG.tNote.velo = 100
    End Sub

    Public Sub PlayNote(ByVal note As Byte, ByVal velo As Byte, Optional ByVal kanal As Short = -1)
        ' Note-on on channel 1 (status 144). With the default kanal of -1, MusicRecived treats it
        ' as user input, and velocity 0 acts as a note-off.
        Dim bytes() As Byte = {144, note, velo}
        MusicRecived(bytes, kanal)

    End Sub

    Private Sub GetSettings()
        Dim sZelle As String = CG.SWC
        ' The current combo texts serve as defaults when nothing is stored yet. All values live in
        ' the section named by CG.SWC.
        Dim sMidiInDev As String = tscboMidiInDevs.Text : If sMidiInDev Is Nothing Then sMidiInDev = ""
        Dim sMidiOutDev As String = tscboMidiOutDevs.Text : If sMidiOutDev Is Nothing Then sMidiOutDev = ""
        tscboMidiInDevs.Text = GetSetting("Lorlenor", sZelle, "MidiInDev", sMidiInDev)
        tscboMidiOutDevs.Text = GetSetting("Lorlenor", sZelle, "MidiOutDev", sMidiOutDev)

        ' Devices are opened by the index selected after the stored names were applied. Both
        ' default to active.
        If GetSetting("Lorlenor", sZelle, "MidiInAktiv", True) Then CMidi.midiInOpen(tscboMidiInDevs.SelectedIndex)
        If GetSetting("Lorlenor", sZelle, "MidiOutAktiv", True) Then CMidi.MIDIOutOpen(tscboMidiOutDevs.SelectedIndex)
        CheckMidiStatus()

        ' Val turns the stored text into the index, with 1 as the default. SetInstrument then
        ' applies it.
        tscboMidiOutInstruments.SelectedIndex = Val(GetSetting("Lorlenor", sZelle, "InstrumentIndex", 1))
        SetInstrument()

    End Sub

    Private Sub SaveSettings()
        Dim sZelle As String = CG.SWC
        Dim sMidiInDev As String = tscboMidiInDevs.Text : If sMidiInDev Is Nothing Then sMidiInDev = ""
        Dim sMidiOutDev As String = tscboMidiOutDevs.Text : If sMidiOutDev Is Nothing Then sMidiOutDev = ""

        ' Writes the same keys that GetSettings reads, taking the active flags from the toolbar
        ' buttons.
        SaveSetting("Lorlenor", sZelle, "MidiInAktiv", tsbtnMidiInAktiv.Checked)
        SaveSetting("Lorlenor", sZelle, "MidiInDev", sMidiInDev)
        SaveSetting("Lorlenor", sZelle, "MidiOutAktiv", tsbtnMidiOutAktiv.Checked)
        SaveSetting("Lorlenor", sZelle, "MidiOutDev", sMidiOutDev)
        SaveSetting("Lorlenor", sZelle, "InstrumentIndex", tscboMidiOutInstruments.SelectedIndex)

    End Sub

    Private Sub picTaste_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim iTaste As Short = GetTastenIndex(sender)
        If iTaste = -1 Then Exit Sub
        ' &H90 + 1 = 145, a note-on on the second channel with velocity 100. Example: key 24 sends
        ' note 60.
        Dim bytes() As Byte = {&H90 + 1, iTaste + i_TastenDiff, 100}
        MusicRecived(bytes, -1)
    End Sub
    Private Sub picTaste_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim iTaste As Short = GetTastenIndex(sender)
        If iTaste = -1 Then Exit Sub
        ' The matching note-off, 129, on the same channel.
        Dim bytes() As Byte = {&H80 + 1, iTaste + i_TastenDiff, 0}

        MusicRecived(bytes, -1)
    End Sub
    Private Sub picTaste_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        '--- Die Klaviertaste soll auffallen ---
        Dim iTaste As Short = GetTastenIndex(sender)
        If iTaste = -1 Then Exit Sub
        ' Image 2 marks the key under the mouse.
        SetTastenBild(iTaste, 2)
    End Sub

    Private Sub picTaste_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        '--- Die Klaviertaste soll nicht mehr auffallen ---
        Dim iTaste As Short = GetTastenIndex(sender)
        If iTaste = -1 Then Exit Sub

        ' Restores the normal image, and when note display is on, writes the name again.
        SetTastenBild(iTaste, 1)
        If tsbtnNotenAnzeigen.Checked Then ShowNote(iTaste)


    End Sub
    Public Function SetTastenBild(ByVal index As Short, ByVal Zustand As Short) As Boolean
        '--- Zustand= 1: normal, 2: neu, 3: mouseover, 4: active
        Try
            ' Invalid indices return False. A state of 0 passes the range check but matches no
            ' case, so the image stays unchanged and the result is True.
            If index < 0 Or index > UBound(picTasten) Then Return False
            If Zustand < 0 Or Zustand > 4 Then Return False

            Select Case Choose(index Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1)
                Case 1
                    Select Case Zustand
                        Case 1
                            picTasten(index).Image = picTasteWeiss1.Image
                            If tsbtnNotenAnzeigen.Checked Then ShowNote(index)
                        Case 2
                            picTasten(index).Image = picTasteWeiss2.Image
                        Case 3
                            picTasten(index).Image = picTasteWeiss3.Image
                        Case 4
                            picTasten(index).Image = picTasteWeiss4.Image
                    End Select
                Case Else

                    Select Case Zustand
                        Case 1
                            picTasten(index).Image = picTasteSchwarz1.Image
                        Case 2
                            picTasten(index).Image = picTasteSchwarz2.Image
                        Case 3
                            picTasten(index).Image = picTasteSchwarz3.Image
                        Case 4
                            picTasten(index).Image = picTasteSchwarz4.Image
                    End Select

            End Select
            ' Refresh followed by DoEvents paints the new image immediately, even during a
            ' long-running caller.
            picTasten(index).Refresh()
            Application.DoEvents()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    
    Private Sub tsbtnNotenAnzeigen_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnNotenAnzeigen.MouseEnter
        ' Note names are shown on all white keys only while the mouse is over the button.
        KlavierNeu(True)
    End Sub


    Private Sub tsbtnNotenAnzeigen_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnNotenAnzeigen.MouseLeave
        KlavierNeu(False)
    End Sub

    Private Sub tsbtnNotenAnzeigen_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles tsbtnNotenAnzeigen.Paint
        ' This paint handler is the trigger for the one-time setup.
        FirstInitAfterPaint()
    End Sub

    Private Sub CadenzoDLL_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Set first so that SetModus refuses play and record from here on. The file then stops and
        ' the MIDI devices close.
        b_Cancel = True
        CG.cMF.MusicStop()
        CMidi.MidiClose()
    End Sub

    Private Sub CadenzoDLL_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Settings are saved here, on handle destruction.
        SaveSettings()
    End Sub

    Private Sub CadenzoDLL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Device lists are filled on load, before the first paint, so GetSettings can select from
        ' them.
        If DesignMode Then Exit Sub
        CMidi.ListInDevs(tscboMidiInDevs)
        CMidi.ListOutDevs(tscboMidiOutDevs)
    End Sub

   

    ''' <summary>
    ''' Opens the help page in the default browser.
    ''' </summary>
    Private Sub tsBtnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBtnHelp.Click
        System.Diagnostics.Process.Start("http://klavierhilfe.example/CABR/MidiFiles.html")
    End Sub

    Private Sub tsbtnMidiOutAktiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnMidiOutAktiv.Click

        ' Checked is read as the current state, so a checked button closes output and an unchecked
        ' one opens the selected device. CheckMidiStatus then sets the button from the device's
        ' real state, so a failed open leaves it unchecked.
        If tsbtnMidiOutAktiv.Checked Then
            CMidi.midiOutClose()
        Else
            CMidi.MIDIOutOpen(tscboMidiOutDevs.SelectedIndex)
        End If
        CheckMidiStatus()
    End Sub

    ''' <summary>
    ''' The toolbar follows the CMidi flags. The instrument list is usable only while MIDI output is
    ''' active.
    ''' </summary>
    Private Sub CheckMidiStatus()
        If CMidi.MidiOutAktiv Then
            tsbtnMidiOutAktiv.Checked = True
            tscboMidiOutInstruments.Enabled = True
        Else
            tsbtnMidiOutAktiv.Checked = False
            tscboMidiOutInstruments.Enabled = False
        End If

        If CMidi.MidiInAktiv Then
            tsbtnMidiInAktiv.Checked = True
        Else
            tsbtnMidiInAktiv.Checked = False
        End If
    End Sub

    Public Sub SetNewMidiFileInstance(Optional ByVal sPfad As String = "")
        ' The instance being replaced stops feeding notes; before the first one there is none.
        Try
            RemoveHandler CG.cMF.Midi_Out, AddressOf MusicRecived
        Catch ex As Exception

        End Try
        If sPfad = "" Then
            CG.cMF = New MidiFile2()
        Else
            CG.cMF = New MidiFile2(sPfad)
        End If
        ' From here on, notes played by the new instance reach MusicRecived with their channel
        ' number.
        AddHandler CG.cMF.Midi_Out, AddressOf MusicRecived
    End Sub

    ''' <summary>Modus für Play/Pause/Stop/Record ...</summary>
    ''' <param name="modus">Modus: 0=Stop, 1=Play, 2=Aufnehmen</param>
    Public Sub SetModus(ByVal modus As Short, Optional ByVal MitCheck As Boolean = False)
        ' Stop (0) is always allowed, but play and record are refused after disposal.
        If b_Cancel And modus > 0 Then Exit Sub
        Select Case modus
            Case 0
                tsbtnStatus.Image = tsBtnPause.Image
                '--- Pause ---
                CG.cMF.MusicStop()
                ' Stopping also silences all sounding notes and resets every key image.
                CMidi.AllSoundsOff()
                KlavierNeu()
            Case 1
                '--- Abspielen ---
                tsbtnStatus.Image = tsBtnPlay.Image
                ' Once MusicPlay returns, mode 0 resets the status image, silences the output and
                ' redraws the keys.
                CG.cMF.MusicPlay(0, 0)
                SetModus(0, False)

            Case 2
                '--- Aufnehmen ---
                tsbtnStatus.Image = tsBtnRecord.Image
                ' Each recording starts on a new empty MidiFile2 instance, so the previous music
                ' is replaced.
                SetNewMidiFileInstance()
                CG.cMF.MusicRecord(0)

        End Select
        If MitCheck Then CheckMidiStatus()
    End Sub

    Private Sub SetExternMidiKeyboardSound()
        ' i_InstrNr -1 is the value that MusicRecived checks, together with kanal -2, to skip the
        ' echo. If MIDI input cannot be opened, the list falls back to index 1 and a built-in
        ' instrument.
        CMidi.i_InstrNr = -1
        If Not CMidi.MidiInAktiv Then CMidi.midiInOpen(tscboMidiInDevs.SelectedIndex)
        If Not CMidi.MidiInAktiv Then
            tscboMidiOutInstruments.SelectedIndex = 1
            SetInstrument()
        End If

        CheckMidiStatus()
    End Sub
    Private Sub SetInstrument()
        ' Index 0 selects the external keyboard's own sound.
        If tscboMidiOutInstruments.SelectedIndex = 0 Then SetExternMidiKeyboardSound() : Exit Sub
        ' Skips entries whose text has no numeric value, moving down until a number or the last
        ' item is reached. Each step raises SelectedIndexChanged, which enters this method again.
        Do While Val(tscboMidiOutInstruments.SelectedItem) = 0 And _
                tscboMidiOutInstruments.SelectedIndex < tscboMidiOutInstruments.Items.Count - 1
            tscboMidiOutInstruments.SelectedIndex += 1
        Loop

        If tscboMidiOutInstruments.Enabled Then
            'Auswahl erfolgte durch Klick auf Umschaltknopf
            Dim Instr As Short = Val(tscboMidiOutInstruments.SelectedItem)
            ' The same program number is sent to channels 0, 1 and 2.
            CMidi.InstrumentSet(Instr, 0)
            CMidi.InstrumentSet(Instr, 1)
            CMidi.InstrumentSet(Instr, 2)
        End If
        CheckMidiStatus()
    End Sub

    ''' <summary>
    ''' Opens the requested device and returns whether it is now active.
    ''' </summary>
    Public Function ActivateMidi(ByVal midiin As Boolean) As Boolean

        If midiin Then
            CMidi.midiInOpen(tscboMidiInDevs.SelectedIndex)
        Else
            CMidi.MIDIOutOpen(tscboMidiOutDevs.SelectedIndex)
        End If
        CheckMidiStatus()
        If midiin Then Return CMidi.MidiInAktiv Else Return CMidi.MidiOutAktiv
    End Function
    Private Sub tsbtnMidiInAktiv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbtnMidiInAktiv.Click
        ' Toggles MIDI input the same way the output button toggles output.
        If tsbtnMidiInAktiv.Checked Then
            CMidi.midiInClose()
        Else
            CMidi.midiInOpen(tscboMidiInDevs.SelectedIndex)
        End If
        CheckMidiStatus()
    End Sub

    Private Sub tscboMidiOutInstruments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscboMidiOutInstruments.SelectedIndexChanged
        SetInstrument()
    End Sub

    Private Sub tscboMidiOutDevs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscboMidiOutDevs.Click
        '--- keine Aktion, dient nur zum Darstellen der Liste ---
    End Sub

    Private Sub tscboMidiOutDevs_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscboMidiOutDevs.DropDownClosed
        ' The output device is reopened each time the list closes, even when the selection has not
        ' changed.
        CMidi.MIDIOutOpen(tscboMidiOutDevs.SelectedIndex)
        CheckMidiStatus()
    End Sub

    Private Sub tsbtnStatus_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tsbtnStatus.MouseUp
        ' A left click plays, or records when track 0 holds no music. A right click records, and
        ' any other button gives stop.
        Dim modus As Short = 0
        If e.Button = Windows.Forms.MouseButtons.Left Then
            modus = 1 '<-- Play
            '--- Wenn noch kein Musikstück vorhanden, dann vor dem Abspielen aufnehmen ---
            If Not CG.cMF.HasMusic(0) Then modus = 2 '<-- Record

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            modus = 2 '<-- Record
        End If

        ' Any click during playback or recording stops it instead.
        If CG.cMF.IsPlaying Or CG.cMF.IsRecording Then modus = 0 '<-- Stop
        SetModus(modus)

    End Sub

    ''' <summary>
    ''' The On methods only raise their events and can be overridden to intercept them.
    ''' </summary>
    Protected Overridable Sub OnMidiShortRecived(ByVal status As Byte, ByVal msb As Byte, ByVal lsb As Byte)
        RaiseEvent MidiShortRecived(Me, status, msb, lsb)
    End Sub

    Protected Overridable Sub OnStopTonErreicht()
        RaiseEvent StopTonErreicht()
    End Sub

    ''' <summary>
    ''' Codes raised: 999997 stop tone reached, 999998 no expected note left, 999999 wrong or
    ''' missed, -999999 released early or missed.
    ''' </summary>
    Protected Overridable Sub OnNachgespielt(ByVal differenz As Integer)
        RaiseEvent Nachgespielt(differenz)
    End Sub

    Protected Overridable Sub OnErfolg()
        RaiseEvent Erfolg()
    End Sub
End Class
