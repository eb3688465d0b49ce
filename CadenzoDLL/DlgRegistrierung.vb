' Drives a registration dialog that turns a demo into a full version, either online or with a key
' typed in by hand. Online activation runs through GetCSM. GetCSM queries the web service with the
' registration code and the hardware code in a query pass, then, after the user confirms, in an
' activation pass whose returned key goes to FreischaltungsVersuch. Manual activation takes the
' three codes from a second dialog and passes them straight to FreischaltungsVersuch. The
' registration code lives in user settings: it is loaded when the dialog opens and rewritten
' whenever a purchase starts.
Imports CadenzoDLL.RegService

Public Class DlgRegistrierung

    ''' <summary>
    ''' One service instance per dialog serves both the mail-reminder request and the SetCSM
    ''' queries.
    ''' </summary>
    Private WithEvents wsReg As New RegService.RegService1

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Starts in query mode (False), so the user is asked before anything is activated. The
        ' dialog closes with OK whatever GetCSM ends in, including cancellation or an error.
        GetCSM(txtRC.Text, CG.GetHardwareCode("C:\"), CG.SWC, False)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub llbRCvergessen_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbRCvergessen.LinkClicked
        Dim sMailAdress As String = InputBox("Kein Problem, geben Sie einfach Ihre Email-Adresse an, um sich alle damit verbundenen Registrierungscodes zuschicken zu lassen.", "Registrierungscode vergessen")
        If sMailAdress <> "" Then
            If My.Computer.Network.IsAvailable = False Then
                MsgBox("Eine Internetverbindung wird benötigt")
                Exit Sub
            End If
            ' A result of -2 is shown as a malformed address and -1 as an unknown address. Any
            ' other value is treated as success.
            Select Case wsReg.SendRCsToEmail(sMailAdress)
                Case -2
                    MsgBox("Die Adresse scheint nicht korrekt zu sein")
                Case -1
                    MsgBox("Die Adresse ist dem System nicht bekannt")
                Case Else
                    MsgBox("Eine Email ist unterwegs...")
            End Select
        End If
    End Sub

    Private Sub DlgRegistrierung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblProgName.Text = CG.ProgName
        txtInfo.Text = CG.ProgDescription
        If CG.IsVollversion = True Then
            lblInfo.Text = "Sie haben die Vollversion."
        Else
            lblInfo.Text = "Sie haben die Demoversion."
        End If
        ' Restores the code saved by GetRC, or leaves the box empty if none was stored.
        txtRC.Text = GetSetting("Lorlenor", "settings", "rc", "")
    End Sub

    ''' <summary>
    ''' Fetches a fresh registration code and persists it, so the next Load shows the code tied to
    ''' the pending purchase.
    ''' </summary>
    Private Function GetRC() As String
        Dim sTmp As String = CG.CreateRC
        txtRC.Text = sTmp
        SaveSetting("Lorlenor", "settings", "rc", sTmp)
        Return sTmp
    End Function

    Private Sub VollversionErwerben()
        If CG.IsVollversion = True Then
            If MsgBox("Sie haben bereits die Vollversion. Wollen Sie trotzdem fortfahren?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Vollversion schon vorhanden") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Eine Internetverbindung wird benötigt")
            Exit Sub
        End If

        Try
            lblSoftInfo.Text = "Weiterleitung zur Bestellseite für die Vollversion, bitte warten..."
            ' Lets the status label repaint before the blocking work that follows.
            Application.DoEvents()
            Dim sRC As String = GetRC()
            Dim sURL As String = "http://shop.example/payment/payment.aspx?ID=" & CG.SoftID & "&Code=" & CG.SWC
            ' The code is appended only when non-empty, so the order page still opens without it.
            If sRC <> "" Then sURL &= "&RC=" & sRC
            ' Hands the URL to the shell, which opens the default browser.
            Process.Start(sURL)
            lblSoftInfo.Text = "ok"
            Application.DoEvents()
        Catch ex As Exception
            lblSoftInfo.Text = "Abbruch"
            Application.DoEvents()
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' bFreischalten selects the pass. False only queries and asks the user. True requests
    ''' activation and applies the returned key.
    ''' </summary>
    Private Sub GetCSM(ByVal sRC As String, ByVal sHWC As String, ByVal sSWC As String, ByVal bFreischalten As Boolean)
        ' Hole Freischaltschlüssel
        If CG.IsVollversion = True Then
            If MsgBox("Sie haben bereits die Vollversion. Wollen Sie trotzdem fortfahren?", _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Vollversion schon vorhanden") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        If My.Computer.Network.IsAvailable = False Then
            MsgBox("Eine Internetverbindung wird benötigt")
            Exit Sub
        End If

        If sRC = "" Then
            If MsgBox("Ein Registrierungscode wird für die Freischaltung zur Vollversion benötigt." & vbCrLf & vbCrLf & "Soll dieser jetzt erworben werden?", _
            MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Fehlender Registrierungscode") = MsgBoxResult.No Then
                Exit Sub
            End If
            VollversionErwerben()
            Exit Sub
        End If

        ' Strips an optional "RC" prefix. For example, "RC1234567" has length 9, so Mid(…, 3, 7)
        ' gives "1234567".
        If sRC.StartsWith("RC") Then sRC = Mid(sRC, 3, Len(sRC) - 2)

        Try
            lblInfo.Text = "Verbinde mit Internet..."
            lblSoftInfo.Text = "Bitte warten..."
            Application.DoEvents()
            Dim asXML() As String
            ' asXML is passed unfilled, and indices 0, 6, 14 and 15 are read afterwards, so this
            ' relies on SetCSM filling the array. The Short result is either a status code or the
            ' number of activations left.
            Dim iTmp As Short = wsReg.SetCSM(asXML, sRC, sHWC, bFreischalten)
            Dim sName As String = asXML(15)
            lblInfo.Text = ""
            ' -2 to -5 become exceptions, so their messages reach the user through the shared
            ' Catch below.
            Select Case iTmp
                Case -2
                    Throw New System.Exception("Der Registrierungscode '" & sRC & "' ist ungültig." & vbCrLf & vbCrLf & "Er sollte in der Regel mit 'RC' beginnen und weitere sieben Zeichen (Zahlen oder Buchstaben) enthalten.")
                Case -3
                    Throw New System.Exception("Der Registrierungscode '" & sRC & "' ist unbekannt." & vbCrLf & vbCrLf & "Haben Sie eventuell die Software noch nicht erworben?")
                Case -4
                    Throw New System.Exception("Der Registrierungscode '" & sRC & "' für die Software '" & sName & "' ist bekannt aber noch nicht aktiviert." & vbCrLf & vbCrLf & _
                    "Dies bedeutet, dass die Zahlung noch nicht eingegangen ist.")
                Case -5
                    Throw New System.Exception("Der Registrierungscode '" & sRC & "' für die Software '" & sName & "' ist aufgebraucht." & vbCrLf & vbCrLf & _
                    "Er wurde bereits für die zulässige Anzahl von Freischaltungen benutzt.")
                ' Any value from -1 upward counts as success. A value of 0 or more is the
                ' remaining activation count, and -1 marks a computer that was already activated
                ' before.
                Case Is >= -1
                    ' The service's software code takes precedence. It is passed on to the second
                    ' pass and to the local key check.
                    If asXML(14) <> sSWC Then
                        sSWC = asXML(14)
                    End If
                    If bFreischalten = False Then
                        If MsgBox("Freischaltung für " & sName & vbCrLf & vbCrLf & _
                        "Sie können die Software noch auf " & iTmp & " verschiedenen Computern freischalten." & vbCrLf & vbCrLf & _
                        "Wollen Sie dies nun für diesen Rechner tun?", _
                        MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Freischaltung zur Vollversion") = _
                            MsgBoxResult.Yes Then
                            ' The second pass repeats the full-version and network checks, then
                            ' queries the service again with activation requested.
                            GetCSM(sRC, sHWC, sSWC, True)
                        End If
                    Else
                        If iTmp = -1 Then
                            MsgBox("Die Software wird nun (wieder) freigeschaltet." & vbCrLf & vbCrLf & _
                            "Dies ist am " & asXML(6) & " bereits schon einmal für diesen Computer geschehen. Deshalb wird Ihrem Registrierungscode keine " & _
                            "weitere Freischaltung abgezogen.")
                        End If
                        lblSoftInfo.Text = "ok"
                        Application.DoEvents()
                        ' asXML(0) is used as the unlock key and validated locally before anything
                        ' is saved.
                        FreischaltungsVersuch(sHWC, sSWC, asXML(0))
                    End If
            End Select
        Catch ex As Exception
            lblSoftInfo.Text = "Abbruch"
            Application.DoEvents()
            MsgBox(ex.Message, MsgBoxStyle.Information, "Software nicht freigeschaltet")
        End Try
    End Sub

    Private Sub llbVollversionErwerben_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbVollversionErwerben.LinkClicked
        VollversionErwerben()
    End Sub

    Private Sub llbFreischaltung_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbFreischaltung.LinkClicked
        Dim dlg As New DlgFreischaltung
        If dlg.ShowDialog = DialogResult.OK Then
            If CG.IsVollversion = True Then
                If MsgBox("Sie haben bereits die Vollversion. Wollen Sie trotzdem fortfahren?", _
                MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Vollversion schon vorhanden") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' No network is needed here; the codes from the second dialog are checked entirely in
            ' FreischaltungsVersuch.
            FreischaltungsVersuch(dlg.HWC, dlg.SWC, dlg.CSM)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes and the settings are written. Each failure shows
    ''' its message and returns False.
    ''' </summary>
    Public Function FreischaltungsVersuch(ByVal sHWC As String, ByVal sSWC As String, ByVal sCSM As String) As Boolean
        Try
            ' Each part must be exactly four characters. For example, "AB12", "CDEF" and "XY99"
            ' pass, while a five-character hardware code is rejected at once.
            If Len(sHWC) <> 4 Or Len(sSWC) <> 4 Or Len(sCSM) <> 4 Then
                Throw New Exception("Der Freischaltschlüssel muß aus 3x4 Zeichen (Grossbuchstaben oder Zahlen) bestehen.")
            End If
            ' The key must match the value computed from the hardware and software codes. This
            ' separates typos from a key that belongs to another computer, which is checked next.
            If sCSM <> CG.GetDemoCheck(sHWC, sSWC) Then
                Throw New Exception("Dies ist kein gültiger Freischaltschlüssel")
            End If
            ' The hardware code must equal the one computed for drive C: on this machine, so a key
            ' made for another computer is refused.
            If sHWC <> CG.GetHardwareCode("C:\") Then
                Throw New Exception("Der Freischaltschlüssel ist auf diesem Computer ungültig.")
            End If

            ' The settings section is named after the software code, so each software keeps its
            ' own stored code and key.
            SaveSetting("Lorlenor", sSWC, "swc", sSWC)
            SaveSetting("Lorlenor", sSWC, "csm", sCSM)
            ' One specific software code also triggers registration of all modules.
            If sSWC = "CADZ" Then
                CG.RegisterAlleCadenzoModule()
            End If

            ' The thank-you text depends on whether the activated code differs from this program's
            ' own code.
            If sSWC <> CG.SWC Then
                MsgBox("Vielen Dank für die Freischaltung zur Vollversion", MsgBoxStyle.Information, "Erfolgreiche Freischaltung")
            Else
                MsgBox("Vielen Dank für die Freischaltung von " & CG.ProgName, MsgBoxStyle.Information, "Erfolgreiche Freischaltung")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Fehler bei Freischaltung (" & CG.ProgName & ")")
            Return False
        End Try
        Return True
    End Function

End Class
