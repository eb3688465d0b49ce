''' <summary>
''' Checks how MidiFile2 reads, writes and plays music held in tMidi.Track(0). Format1File builds a
''' two-track file in memory with the help of Chunk, and Events turns track 0 into comparable
''' "delta:hex" strings. The round-trip tests compare these strings before and after Save, after
''' Quantisieren, and after conversion to MTF text. Other tests fill a blank file with AddNote or by
''' live recording, then check playback order, channel counts and the result of loading a file that
''' holds no MIDI data.
''' </summary>
Public Class MidiFileTests

    ''' <summary>
    ''' Format 1, PPQN 96: track 1 holds tempo (250000 µs, 240 bpm), copyright and a note-on on
    ''' channel 1 at 60; track 2 notes at 0 and 48 (running status), a program change and a note-off.
    ''' </summary>
    Friend Shared Function Format1File() As Byte()
        Dim head As Byte() = {&H4D, &H54, &H68, &H64, 0, 0, 0, 6, 0, 1, 0, 2, 0, 96}
        Dim t1 As Byte() = {0, &HFF, &H51, 3, &H3, &HD0, &H90, 0, &HFF, 2, 3, &H28, &H63, &H29, 60, &H91, &H40, &H50, 0, &HFF, &H2F, 0}
        Dim t2 As Byte() = {0, &H90, &H3C, &H64, 48, &H3E, &H64, 48, &HC0, 5, 0, &H80, &H3C, 0, 0, &HFF, &H2F, 0}
        Return head.Concat(Chunk(t1)).Concat(Chunk(t2)).ToArray
    End Function

    ''' <summary>
    ''' Puts four tag bytes and a four-byte length in front of data, with the upper three length
    ''' bytes at zero; CByte throws for data of 256 bytes or more.
    ''' </summary>
    Private Shared Function Chunk(ByVal data As Byte()) As Byte()
        Return New Byte() {&H4D, &H54, &H72, &H6B, 0, 0, 0, CByte(data.Length)}.Concat(data).ToArray
    End Function

    ''' <summary>
    ''' Each event becomes its delta, a colon, then its hex bytes, with byte index 2 zeroed when
    ''' Kanal is below 0 or the status lies between C0 and DF; so C0 05 reads "C0-05-00" whatever
    ''' its third byte holds.
    ''' </summary>
    Private Shared Function Events(ByVal mf As MidiFile2) As String()
        ' The third byte of a meta, sysex, program change or channel pressure event is unused.
        Return mf.tMidi.Track(0).Select(Function(e) e.DeltaTime & ":" & BitConverter.ToString(e.Data.Select(Function(b, i) If(i = 2 And (e.Kanal < 0 Or (e.Data(0) >= &HC0 And e.Data(0) <= &HDF)), CByte(0), b)).ToArray)).ToArray
    End Function

    <Fact>
    Public Sub LoadMergesTracksByTimeAndKeepsThreeByteChannelMessages()
        Dim mf As New MidiFile2(Format1File)
        ' Both tracks merge by absolute time: track 1's note-on at 60 falls between track 2's
        ' events at 48 and 96, so the deltas become 48, 12 and 36.
        Assert.Equal({"0:FF-51-00-03-D0-90", "0:FF-02-00-28-63-29", "0:90-3C-64", "48:90-3E-64", "12:91-40-50", "36:C0-05-00", "0:80-3C-00"}, Events(mf))
        ' Meta events carry channel -1, and status 91 gives channel 1.
        Assert.Equal({-1S, -1S, 0S, 0S, 1S, 0S, 0S}, mf.tMidi.Track(0).Select(Function(e) e.Kanal).ToArray)
        Assert.True(mf.HasCopyright)
        ' 96 ticks per quarter at 250000 µs per quarter gives 96 × 4 = 384 ticks a second; the
        ' last event sits at absolute tick 96, which is also the total.
        Assert.Equal(384, mf.tMidi.TicksPerSecond)
        Assert.Equal(96, mf.tMidi.TicksGesamt)
        Assert.Equal({0S, 1S}, mf.GetAllChannels)
    End Sub

    <Fact>
    Public Sub SaveThenLoadGivesTheSameEventsAlsoAfterQuantisieren()
        Dim mf As New MidiFile2(Format1File)
        Dim path As String = TempFile(".mid")
        mf.Save(path)
        Assert.Equal(Events(mf), Events(New MidiFile2(path)))

        ' Quantising changes the event times, and saving and reloading must still reproduce the
        ' quantised track with PPQN left at 96.
        mf.Quantisieren(0, 250)
        mf.Save(path)
        Dim back As New MidiFile2(path)
        Assert.Equal(Events(mf), Events(back))
        Assert.Equal(96, back.tMidi.PPQN)
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub AFileThatIsNoMidiFileLeavesEmptyMusicWithAMessage()
        Dim path As String = TempFile(".mid")
        IO.File.WriteAllText(path, "keine Musik")
        Using d As New Dialogs
            Dim mf As New MidiFile2(path)
            ' The failed import leaves an empty track 0 and reports the error through a message
            ' that Dialogs records.
            Assert.Empty(mf.tMidi.Track(0))
            Assert.False(mf.HasMusic(0))
            Assert.True(d.Has("Fehler bei Midi-Import"))
        End Using
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub AddNoteThenMusicPlayRaisesMidiOutInOrderWithChannel()
        Dim mf As New MidiFile2
        mf.AddNote(60, 100, 0)
        mf.AddNote(60, 0, 96)
        Dim sent As New List(Of String)
        ' Both lines are already present when MusicPlay returns, so the call returns only after
        ' the last event has been sent.
        AddHandler mf.Midi_Out, Sub(bytes, kanal) sent.Add(BitConverter.ToString(bytes) & "/" & kanal)
        Dim sw As Stopwatch = Stopwatch.StartNew
        mf.MusicPlay(0, 0)
        ' The note ends as a note-on with velocity 0 on channel 0, exactly as AddNote stored it.
        Assert.Equal({"90-3C-64/0", "90-3C-00/0"}, sent)
        ' The 96-tick gap is waited out in real time, so the call takes between 80 ms and 1 s.
        Assert.InRange(sw.ElapsedMilliseconds, 80, 1000)
        ' Played to its end, the music plays again at the next call.
        Assert.False(mf.IsPlaying)
        mf.MusicPlay(0, 0)
        Assert.Equal(4, sent.Count)
    End Sub

    <Fact>
    Public Sub ChannelsCountANoteOnceWhenItEndsWithVelocityZero()
        Dim mf As New MidiFile2
        mf.AddNote(60, 100, 0)
        mf.AddNote(60, 0, 96)
        Assert.Equal({0S}, mf.GetAllChannels)
        ' The velocity-0 note-on closes the first note rather than counting as a second one.
        Assert.Equal(1, mf.ChannelAnzahlNoten(0))
    End Sub

    <Fact>
    Public Sub RecordingKeepsTheOrderAndTheGaps()
        Dim mf As New MidiFile2
        mf.MusicRecord(0)
        Threading.Thread.Sleep(100)
        mf.RecordElement(New Byte() {&H90, 60, 100}, 0)
        Threading.Thread.Sleep(250)
        mf.RecordElement(New Byte() {&H90, 60, 0}, 0)
        Assert.True(mf.IsRecording)
        mf.MusicStop()
        Assert.False(mf.IsRecording)
        Dim t As List(Of MidiFile.MidiElementeType) = mf.tMidi.Track(0)
        ' The recorded deltas follow the 100 ms and 250 ms sleeps with some slack, in units close
        ' to a millisecond.
        Assert.Equal({100, 0}, t.Select(Function(e) CInt(e.Data(2))).ToArray)
        Assert.InRange(t(0).DeltaTime, 90, 200)
        Assert.InRange(t(1).DeltaTime, 230, 330)
    End Sub

    <Fact>
    Public Sub MidiTextRoundTripKeepsTheNotesAlsoAfterAProgramChange()
        Dim mf As New MidiFile2
        mf.AddNote(60, 100, 0)
        mf.AddNote(60, 0, 480)
        ' A program change is not written; its delta adds up into the next note.
        mf.tMidi.Track(0).Add(New MidiFile.MidiElementeType(240, New Byte() {&HC0, 5, 0}))
        mf.AddNote(67, 80, 0)
        mf.AddNote(67, 0, 960)
        ' A pause longer than two characters hold is cut to the longest, 1797.
        mf.AddNote(72, 100, 8000)
        Dim mtf As String = mf.GetMidiText
        Assert.StartsWith("MTF1783C", mtf)
        Using d As New Dialogs
            Dim back As New MidiFile2(mtf)
            Assert.Empty(d.Seen)
            ' Times come back at a quarter of their value: 480 gives 120 and 960 gives 240, the
            ' dropped program change's 240 becomes the 60 before note 67, and 8000 would become
            ' 2000, which is above 1797.
            Assert.Equal({"0:90-3C-64", "120:90-3C-00", "60:90-43-50", "240:90-43-00", "1797:90-48-64"}, Events(back))
        End Using
    End Sub
End Class
