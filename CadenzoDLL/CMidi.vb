Imports System.Runtime.InteropServices

''' <summary>
''' The MIDI devices through winmm: device lists, one input and one output port, short messages.
''' </summary>
Public Class CMidi

    Public Delegate Sub MidiInDelegate(ByVal bytes() As Byte, ByVal kanal As Short)
    ''' <summary>
    ''' Matches the winmm input callback, so it can be passed as dwCallback together with the
    ''' CALLBACK_FUNCTION flag; winmm then calls it on its own thread.
    ''' </summary>
    Private Delegate Sub MidiInProc(ByVal hMidiIn As IntPtr, ByVal wMsg As Integer, ByVal dwInstance As IntPtr, ByVal dwParam1 As IntPtr, ByVal dwParam2 As IntPtr)

    ''' <summary>Receives every short message from MIDI in, with kanal -2.</summary>
    Public Shared del_MidiIn As MidiInDelegate
    ''' <summary>The chosen instrument, 1-based; -1 means the external keyboard sounds itself.</summary>
    Public Shared i_InstrNr As Short = -1

    ''' <summary>
    ''' A zero handle means the port is closed. MidiInAktiv, MidiOutAktiv, MidiOut and the close
    ''' routines all test this to decide whether a port is open.
    ''' </summary>
    Private Shared h_MidiIn As IntPtr = IntPtr.Zero
    Private Shared h_MidiOut As IntPtr = IntPtr.Zero
    ' Kept here while the input is open, so the collector does not take the callback.
    Private Shared cb_MidiIn As MidiInProc
    ' Created on the thread that opens the input; the callback hands each message to that thread,
    ' since the receivers update controls.
    Private Shared ctl_Empfang As Control

    ''' <summary>
    ''' CALLBACK_FUNCTION tells midiInOpen that dwCallback is a function; MIM_DATA is the message a
    ''' received short message arrives with.
    ''' </summary>
    Private Const CALLBACK_FUNCTION As Integer = &H30000
    Private Const MIM_DATA As Integer = &H3C3

    ''' <summary>
    ''' The layout must match the ANSI caps structure, since the "A" entry points are used and
    ''' Marshal.SizeOf passes its size. The device name is cut at 32 characters.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure MIDIINCAPS
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
        Public dwSupport As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure MIDIOUTCAPS
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
        Public wTechnology As Short
        Public wVoices As Short
        Public wNotes As Short
        Public wChannelMask As Short
        Public dwSupport As Integer
    End Structure

    Private Declare Function midiInGetNumDevs Lib "winmm.dll" () As Integer
    Private Declare Function midiInGetDevCaps Lib "winmm.dll" Alias "midiInGetDevCapsA" (ByVal uDeviceID As IntPtr, ByRef lpCaps As MIDIINCAPS, ByVal cbMidiInCaps As Integer) As Integer
    Private Declare Function midiOutGetNumDevs Lib "winmm.dll" () As Integer
    Private Declare Function midiOutGetDevCaps Lib "winmm.dll" Alias "midiOutGetDevCapsA" (ByVal uDeviceID As IntPtr, ByRef lpCaps As MIDIOUTCAPS, ByVal cbMidiOutCaps As Integer) As Integer
    Private Declare Function api_midiInOpen Lib "winmm.dll" Alias "midiInOpen" (ByRef lphMidiIn As IntPtr, ByVal uDeviceID As Integer, ByVal dwCallback As MidiInProc, ByVal dwInstance As IntPtr, ByVal dwFlags As Integer) As Integer
    Private Declare Function midiInStart Lib "winmm.dll" (ByVal hMidiIn As IntPtr) As Integer
    Private Declare Function midiInStop Lib "winmm.dll" (ByVal hMidiIn As IntPtr) As Integer
    Private Declare Function api_midiInClose Lib "winmm.dll" Alias "midiInClose" (ByVal hMidiIn As IntPtr) As Integer
    Private Declare Function api_midiOutOpen Lib "winmm.dll" Alias "midiOutOpen" (ByRef lphMidiOut As IntPtr, ByVal uDeviceID As Integer, ByVal dwCallback As IntPtr, ByVal dwInstance As IntPtr, ByVal dwFlags As Integer) As Integer
    Private Declare Function midiOutShortMsg Lib "winmm.dll" (ByVal hMidiOut As IntPtr, ByVal dwMsg As Integer) As Integer
    Private Declare Function api_midiOutClose Lib "winmm.dll" Alias "midiOutClose" (ByVal hMidiOut As IntPtr) As Integer

    ''' <summary>
    ''' Lists device names in device order and skips any device whose caps query does not return 0.
    ''' The first entry is selected when there is one.
    ''' </summary>
    Public Shared Sub ListInDevs(ByVal cbo As ToolStripComboBox)
        cbo.Items.Clear()
        For i As Integer = 0 To midiInGetNumDevs() - 1
            Dim caps As New MIDIINCAPS
            If midiInGetDevCaps(New IntPtr(i), caps, Marshal.SizeOf(caps)) = 0 Then cbo.Items.Add(caps.szPname)
        Next
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

    Public Shared Sub ListOutDevs(ByVal cbo As ToolStripComboBox)
        cbo.Items.Clear()
        For i As Integer = 0 To midiOutGetNumDevs() - 1
            Dim caps As New MIDIOUTCAPS
            If midiOutGetDevCaps(New IntPtr(i), caps, Marshal.SizeOf(caps)) = 0 Then cbo.Items.Add(caps.szPname)
        Next
        If cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

    Public Shared ReadOnly Property MidiInAktiv() As Boolean
        Get
            Return h_MidiIn <> IntPtr.Zero
        End Get
    End Property

    Public Shared ReadOnly Property MidiOutAktiv() As Boolean
        Get
            Return h_MidiOut <> IntPtr.Zero
        End Get
    End Property

    ''' <summary>Closes the open input and opens device index; below 0 or a failed open leaves it closed.</summary>
    Public Shared Sub midiInOpen(ByVal index As Integer)
        ' Closing first means at most one input handle is ever open; an index below 0 only closes.
        midiInClose()
        If index < 0 Then Exit Sub
        cb_MidiIn = AddressOf MidiInCallback
        ' The control is created on the calling thread. Reading Handle forces its window handle,
        ' which BeginInvoke in the callback needs.
        ctl_Empfang = New Control
        ctl_Empfang.CreateControl()
        If Not ctl_Empfang.IsHandleCreated Then ctl_Empfang.Handle.ToInt64()
        ' A failed open resets the handle to zero, so MidiInAktiv reports it closed. Only a
        ' successful open is started, and from then on data messages reach MidiInCallback.
        If api_midiInOpen(h_MidiIn, index, cb_MidiIn, IntPtr.Zero, CALLBACK_FUNCTION) <> 0 Then
            h_MidiIn = IntPtr.Zero
        Else
            midiInStart(h_MidiIn)
        End If
    End Sub

    Public Shared Sub MIDIOutOpen(ByVal index As Integer)
        midiOutClose()
        If index < 0 Then Exit Sub
        ' No callback and flags 0: output is only sent, never reported back.
        If api_midiOutOpen(h_MidiOut, index, IntPtr.Zero, IntPtr.Zero, 0) <> 0 Then h_MidiOut = IntPtr.Zero
    End Sub

    Public Shared Sub midiInClose()
        If h_MidiIn = IntPtr.Zero Then Exit Sub
        ' Input is stopped before the handle is closed. The receiving control is disposed with it
        ' and recreated on the next open.
        midiInStop(h_MidiIn)
        api_midiInClose(h_MidiIn)
        h_MidiIn = IntPtr.Zero
        ctl_Empfang.Dispose()
    End Sub

    Public Shared Sub midiOutClose()
        If h_MidiOut = IntPtr.Zero Then Exit Sub
        api_midiOutClose(h_MidiOut)
        h_MidiOut = IntPtr.Zero
    End Sub

    Public Shared Sub MidiClose()
        midiInClose()
        midiOutClose()
    End Sub

    ''' <summary>Sends a short message (up to 3 bytes) to the open output.</summary>
    Public Shared Sub MidiOut(ByVal bytes() As Byte)
        If h_MidiOut = IntPtr.Zero Then Exit Sub
        Dim iMsg As Integer = 0
        ' Packs up to three bytes, lowest first, as midiOutShortMsg expects. For example, {&H90,
        ' 60, 100} gives &H90 Or &H3C00 Or &H640000 = &H643C90. Bytes past the third are ignored.
        For i As Integer = 0 To Math.Min(2, UBound(bytes))
            iMsg = iMsg Or (CInt(bytes(i)) << (8 * i))
        Next
        midiOutShortMsg(h_MidiOut, iMsg)
    End Sub

    ''' <summary>All Sound Off (controller 120) on all 16 channels.</summary>
    Public Shared Sub AllSoundsOff()
        For kanal As Integer = 0 To 15
            ' The channel fills the low nibble of the status, so channel 3 gives &HB3.
            MidiOut(New Byte() {&HB0 Or kanal, 120, 0})
        Next
    End Sub

    ''' <summary>Program change on kanal; nr is 1-based, as in the instrument list.</summary>
    Public Shared Sub InstrumentSet(ByVal nr As Short, ByVal kanal As Short)
        ' The number is stored even when out of range, so -1 still records the external keyboard.
        ' Only 1 to 128 are sent, as program 0 to 127; the padding byte is not part of a program
        ' change.
        i_InstrNr = nr
        If nr < 1 Or nr > 128 Then Exit Sub
        MidiOut(New Byte() {&HC0 Or kanal, nr - 1, 0})
    End Sub

    Private Shared Sub MidiInCallback(ByVal hMidiIn As IntPtr, ByVal wMsg As Integer, ByVal dwInstance As IntPtr, ByVal dwParam1 As IntPtr, ByVal dwParam2 As IntPtr)
        ' Open, close and other input messages are ignored, and so is everything received while no
        ' receiver is set.
        If wMsg <> MIM_DATA Or del_MidiIn Is Nothing Then Exit Sub
        Dim iMsg As Long = dwParam1.ToInt64
        ' dwParam1 holds status, first data byte and second data byte from the low byte upward.
        ' BeginInvoke queues the receiver on the thread that opened the input and returns without
        ' waiting.
        ctl_Empfang.BeginInvoke(del_MidiIn, New Byte() {iMsg And &HFF, (iMsg >> 8) And &HFF, (iMsg >> 16) And &HFF}, -2S)
    End Sub
End Class
