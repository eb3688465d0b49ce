Imports System.Text
Public Class CG

    Public Shared WithEvents cMF As New MidiFile2
    Shared s_ProgName As Object = "Klaviertrainer"

    Private Shared s_SWC As String = "KLTR"
    Private Shared i_ProgNr As Short = 7
    Private Shared s_ProgDesc As String = ""
    Private Shared b_IsVollversion As Boolean = False

    Public Shared i_StopTon As Short
    Public Shared i_NachspielKanal As Short = -1
    Public Shared i_TonZeit(127) As Integer

    Public Shared i_GesuchterTon As Short
    Public Shared tNote As NotenType
    Public Shared li_Gespielt As List(Of NachspielTyp)

    Public Structure NotenType
        Public midiinput As Boolean
        Public note As Short
        Public velo As Short
        Public zeit As Integer
    End Structure


#Region "\\\\\\\\\\\\\\\\\ Registrierung \\\\\\\\\\\\\\\\\\\\\\\"

    Private Declare Function GetVolumeInformation Lib "kernel32" Alias _
    "GetVolumeInformationA" (ByVal lpRootPathName As String, _
    ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, _
    ByRef lpVolumeSerialNumber As Integer, ByVal lpMaximumComponentLength As Integer, _
    ByVal lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, _
    ByVal nFileSystemNameSize As Integer) As Integer

    <System.ComponentModel.Description("Gibt den Namen des Cadenzo-Programmes an oder legt diesen fest.")> _
    Public Shared Property ProgName() As String
        Get
            ProgName = s_ProgName
        End Get
        Set(ByVal Value As String)
            Dim ss() As String = Split(Value, ",")
            If Value IsNot Nothing AndAlso UBound(ss) >= 3 AndAlso Val(ss(3)) = Val(ss(2)) * 3 + 47 Then
                s_ProgName = ss(0)
                s_SWC = ss(1)
                i_ProgNr = CShort(ss(2))
                CheckVollversion()
            Else
                s_ProgName = Value
            End If
        End Set
    End Property

    <System.ComponentModel.Description("Gibt die Beschreibung des Cadenzo-Programmes an oder legt diesen fest.")> _
    Public Shared Property ProgDescription() As String
        Get
            Return s_ProgDesc
        End Get
        Set(ByVal Value As String)
            s_ProgDesc = Value
        End Set
    End Property

    Public Shared Property SWC() As String
        Get
            Return s_SWC
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Shared Property SoftID() As Short
        Get
            Return i_ProgNr
        End Get
        Set(ByVal Value As Short)
        End Set
    End Property


    Public Shared Sub ShowRegInfo()
        Dim frmReg As New DlgRegistrierung
        If frmReg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            CheckVollversion()
        End If
    End Sub


    ''' <summary>The part of sPfad after the last sTrenner; the whole string where there is none.</summary>
    Public Shared Function GetFile(ByVal sPfad As String, ByVal sTrenner As String) As String
        Return Mid(sPfad, InStrRev(sPfad, sTrenner) + 1)
    End Function

    Public Shared Function CreateRC() As String
        Dim s As New StringBuilder
        Dim Zeichen As String = "alskdjfhgqpwoeiruztmynxbcv0192837465"
        Randomize()
        s.Append(Mid(Zeichen, Int(26 * Rnd() + 1), 1))
        For i As Short = 1 To 6
            s.Append(Mid(Zeichen, Int(36 * Rnd() + 1), 1))
        Next
        Return s.ToString
    End Function

    Public Shared ReadOnly Property IsVollversion() As Boolean
        Get
            Return b_IsVollversion
        End Get
    End Property

    '------------------------------------------------------------------------
    'Checks the hardware code and the check string stored in the registry
    'for compatibility. If they match, the program runs as full version.

    Public Shared Sub CheckVollversion()
        Dim sX As String
        Dim sHardwareCode As String
        Dim sSoftwareCode As String
        sHardwareCode = GetHardwareCode()
        sSoftwareCode = GetSetting("Lorlenor", s_SWC, "swc", s_SWC)

        sX = GetSetting("Lorlenor", s_SWC, "csm")

        If (sX = "") Then
            b_IsVollversion = False
        Else
            If (sX <> GetDemoCheck(sHardwareCode, sSoftwareCode)) Then
                b_IsVollversion = False
                MsgBox("Der Freischaltschlüssel ist auf diesem Computer ungültig.", MsgBoxStyle.Information)
            Else
                b_IsVollversion = True
            End If
        End If
    End Sub

    '------------------------------------------------------------------------
    'Returns the hardware code that belongs to a specific drive. If no drive
    'is specified the primary drive will be used (usually C:).
    'The hardware code is generated from the serial number of the drive and
    'is a 4-character string. If an error occurs, the function returns "ERRO".

    Public Shared Function GetHardwareCode(Optional ByVal Drive As String = "C:\") As String
        Dim lReturn As Integer
        Dim lSerialNumber As Integer
        Dim HardwareCode As String
        Dim sVolName, sFileSystemType As String
        Dim sResult As String = ""
        Dim MaxFileNameLen As Integer
        Dim i As Short

        sVolName = Space(255)
        sFileSystemType = Space(255)
        HardwareCode = "DLSTZX10A9YFI6EGP5UOJ4BWVH728MNQRCK3"
        sVolName = Space(255&)
        'First: be sure the drive format is correct
        If Len(Drive) < 2 Then Drive = Drive & ":"
        If Len(Drive) < 3 Then Drive = Drive & "\"
        'Next: call GetVolumeInformation
        GetVolumeInformation(Left(Drive, 3), sVolName, Len(sVolName), MaxFileNameLen, 0&, 0&, _
        sFileSystemType, Len(sFileSystemType))
        'Extract the serial number
        If (InStr(sVolName, Chr(0)) > 0) Then
            sVolName = Left(sVolName, InStr(sVolName, Chr(0)) - 1)
        End If
        lSerialNumber = Val(Left(Str(Math.Abs(MaxFileNameLen)), 6))
        If lSerialNumber = 0 Then GetHardwareCode = "ERRO" : Exit Function
        lReturn = CInt(Rnd(-lSerialNumber))
        For i = 1 To 4
            sResult = sResult & Mid(HardwareCode, Int(36 * Rnd(1) + 1), 1)
        Next
        Return sResult
    End Function

    '------------------------------------------------------------------------
    'Converts a code string into a number, used as the check sum for the
    'check string.

    Private Shared Function StringToZahl(ByVal RegTxt As String) As Long
        Dim wert As Integer
        Dim multi As Integer
        Dim ret As Integer
        Dim Zeichen As String
        Dim i As Short

        multi = 1
        Zeichen = "DLSTZX10A9YFI6EGP5UOJ4BWVH728MNQRCK3"
        For i = 1 To Len(RegTxt)
            wert = InStr(1, Zeichen, Mid(RegTxt, i, 1)) - 1
            If wert < 0 Then wert = 0
            wert = wert * multi
            ret = ret + wert
            multi = multi * 36
        Next
        StringToZahl = ret
    End Function
    '------------------------------------------------------------------------
    'Calculates the check string from the given software and hardware codes.
    'The check sum, evaluated from the codes, is used to seed the random
    'generator. Thus, the check string always has the same value for the
    'same codes on the same computer.

    Public Shared Function GetDemoCheck(ByVal sHardwareCode As String, ByVal sSoftwareCode As String) As String
        Dim ret As New StringBuilder
        Dim Zeichen As String
        Dim i As Short

        Zeichen = "DLSTZX10A9YFI6EGP5UOJ4BWVH728MNQRCK3"
        i = CShort(Rnd(-(StringToZahl(sHardwareCode) + StringToZahl(sSoftwareCode) - 41)))
        For i = 1 To 4
            ret.Append(Mid(Zeichen, CInt(Int(36 * Rnd(1)) + 1), 1))
        Next
        Call Randomize()
        Return ret.ToString
    End Function

    '------------------------------------------------------------------------
    'A way to register a cadenzo module on your computer silently. Stores the
    'check string for the module in the registry.

    Public Shared Sub RegisterModul(ByVal sHWC As String, ByVal sSWC As String)
        Dim sCSM As String
        sCSM = GetDemoCheck(sHWC, sSWC)
        Call SaveSetting("Lorlenor", sSWC, "csm", sCSM)
    End Sub

    Public Shared Sub RegisterAlleCadenzoModule()
        Dim hwc As String
        hwc = GetHardwareCode("C:\")
        RegisterModul(hwc, "NOTR")
        RegisterModul(hwc, "KLTR")
        RegisterModul(hwc, "GEHB")
        RegisterModul(hwc, "RHTM")
        RegisterModul(hwc, "PROS")
        RegisterModul(hwc, "IMPR")
        RegisterModul(hwc, "PHRS")
        MsgBox("Alle Cadenzo-Module wurden freigeschaltet...", MsgBoxStyle.Information, "Cadenzo-Freischaltung")
    End Sub

#End Region

#Region "\\\\\\\\\\\\\\\\ Nachspiel-Typen-Property \\\\\\\\\\\\\\\\\"
    Public Structure NachspielTyp
        Public note As Short
        Public delta As Integer
        Public velodif As Short
        Public Sub New(ByVal note As Short, ByVal delta As Integer, ByVal velodif As Short)
            Me.note = note
            Me.delta = delta
            Me.velodif = velodif
        End Sub
    End Structure
#End Region

End Class
