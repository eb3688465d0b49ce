' Plays one track of a MidiFile by raising events for each MIDI message instead of sending the
' messages itself, and converts track data to and from a compact text format marked "MTF1".
' MusicPlay walks a track element by element and waits each delta time through WarteAufDeltaTime,
' scaled by Speed. It applies Transpose to note messages and skips channels switched off in
' dic_Channel. dic_Channel is built only by GetAllChannels, so the channel properties return
' defaults until it has run, and each call to it resets every channel to active. LoadMidiText and
' GetMidiText share the alphabet MTFENC, where a character's zero-based index is its value, and
' i_TonBasisPos, the note that text note characters are measured from.
Option Strict Off
Option Explicit On
Imports System.Text

Public Class MidiFile2
    Inherits MidiFile

    ''' <summary>
    ''' Per-channel values gathered by SetChannelDetails; InstrumentNr stays -1 until a program
    ''' change is seen, and NotenAnz counts note-ons with velocity above 0.
    ''' </summary>
    Private Structure ChannelDetailType
        Sub New(bAktiv As Boolean, iInstrumentNr As Short)
            Aktiv = bAktiv
            InstrumentNr = iInstrumentNr
            NotenAnz = 0
        End Sub
        Public Aktiv As Boolean
        Public InstrumentNr As Short
        Public NotenAnz As Integer
    End Structure

    ''' <summary>
    ''' Midi_Out gets every message MusicPlay outputs, after transposition; Ton_Out fires only for
    ''' note-off and note-on, with velocity 0 for note-off; Ticks_Melder fires once when playback
    ''' reaches tMidi.TicksMelder.
    ''' </summary>
    Public Event Midi_Out(ByVal bytes() As Byte, ByVal kanal As Short)
    Public Event Ton_Out(ByVal note As Short, ByVal velo As Short, ByVal kanal As Short)
    Public Event Ticks_Melder()


    ''' <summary>
    ''' Playback speed where 1000 is normal: waits are scaled by 1000 / i_Speed, so 2000 halves them
    ''' and 500 doubles them; WarteAufDeltaTime resets values outside 100 to 10000 to 1000.
    ''' </summary>
    Friend i_Speed As Short = 1000
    ''' <summary>
    ''' Semitones added to note numbers during playback only.
    ''' </summary>
    Friend i_Transpose As Short = 0

    ''' <summary>
    ''' Reference note for MTF text: note characters store the offset from it, and the header
    ''' carries it as hex digits.
    ''' </summary>
    Private i_TonBasisPos As Short = 60

    Private dic_Channel As Dictionary(Of Short, ChannelDetailType)


#Region "enc"
    ''' <summary>
    ''' 65 characters, indices 0 to 64. When reading, indices up to 35 are one-character deltas and
    ''' 36 and above start a two-character delta; as an event code, index 1 means control change, 4
    ''' pitch bend and 10 to 62 a note at offset index - 36.
    ''' </summary>
    Const MTFENC As String = "0123456789ZYXWVUTSRQPONMLKJIHGFEDCBA_abcdefghijklmnopqrstuvwxyz.-"
#End Region

    Public Sub New()
        MusicReset()
    End Sub
    Public Sub New(ByVal data() As Byte)
        Load(data)
    End Sub
    ''' <summary>
    ''' A string starting with "MTF" is parsed as text; anything else is passed to Load.
    ''' </summary>
    Public Sub New(ByVal PfadOrMTF As String)
        If PfadOrMTF.StartsWith("MTF") Then
            LoadMidiText(PfadOrMTF)
        Else
            Load(PfadOrMTF)
        End If
    End Sub

    Public Property Speed() As Short
        Get
            Return i_Speed
        End Get
        Set(ByVal value As Short)
            i_Speed = value
        End Set
    End Property
    Public Property Transpose() As Short
        Get
            Return i_Transpose
        End Get
        Set(ByVal value As Short)
            i_Transpose = value
        End Set
    End Property

    ''' <summary>
    ''' Busy-waits on the calling thread, calling DoEvents each pass so the UI keeps running and a
    ''' second MusicPlay call can clear IsPlaying, which ends the wait at once.
    ''' </summary>
    Friend Overrides Sub WarteAufDeltaTime(ByVal Ticks As Integer)
        GetTicks(True)
        If i_Speed < 100 Or i_Speed > 10000 Then
            i_Speed = 1000
        End If
        ' The / gives a Double and the assignment rounds it back to Integer; speed 1500 with 100
        ' ticks gives 66.67, so 67.
        Ticks = 1000 / i_Speed * Ticks
        Do
            System.Windows.Forms.Application.DoEvents()
            If tMidi.IsPlaying = False Then
                Exit Sub
            End If
        Loop Until GetTicks(False) >= Ticks
    End Sub

    ''' <summary>
    ''' Blocks until the track ends or playback is stopped. Elements before StartTicks are neither
    ''' waited for nor output, but their deltas still add up, so output starts at the first element
    ''' whose start time reaches StartTicks.
    ''' </summary>
    Public Overrides Sub MusicPlay(Optional ByVal TrackNr As Short = 0, Optional ByVal StartTicks As Integer = 0)
        'Spielt einen Track einer Midi-Datei ronuter
        'Die Übertragung der Nachrichten muss somit von extern realisiert werden.
        Try
            ' A call during playback clears IsPlaying, which stops the running playback; the
            ' exception is swallowed by the empty Catch below. IsPlaying is cleared again when
            ' playback ends, at the end of the track or on an error.
            If tMidi.IsPlaying = True Then
                tMidi.IsPlaying = False
                Throw New Exception("Music is allready playing")
            End If
            If TrackNr > UBound(tMidi.Track) Then
                Throw New Exception("Track is out of index")
            End If
            tMidi.AktTrack = TrackNr
            tMidi.TicksVerstrichen = 0
            tMidi.IsRecording = False
            tMidi.IsPlaying = True

            Dim MidiData() As Byte
            For i As Integer = 0 To tMidi.Track(TrackNr).Count - 1
                Dim element As MidiElementeType = tMidi.Track(TrackNr).Item(i)
                If tMidi.TicksVerstrichen >= StartTicks Then
                    MidiData = element.Data.Clone
                    WarteAufDeltaTime(element.DeltaTime)
                    ' Playback was stopped during the wait; Finally still clears IsPlaying.
                    If tMidi.IsPlaying = False Then Exit Sub
                    If tMidi.TicksMelder > 0 Then
                        ' TicksVerstrichen grows only at NaechstesElement, so adding the delta
                        ' gives the time of the current element; with 900 elapsed, delta 100 and
                        ' TicksMelder 1000, the event fires before this element is output.
                        If tMidi.TicksVerstrichen + element.DeltaTime >= tMidi.TicksMelder Then
                            tMidi.TicksMelder = 0
                            RaiseEvent Ticks_Melder()
                        End If
                    End If

                    ' The wait for a switched-off channel is already done, so timing stays the
                    ' same and only its events are suppressed. Channels not in the dictionary
                    ' play.
                    If IsNothing(dic_Channel) = False Then
                        If dic_Channel.ContainsKey(element.Kanal) Then
                            Dim channeldetail = dic_Channel(element.Kanal)
                            If channeldetail.Aktiv = False Then GoTo NaechstesElement
                        End If
                    End If

                    ' Status bytes 128 to 143 are note-off and 144 to 159 note-on, one value per
                    ' channel; all other messages reach Midi_Out unchanged.
                    Select Case MidiData(0)
                        Case 128 To 143
                            ' Transposition changes only the cloned bytes, so the stored track
                            ' keeps its original notes; a note it moves out of 0 to 127 is left out.
                            If MidiData(1) + i_Transpose < 0 Or MidiData(1) + i_Transpose > 127 Then GoTo NaechstesElement
                            MidiData(1) += i_Transpose
                            RaiseEvent Ton_Out(MidiData(1), 0, element.Kanal)
                        Case 144 To 159
                            If MidiData(1) + i_Transpose < 0 Or MidiData(1) + i_Transpose > 127 Then GoTo NaechstesElement
                            MidiData(1) += i_Transpose
                            RaiseEvent Ton_Out(MidiData(1), MidiData(2), element.Kanal)
                    End Select

                    RaiseEvent Midi_Out(MidiData, element.Kanal)
                End If
NaechstesElement:
                tMidi.TicksVerstrichen += element.DeltaTime
            Next
        Catch ex As Exception
        Finally
            tMidi.IsPlaying = False
        End Try
    End Sub

    ''' <summary>
    ''' The static locals keep their values between calls on this instance; the first call, or one
    ''' with reset, sets the start time. The counter difference divided by the frequency gives
    ''' seconds, times TicksPerSecond; 0.5 s at 960 ticks per second returns 480.
    ''' </summary>
    Public Function GetTicks2(Optional ByVal reset As Boolean = False) As Double
        Static dFrequenz, dStartzeit As Decimal
        Dim dTickOnTime As Decimal
        Dim iTicks As Integer

        ' A Decimal compared with Nothing tests for 0, so a frequency of 0 means not yet read.
        If dFrequenz = Nothing Then
            QueryPerformanceFrequency(dFrequenz)
        End If

        QueryPerformanceCounter(dTickOnTime)
        If dStartzeit = Nothing Or reset Then dStartzeit = dTickOnTime
        iTicks = ((dTickOnTime - dStartzeit) / dFrequenz) * tMidi.TicksPerSecond
        Return Math.Abs(iTicks)
    End Function

    ''' <summary>
    ''' Sets the delta time of the first element of the current track to 0 and keeps its data; the
    ''' track must hold at least one element.
    ''' </summary>
    Public Sub ErstePauseEntfernen()
        tMidi.Track(tMidi.AktTrack).Item(0) = New MidiElementeType(0, tMidi.Track(tMidi.AktTrack).Item(0).Data)
    End Sub

    ''' <summary>
    ''' Rewrites the delta of every element in the track; errors are shown in a message box, and
    ''' elements already rewritten stay changed.
    ''' </summary>
    Public Sub Quantisieren(Optional ByVal TrackNr As Short = 0, Optional ByVal ticks As Integer = 500)
        'Alle Notenlängen werden um den Ticks-Wert angeglichen
        Dim HatNote As Boolean
        Try
            If TrackNr > UBound(tMidi.Track) Then
                Throw New Exception("Track is out of index")
            End If

            For i As Integer = 0 To tMidi.Track(TrackNr).Count - 1
                Dim element As MidiElementeType = tMidi.Track(TrackNr).Item(i)
                ' A note end is a note-off or a note-on with velocity 0; AndAlso keeps Data(2)
                ' from being read for other messages.
                HatNote = (element.Data(0) >= 128 And element.Data(0) <= 143) Or (element.Data(0) >= 144 AndAlso element.Data(0) <= 159 AndAlso element.Data(2) = 0)
                If HatNote Then
                    ' Each note end gets the fixed delta and every other event gets delta 0, a
                    ' note-on also velocity 100, so all notes last the given ticks and sound at
                    ' velocity 100.
                    tMidi.Track(TrackNr).Item(i) = New MidiElementeType(ticks, element.Data)
                Else
                    ' The velocity is written into the element's own Data array before it is
                    ' wrapped in the new element. With the default ticks, a note-on with delta 37
                    ' followed by its note end with delta 210 becomes delta 0 and delta 500.
                    If element.Data(0) >= 144 And element.Data(0) <= 159 Then element.Data(2) = 100
                    tMidi.Track(TrackNr).Item(i) = New MidiElementeType(0, element.Data)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Fehler beim Quantisieren")
        End Try
    End Sub


    ''' <summary>
    ''' Default property, so obj(kanal) reads or sets whether a channel plays; a channel not in the
    ''' dictionary reads as False, and setting it does nothing.
    ''' </summary>
    Default Public Property ChannelAktiv(ByVal iKanal As Short) As Boolean
        Get
            ' dic_Channel exists only after GetAllChannels has run.
            If IsNothing(dic_Channel) Then Return False
            If dic_Channel.ContainsKey(iKanal) = False Then Return False
            Return dic_Channel(iKanal).Aktiv
        End Get
        Set(ByVal value As Boolean)
            If IsNothing(dic_Channel) Then Exit Property
            If dic_Channel.ContainsKey(iKanal) Then
                Dim channeldetail = dic_Channel(iKanal)
                ' The structure is a copy that is written back, so NotenAnz is kept.
                channeldetail.Aktiv = value
                dic_Channel(iKanal) = channeldetail
            End If
        End Set
    End Property
    Public ReadOnly Property ChannelInstrumentNr(ByVal iKanal As Short) As Short
        Get
            If IsNothing(dic_Channel) Then Return 0
            If dic_Channel.ContainsKey(iKanal) = False Then Return 0
            Return dic_Channel(iKanal).InstrumentNr
        End Get
    End Property
    Public ReadOnly Property ChannelAnzahlNoten(ByVal iKanal As Short) As Integer
        Get
            If IsNothing(dic_Channel) Then Return 0
            If dic_Channel.ContainsKey(iKanal) = False Then Return 0
            Return dic_Channel(iKanal).NotenAnz
        End Get
    End Property
    ''' <summary>
    ''' The first call for a channel creates its entry as active with the given instrument; later
    ''' calls only fill an unset instrument and count notes.
    ''' </summary>
    Private Sub AddToDic(ByVal iKanalNr As Short, Optional ByVal iInstrumentNr As Short = -1, Optional ByVal Note As Boolean = False)
        Dim channeldetail As ChannelDetailType
        If dic_Channel.ContainsKey(iKanalNr) = False Then
            dic_Channel.Add(iKanalNr, New ChannelDetailType(True, iInstrumentNr))
        End If

        ' Only the first program change per channel is kept; the notes counted so far stay.
        If iInstrumentNr > -1 And dic_Channel(iKanalNr).InstrumentNr = -1 Then
            channeldetail = dic_Channel(iKanalNr)
            channeldetail.InstrumentNr = iInstrumentNr
            dic_Channel(iKanalNr) = channeldetail
        End If

        If Note Then
            channeldetail = dic_Channel(iKanalNr)
            channeldetail.NotenAnz += 1
            dic_Channel(iKanalNr) = channeldetail
        End If
    End Sub

    ''' <summary>
    ''' Replaces dic_Channel with a new dictionary before anything else, so earlier ChannelAktiv
    ''' settings are lost, and an out-of-range track leaves it empty after the message box.
    ''' </summary>
    Private Sub SetChannelDetails(Optional ByVal TrackNr As Short = 0)
        Try
            dic_Channel = New Dictionary(Of Short, ChannelDetailType)

            If TrackNr < 0 Or TrackNr > UBound(tMidi.Track) Then
                Throw New Exception("Index ausserhalb der verfügbaren Tracks")
            End If

            For i As Integer = 0 To tMidi.Track(TrackNr).Count - 1
                Dim element As MidiElementeType = tMidi.Track(TrackNr).Item(i)
                ' Elements with Kanal -1 carry no channel and are not registered.
                If element.Kanal > -1 Then
                    ' Registering first creates the entry with instrument -1, so the program
                    ' change below can fill it.
                    AddToDic(element.Kanal)
                    Select Case element.Data(0)
                        Case 192 To 207
                            ' Data(1) of a program change is the instrument number.
                            AddToDic(element.Kanal, element.Data(1))
                        Case 144 To 159
                            ' A note-on with velocity 0 ends a note and is not counted.
                            If element.Data(2) > 0 Then AddToDic(element.Kanal, , True)
                    End Select
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the channel data for the track and returns its channel numbers in the dictionary's
    ''' enumeration order, or Nothing when the track has no channel messages.
    ''' </summary>
    Public Function GetAllChannels(Optional ByVal TrackNr As Short = 0) As Short()
        Dim kanäle() As Short
        Dim arrCount As Short
        SetChannelDetails(TrackNr)
        If dic_Channel Is Nothing Then
            Return Nothing
        Else
            If dic_Channel.Count = 0 Then Return Nothing
        End If
        ReDim kanäle(dic_Channel.Count - 1)

        arrCount = 0
        For Each kp As Short In dic_Channel.Keys
            kanäle(arrCount) = kp
            arrCount += 1
        Next
        Return kanäle
    End Function

    ''' <summary>
    ''' Only text starting with "MTF1" is read, and everything goes into track 0 after MusicReset.
    ''' By one-based position, 5 to 6 hold PPQN and 7 to 8 the base note as hex; from 9, each record
    ''' is a delta of one or two characters, an event code character and a value character.
    ''' </summary>
    Public Sub LoadMidiText(ByVal sMTF As String)
        Try
            If sMTF.StartsWith("MTF1") Then
                Dim iDelta As Integer
                Dim iTicks As Integer
                Dim midiDaten() As Byte
                Dim anzZeichen As Integer

                MusicReset()
                ' Trailing characters outside MTFENC, such as a line break, are dropped so the
                ' loop end falls on the last record.
                sMTF = RemoveBadEnd(sMTF)

                tMidi.PPQN = Val("&h" & Mid(sMTF, 5, 2))
                ' TicksPerSecond is fixed at two quarter notes per second.
                tMidi.TicksPerSecond = tMidi.PPQN * 2
                Dim iNoteBasis As Short = Val("&h" & Mid(sMTF, 7, 2))
                i_TonBasisPos = iNoteBasis
                Dim showPos As Integer = 9
                Dim j As Integer
                Dim k As Short
                Dim l As Short
                iTicks = 0
                ReDim midiDaten(2)
                anzZeichen = Len(sMTF)
                Do
                    ' InStr is one-based and returns 0 when not found, so subtracting 1 gives the
                    ' zero-based index, or -1 for an unknown character.
                    iDelta = InStr(MTFENC, Mid(sMTF, showPos, 1)) - 1
                    If iDelta < 0 Then Throw New Exception("Zeichen " & Mid(sMTF, showPos, 1) & " an Position " & showPos.ToString & " ist kein gültige Deltatime.")
                    If iDelta > 35 Then
                        showPos += 1
                        j = InStr(MTFENC, Mid(sMTF, showPos, 1)) - 1
                        If j < 0 Then Throw New Exception("Zeichen " & Mid(sMTF, showPos, 1) & " an Position " & showPos.ToString & " ist kein gültige zweistellige Deltatime.")
                        iDelta = (iDelta - 36) * 62 + j
                    End If
                    ' iTicks sums all deltas and becomes TicksGesamt at the end.
                    iTicks += iDelta
                    showPos += 1
                    k = InStr(MTFENC, Mid(sMTF, showPos, 1)) - 1
                    If k < 0 Then Throw New Exception("Zeichen " & Mid(sMTF, showPos, 1) & " an Position " & showPos.ToString & " steht für keine Note.")
                    l = InStr(MTFENC, Mid(sMTF, showPos + 1, 1)) - 1
                    If l < 0 Then Throw New Exception("Zeichen " & Mid(sMTF, showPos + 1, 1) & " an Position " & showPos.ToString & " steht für keine Anschlagstärke.")
                    Select Case k
                        Case 1
                            midiDaten = GetMidiDataControlChange(l - 36)
                        Case 4
                            midiDaten = GetMidiDataPitchBend(l - 26)
                        Case 10 To 62
                            ' With base 60, event code index 38 gives offset 2 and note 62, and
                            ' value index 50 gives velocity 100.
                            k = k - 36
                            k += iNoteBasis
                            If k < 0 Or k > 127 Then
                                Throw New Exception("Zeichen " & Mid(sMTF, showPos + 1, 1) & " an Position " & showPos.ToString & " ist ausserhalb des MIDI-Notenbereiches von 0 bis 127")
                            End If
                            ' Every note is written as a note-on with status 144; a value index of
                            ' 0 gives velocity 0, which ends the note.
                            midiDaten(0) = 144
                            midiDaten(1) = k
                            midiDaten(2) = l * 2
                        Case Else
                            Throw New Exception("Zeichen " & Mid(MTFENC, k + 1, 1) & " an Position " & showPos.ToString & " ist weder Note noch Controller.")
                    End Select
                    ' midiDaten is reused for every note record, so each element gets a clone.
                    tMidi.Track(0).Add(New MidiElementeType(iDelta, midiDaten.Clone))
                    showPos += 2
                Loop Until showPos >= anzZeichen - 1
                tMidi.TicksGesamt = iTicks
            End If
        Catch ex As Exception
            ' Records parsed before the error stay in track 0.
            MsgBox(ex.Message & ControlChars.CrLf & ControlChars.CrLf & "MidiText:" & ControlChars.CrLf & sMTF, MsgBoxStyle.Information, "Fehler bei MidiTextFormat-Import")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the delta and text of each note-off, note-on and control change; other messages,
    ''' pitch bend included, are not written, and the channel is not kept.
    ''' </summary>
    Public Function GetMidiText(Optional ByVal iTrack As Short = 0) As String
        Dim eNote As MidiElementeType
        Dim i As Integer
        Dim delta As Integer = 0
        Dim miniPPQN As Short 'wandellt die Ticks per Qarter Note
        Dim stbr As New StringBuilder

        ' Finds the smallest power of two that brings PPQN to 128 or below; PPQN 480 gives 4, a
        ' header value of 120 and all deltas divided by 4.
        miniPPQN = 1
        While (tMidi.PPQN / miniPPQN) > 128
            miniPPQN = miniPPQN * 2
        End While

        For i = 0 To tMidi.Track(iTrack).Count - 1
            eNote = tMidi.Track(iTrack).Item(i)
            delta += eNote.DeltaTime
            ' Only three-byte messages are considered.
            If UBound(eNote.Data) = 2 Then
                ' Only the events written below (note off/on, control change) write a delta; the deltas
                ' of all other events add up into the next written one, so total time is kept.
                If eNote.Data(0) >= &H80 And eNote.Data(0) <= &H9F Or eNote.Data(0) >= &HB0 And eNote.Data(0) <= &HBF Then
                    ' CInt rounds the divided delta, so each written delta can shift by up to half
                    ' a scaled tick.
                    stbr.Append(GetDeltaTime(CInt(delta / miniPPQN)))
                    delta = 0
                End If
                Select Case eNote.Data(0)
                    Case 128 To 143
                        stbr.Append(GetNote(eNote.Data(1), 0))
                    Case 144 To 159
                        stbr.Append(GetNote(eNote.Data(1), eNote.Data(2)))
                    Case 176 To 191
                        stbr.Append(GetControlChange(eNote.Data(1), eNote.Data(2)))
                    Case 224 To 239
                End Select

            End If
        Next

        Return "MTF1" & Hex(Int(tMidi.PPQN / miniPPQN)) & Hex(i_TonBasisPos) & stbr.ToString

    End Function
    ''' <summary>
    ''' Scans back from the end to the last character found in MTFENC and returns the text up to it.
    ''' </summary>
    Private Function RemoveBadEnd(ByVal sMTF As String)
        Dim i As Integer
        i = Len(sMTF)
        While i >= 0
            If MTFENC.Contains(Mid(sMTF, i, 1)) Then
                Exit While
            End If
            i -= 1
        End While
        Return Left(sMTF, i)
    End Function
    Private Function GetDeltaTime(ByVal dt As Integer) As String
        If dt <= 25 Then
            Return Mid(MTFENC, dt + 1, 1)
        End If
        ' Deltas above 25 use two characters; for 100, gr = 1 gives index 37 and 100 Mod 62 = 38
        ' gives index 38, which LoadMidiText reads back as 1 * 62 + 38. The largest is index 64
        ' then 61, (64 - 36) * 62 + 61 = 1797; longer deltas are cut to that.
        If dt > 1797 Then dt = 1797
        ' Deltas 26 to 61 give gr 0 and a lead index of 36; 30 becomes indices 36 and 30, read
        ' back as 0 * 62 + 30.
        Dim gr As Short = Int(dt / 62)
        Dim kl As Short = Int(dt Mod 62)
        Return Mid(MTFENC, gr + 1 + 36, 1) & Mid(MTFENC, kl + 1, 1)
    End Function
    ''' <summary>
    ''' Velocity is halved into an index capped at 61, so velocity 100 gives 50, which LoadMidiText
    ''' doubles back; the note is stored as its offset from i_TonBasisPos plus 36.
    ''' </summary>
    Private Function GetNote(ByVal MidiNote As Short, ByVal velo As Short) As String
        Dim x As Short
        Dim y As Short
        y = velo / 2
        If y > 61 Then y = 61

        x = MidiNote - i_TonBasisPos
        If x >= -26 And x <= 26 Then
            Return Mid(MTFENC, x + 36 + 1, 1) & Mid(MTFENC, y + 1, 1)
        Else
            ' A note more than 26 semitones from the base is written as indices 62 and 0, which
            ' read back as a note end 26 semitones above the base.
            Return "z0"
        End If
    End Function
    Private Function GetControlChange(ByVal number As Short, ByVal value As Short) As String
        ' Controllers 64 to 67 and 69 become ids 38 to 47, odd for values above 0 and even for 0.
        Dim id As Short = 0
        Dim eo As Short = 1
        If value = 0 Then eo = 0
        Select Case number
            Case 64 'Sustain
                id = 36 + 2 + eo
            Case 65 'Portamento
                id = 40 + eo
            Case 66 'Sostenuto
                id = 40 + 2 + eo
            Case 67 'Soft Pedal
                id = 40 + 4 + eo
            Case 69 'Hold 2
                id = 40 + 6 + eo
        End Select
        If id > 0 Then
            ' Mid is one-based, so id selects index id - 1; sustain on (id 39) becomes index 38,
            ' which GetMidiDataControlChange reads back as 38 - 36 = 2, controller 64 value 127.
            Return "1" & Mid(MTFENC, id, 1)
        Else
            ' Any other controller gives index 64, which reads back as code 28 and so as
            ' controller 0 with value 0.
            Return "1" & "-"
        End If

    End Function
    Private Function GetPitchBend(ByVal lsb As Short) As String
        ' The index is clamped so Mid selects indices 9 to 61.
        Dim iz As Short = lsb - 27
        If iz < 10 Then iz = 10
        If iz > 62 Then iz = 62
        Return "4" & Mid(MTFENC, iz, 1)
    End Function

    ''' <summary>
    ''' Codes 1 to 10 are off and on pairs for controllers 64, 65, 66, 67 and 69, with on sending
    ''' 127; any other code leaves controller 0 with value 0.
    ''' </summary>
    Private Function GetMidiDataControlChange(ByVal iNr As Short) As Byte()
        Dim daten() As Byte
        ReDim daten(2)
        daten(0) = 176
        daten(1) = 0
        daten(2) = 0
        Select Case iNr
            Case 1
                daten(1) = 64
                daten(2) = 0
            Case 2
                daten(1) = 64
                daten(2) = 127
            Case 3
                daten(1) = 65
                daten(2) = 0
            Case 4
                daten(1) = 65
                daten(2) = 127
            Case 5
                daten(1) = 66
                daten(2) = 0
            Case 6
                daten(1) = 66
                daten(2) = 127
            Case 7
                daten(1) = 67
                daten(2) = 0
            Case 8
                daten(1) = 67
                daten(2) = 127
            Case 9
                daten(1) = 69
                daten(2) = 0
            Case 10
                daten(1) = 69
                daten(2) = 127
        End Select
        Return daten
    End Function
    ''' <summary>
    ''' Adds the code to 64 in the first data byte and writes 0 in the second; LoadMidiText passes
    ''' the value index minus 26, so indices 0 to 64 give 38 to 102.
    ''' </summary>
    Private Function GetMidiDataPitchBend(ByVal iNr As Short) As Byte()
        Dim daten() As Byte
        ReDim daten(2)
        daten(0) = 224
        daten(1) = 64 + iNr
        daten(2) = 0
        Return daten
    End Function

End Class
