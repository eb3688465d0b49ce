''' <summary>
''' The music of a Standard MIDI File in memory: loading, saving, recording and the tick clock.
''' Playback itself is MidiFile2's.
''' </summary>
Public MustInherit Class MidiFile

    Public Structure MidiElementeType
        ''' <summary>Ticks to wait before the event.</summary>
        Public DeltaTime As Integer
        ''' <summary>
        ''' Channel messages as 3 bytes (program change and channel pressure padded with 0); meta
        ''' and sysex events as status, meta type (0 for sysex), one unused byte, then the payload.
        ''' </summary>
        Public Data() As Byte
        ''' <summary>0 to 15 for channel messages, -1 otherwise.</summary>
        Public Kanal As Short
        Public Sub New(ByVal DeltaTime As Integer, ByVal Data() As Byte)
            Me.DeltaTime = DeltaTime
            Me.Data = Data
            If Data(0) >= &H80 And Data(0) <= &HEF Then Kanal = Data(0) And &HF Else Kanal = -1
        End Sub
    End Structure

    Public Structure MidiType
        Public Track() As List(Of MidiElementeType)
        Public PPQN As Integer
        Public TicksPerSecond As Integer
        Public TicksGesamt As Integer
        Public AktTrack As Short
        Public TicksVerstrichen As Integer
        ''' <summary>Tick at which MidiFile2.MusicPlay raises Ticks_Melder once; 0 is off.</summary>
        Public TicksMelder As Integer
        Public IsPlaying As Boolean
        Public IsRecording As Boolean
        Public HasCopyright As Boolean
    End Structure

    Public tMidi As MidiType
    Private sw_Ticks As Stopwatch = Stopwatch.StartNew

    Public MustOverride Sub MusicPlay(Optional ByVal TrackNr As Short = 0, Optional ByVal StartTicks As Integer = 0)
    Friend MustOverride Sub WarteAufDeltaTime(ByVal Ticks As Integer)

    ''' <summary>Empty music: one empty track at 480 ticks per quarter and 120 beats a minute.</summary>
    Public Sub MusicReset()
        tMidi = New MidiType
        tMidi.Track = New List(Of MidiElementeType)() {New List(Of MidiElementeType)}
        tMidi.PPQN = 480
        tMidi.TicksPerSecond = tMidi.PPQN * 2
    End Sub

    Public Sub Load(ByVal sPfad As String)
        Try
            Load(IO.File.ReadAllBytes(sPfad))
        Catch ex As Exception
            MusicReset()
            MsgBox(ex.Message & ControlChars.CrLf & ControlChars.CrLf & "Datei:" & ControlChars.CrLf & sPfad, MsgBoxStyle.Information, "Fehler bei Midi-Import")
        End Try
    End Sub

    ''' <summary>
    ''' Reads a Standard MIDI File of format 0 or 1; the events of all tracks are merged by time
    ''' into track 0, running status expanded. End-of-track events are left out; Save writes them.
    ''' </summary>
    Public Sub Load(ByVal data() As Byte)
        MusicReset()
        Try
            If data Is Nothing OrElse data.Length < 14 OrElse Text.Encoding.ASCII.GetString(data, 0, 4) <> "MThd" Then
                Throw New Exception("Keine Midi-Datei (MThd fehlt).")
            End If
            Dim pos As Integer = 8 + ReadInt(data, 4, 4)
            Dim iTracks As Integer = ReadInt(data, 10, 2)
            Dim iDivision As Integer = ReadInt(data, 12, 2)
            If iDivision And &H8000 Then
                ' SMPTE: frames per second times ticks per frame.
                tMidi.TicksPerSecond = (256 - (iDivision >> 8)) * (iDivision And &HFF)
            Else
                tMidi.PPQN = iDivision
                tMidi.TicksPerSecond = tMidi.PPQN * 2
            End If

            ' Absolute time in the high part and the reading order in the low part keeps events of
            ' equal time in file order when sorted.
            Dim events As New SortedList(Of Long, Byte())
            Dim iOrder As Integer = 0
            Dim bTempo As Boolean = False
            For t As Integer = 1 To iTracks
                If pos + 8 > data.Length OrElse Text.Encoding.ASCII.GetString(data, pos, 4) <> "MTrk" Then
                    Throw New Exception("Track " & t & " fehlt oder ist beschädigt.")
                End If
                Dim iEnde As Integer = pos + 8 + ReadInt(data, pos + 4, 4)
                pos += 8
                Dim iZeit As Long = 0
                Dim bStatus As Byte = 0
                Do While pos < iEnde
                    iZeit += ReadVarLen(data, pos)
                    If data(pos) >= &H80 Then bStatus = data(pos) : pos += 1
                    Dim ev() As Byte
                    Select Case bStatus
                        Case &H80 To &HEF
                            ev = New Byte() {bStatus, data(pos), 0}
                            If bStatus < &HC0 Or bStatus >= &HE0 Then ev(2) = data(pos + 1) : pos += 1
                            pos += 1
                        Case &HFF, &HF0, &HF7
                            Dim bTyp As Byte = 0
                            If bStatus = &HFF Then bTyp = data(pos) : pos += 1
                            Dim iLen As Integer = ReadVarLen(data, pos)
                            ReDim ev(iLen + 2)
                            ev(0) = bStatus : ev(1) = bTyp
                            Array.Copy(data, pos, ev, 3, iLen)
                            pos += iLen
                            ' Meta and sysex events cancel running status.
                            bStatus = 0
                            If ev(0) = &HFF And bTyp = &H2F Then Continue Do
                            If ev(0) = &HFF And bTyp = &H2 Then tMidi.HasCopyright = True
                            If ev(0) = &HFF And bTyp = &H51 And Not bTempo And iLen = 3 And tMidi.PPQN > 0 Then
                                bTempo = True
                                tMidi.TicksPerSecond = CInt(tMidi.PPQN * 1000000L / ReadInt(ev, 3, 3))
                            End If
                        Case Else
                            Throw New Exception("Ungültiges Statusbyte an Position " & pos & ".")
                    End Select
                    events.Add((iZeit << 24) Or iOrder, ev)
                    iOrder += 1
                Loop
                pos = iEnde
            Next

            Dim iLetzte As Long = 0
            For Each kv As KeyValuePair(Of Long, Byte()) In events
                Dim iAbs As Long = kv.Key >> 24
                tMidi.Track(0).Add(New MidiElementeType(CInt(iAbs - iLetzte), kv.Value))
                iLetzte = iAbs
            Next
            tMidi.TicksGesamt = CInt(iLetzte)
        Catch ex As Exception
            MusicReset()
            MsgBox(ex.Message, MsgBoxStyle.Information, "Fehler bei Midi-Import")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the music as a Standard MIDI File, one MTrk per track (format 0 for one track).
    ''' </summary>
    Public Sub Save(ByVal sPfad As String)
        Dim ms As New IO.MemoryStream
        WriteText(ms, "MThd")
        WriteInt(ms, 6, 4)
        WriteInt(ms, IIf(tMidi.Track.Length > 1, 1, 0), 2)
        WriteInt(ms, tMidi.Track.Length, 2)
        WriteInt(ms, tMidi.PPQN, 2)
        For Each lTrack As List(Of MidiElementeType) In tMidi.Track
            Dim tr As New IO.MemoryStream
            For Each el As MidiElementeType In lTrack
                WriteVarLen(tr, el.DeltaTime)
                Select Case el.Data(0)
                    Case &HC0 To &HDF
                        tr.Write(el.Data, 0, 2)
                    Case &H80 To &HEF
                        tr.Write(el.Data, 0, 3)
                    Case Else
                        tr.WriteByte(el.Data(0))
                        If el.Data(0) = &HFF Then tr.WriteByte(el.Data(1))
                        WriteVarLen(tr, el.Data.Length - 3)
                        tr.Write(el.Data, 3, el.Data.Length - 3)
                End Select
            Next
            tr.Write(New Byte() {0, &HFF, &H2F, 0}, 0, 4)
            WriteText(ms, "MTrk")
            WriteInt(ms, CInt(tr.Length), 4)
            tr.WriteTo(ms)
        Next
        IO.File.WriteAllBytes(sPfad, ms.ToArray)
    End Sub

    ''' <summary>Appends a note-on on channel 0 to track 0; velocity 0 ends the note.</summary>
    Public Sub AddNote(ByVal note As Byte, ByVal velo As Byte, ByVal delta As Integer)
        tMidi.Track(0).Add(New MidiElementeType(delta, New Byte() {&H90, note, velo}))
        tMidi.TicksGesamt += delta
    End Sub

    ''' <summary>True when the track holds a note-on with a velocity above 0.</summary>
    Public Function HasMusic(Optional ByVal TrackNr As Short = 0) As Boolean
        If tMidi.Track Is Nothing OrElse TrackNr < 0 OrElse TrackNr > UBound(tMidi.Track) Then Return False
        For Each el As MidiElementeType In tMidi.Track(TrackNr)
            If el.Data(0) >= &H90 And el.Data(0) <= &H9F AndAlso el.Data(2) > 0 Then Return True
        Next
        Return False
    End Function

    Public ReadOnly Property HasCopyright() As Boolean
        Get
            Return tMidi.HasCopyright
        End Get
    End Property

    Public ReadOnly Property IsPlaying() As Boolean
        Get
            Return tMidi.IsPlaying
        End Get
    End Property

    Public ReadOnly Property IsRecording() As Boolean
        Get
            Return tMidi.IsRecording
        End Get
    End Property

    ''' <summary>Ends playback and recording.</summary>
    Public Sub MusicStop()
        tMidi.IsPlaying = False
        tMidi.IsRecording = False
    End Sub

    Public Sub MusicRecord(Optional ByVal TrackNr As Short = 0)
        tMidi.IsPlaying = False
        tMidi.AktTrack = TrackNr
        tMidi.IsRecording = True
        GetTicks(True)
    End Sub

    ''' <summary>
    ''' Appends a copy of the message; its delta is the time since the previous recorded element,
    ''' or since MusicRecord for the first.
    ''' </summary>
    Public Sub RecordElement(ByVal bytes() As Byte, Optional ByVal TrackNr As Short = 0)
        Dim delta As Integer = GetTicks(True)
        tMidi.Track(TrackNr).Add(New MidiElementeType(delta, bytes.Clone))
        tMidi.TicksGesamt += delta
    End Sub

    ''' <summary>Ticks since the last reset, at TicksPerSecond.</summary>
    Public Function GetTicks(Optional ByVal reset As Boolean = False) As Integer
        Dim iTicks As Integer = CInt(sw_Ticks.Elapsed.TotalSeconds * tMidi.TicksPerSecond)
        If reset Then sw_Ticks.Restart()
        Return iTicks
    End Function

    ' The high-resolution counter under the names MidiFile2.GetTicks2 calls.
    Protected Shared Sub QueryPerformanceCounter(ByRef dWert As Decimal)
        dWert = Stopwatch.GetTimestamp
    End Sub

    Protected Shared Sub QueryPerformanceFrequency(ByRef dWert As Decimal)
        dWert = Stopwatch.Frequency
    End Sub

    Private Shared Function ReadInt(ByVal data() As Byte, ByVal pos As Integer, ByVal anz As Integer) As Integer
        Dim wert As Integer = 0
        For i As Integer = pos To pos + anz - 1
            wert = (wert << 8) Or data(i)
        Next
        Return wert
    End Function

    Private Shared Function ReadVarLen(ByVal data() As Byte, ByRef pos As Integer) As Integer
        Dim wert As Integer = 0
        Do
            wert = (wert << 7) Or (data(pos) And &H7F)
            pos += 1
        Loop While data(pos - 1) >= &H80
        Return wert
    End Function

    Private Shared Sub WriteText(ByVal st As IO.Stream, ByVal sText As String)
        st.Write(Text.Encoding.ASCII.GetBytes(sText), 0, sText.Length)
    End Sub

    Private Shared Sub WriteInt(ByVal st As IO.Stream, ByVal wert As Integer, ByVal anz As Integer)
        For i As Integer = anz - 1 To 0 Step -1
            st.WriteByte(CByte((wert >> (8 * i)) And &HFF))
        Next
    End Sub

    Private Shared Sub WriteVarLen(ByVal st As IO.Stream, ByVal wert As Integer)
        Dim i As Integer = 21
        Do While i > 0 AndAlso (wert >> i) = 0
            i -= 7
        Loop
        Do While i > 0
            st.WriteByte(CByte(((wert >> i) And &H7F) Or &H80))
            i -= 7
        Loop
        st.WriteByte(CByte(wert And &H7F))
    End Sub
End Class
