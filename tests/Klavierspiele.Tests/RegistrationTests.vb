''' <summary>
''' Exercises the registration flow while the program is in demo mode. ShowRegInfo opens the dialog
''' through CG.ShowRegInfo inside a Dialogs scope whose Answer callback handles each form shown. The
''' registration dialog goes to the test's action, and any other form goes to an optional answer or
''' is closed with OK. Tests press buttons or call private link handlers through CallPrivate, then
''' check the recorded messages, that CG.IsVollversion stays False, and which settings were written.
''' The last test counts live key releases in the main window until the demo reminder appears.
''' </summary>
Public Class RegistrationTests

    Shared Sub New()
        ' Mono's settings provider reads the configuration of the entry program, here the test
        ' runner, so the address in this test run's App.config is handed to the settings here.
        Dim section As Configuration.ClientSettingsSection = Configuration.ConfigurationManager.GetSection("applicationSettings/CadenzoDLL.My.MySettings")
        ' The value's XML inner text becomes the setting under the same key; if the section or the
        ' entry is missing, a NullReferenceException stops the class from initialising.
        CadenzoDLL.My.MySettings.Default("CadenzoDLL_RegService_RegService1") = section.Settings.Get("CadenzoDLL_RegService_RegService1").Value.ValueXml.InnerText
    End Sub

    ''' <summary>Opens the registration dialog as CG.ShowRegInfo does and lets act use it.</summary>
    Private Shared Function ShowRegInfo(ByVal act As Action(Of DlgRegistrierung), Optional ByVal answer As Action(Of Form) = Nothing) As Dialogs
        Dim d As New Dialogs
        ' Forms that are neither the registration dialog nor handled by answer are closed with OK,
        ' so the flow inside CG.ShowRegInfo can go on.
        d.Answer = Sub(f)
                       If TypeOf f Is DlgRegistrierung Then
                           act(CType(f, DlgRegistrierung))
                       ElseIf answer IsNot Nothing Then
                           answer(f)
                       Else
                           f.DialogResult = DialogResult.OK
                       End If
                   End Sub
        CG.ShowRegInfo()
        ' Dispose comes before Return, and the callers still read Has and Seen afterwards.
        d.Dispose()
        Return d
    End Function

    <Theory>
    <InlineData("RCAB12CD3", "ist unbekannt")>
    <InlineData("RC12", "ist ungültig")>
    Public Sub OnlineUnlockIsRefusedAndTheProgramStaysDemo(ByVal code As String, ByVal message As String)
        Dim d As Dialogs = ShowRegInfo(Sub(dlg)
                                           Assert.Equal("Sie haben die Demoversion.", dlg.lblInfo.Text)
                                           dlg.txtRC.Text = code
                                           dlg.OK_Button.PerformClick()
                                       End Sub)
        ' The message quotes the code without its first two characters, so "RCAB12CD3" appears as
        ' 'AB12CD3'; the joined Seen list serves as the failure text.
        Assert.True(d.Has("Software nicht freigeschaltet: Der Registrierungscode '" & code.Substring(2) & "' " & message), String.Join("|", d.Seen))
        Assert.False(CG.IsVollversion)
        ' After a refusal, no unlock key is stored under KLTR.
        Assert.Equal("", GetSetting("Lorlenor", "KLTR", "csm", ""))
    End Sub

    <Fact>
    Public Sub ForgottenCodeWithAnUnknownAddressIsReportedUnknown()
        Dim d As Dialogs = ShowRegInfo(Sub(dlg)
                                           ' The forgotten-code link handler is private, so it is
                                           ' called by name with the dialog itself as sender.
                                           CallPrivate(dlg, "llbRCvergessen_LinkClicked", dlg, Nothing)
                                           dlg.Close()
                                       End Sub,
                                       Sub(f) If f.Text = "Registrierungscode vergessen" Then Dialogs.Enter(f, "niemand@example.org") Else f.DialogResult = DialogResult.OK)
        Assert.True(d.Has("Die Adresse ist dem System nicht bekannt"), String.Join("|", d.Seen))
    End Sub

    <Fact>
    Public Sub PurchaseSavesANewCode()
        ' Clearing any saved code first means the value compared below can only come from this
        ' purchase.
        SaveSetting("Lorlenor", "settings", "rc", "")
        Dim shown As String = ""
        ShowRegInfo(Sub(dlg)
                        CallPrivate(dlg, "llbVollversionErwerben_LinkClicked", dlg, Nothing)
                        shown = dlg.txtRC.Text
                        dlg.Close()
                    End Sub)
        ' The code is a lowercase letter followed by six lowercase letters or digits, seven
        ' characters in all.
        Assert.Matches("^[a-z][a-z0-9]{6}$", shown)
        Assert.Equal(shown, GetSetting("Lorlenor", "settings", "rc", ""))
    End Sub

    <Fact>
    Public Sub OfflineUnlockShowsTheHardwareCodeAndRefusesWrongKeys()
        Dim hwcShown As New List(Of String)
        ' The queue holds one key for each opening of the unlock dialog, and the two link calls
        ' below each take one.
        Dim keys As New Queue(Of String)({"AB", "ZZZZ"})
        Dim d As Dialogs = ShowRegInfo(Sub(dlg)
                                           CallPrivate(dlg, "llbFreischaltung_LinkClicked", dlg, Nothing)
                                           CallPrivate(dlg, "llbFreischaltung_LinkClicked", dlg, Nothing)
                                           dlg.Close()
                                       End Sub,
                                       Sub(f)
                                           Dim frei As DlgFreischaltung = TryCast(f, DlgFreischaltung)
                                           If frei Is Nothing Then f.DialogResult = DialogResult.OK : Exit Sub
                                           hwcShown.Add(frei.HWC)
                                           frei.SWC = "KLTR"
                                           frei.CSM = keys.Dequeue
                                           frei.OK_Button.PerformClick()
                                       End Sub)
        ' Both openings show the hardware code of drive C:\.
        Assert.Equal({CG.GetHardwareCode("C:\"), CG.GetHardwareCode("C:\")}, hwcShown)
        Assert.True(d.Has("aus 3x4 Zeichen"), String.Join("|", d.Seen))
        Assert.True(d.Has("Dies ist kein gültiger Freischaltschlüssel"), String.Join("|", d.Seen))
        Assert.False(CG.IsVollversion)
        Assert.Equal("", GetSetting("Lorlenor", "KLTR", "csm", ""))
    End Sub

    <Fact>
    Public Sub DemoReminderComesOnTheFifteenthLiveKeyRelease()
        Dim f As FrmMain = ShowMain()
        Try
            Using d As New Dialogs
                ' Fourteen releases stay below the reminder, and Pump(100) gives pending work time
                ' to run before Seen is checked to be empty.
                For i As Integer = 1 To 14
                    Tap(f, 60)
                Next
                Pump(100)
                Assert.Empty(d.Seen)
                Tap(f, 60)
                ' The fifteenth release shows the demo notice and then the registration dialog, in
                ' that order.
                Assert.Equal({"Demoversion: Bitte erwerben Sie bei Benutzung der Software die Vollversion!", "Registrierung: DlgRegistrierung"}, d.Seen)
            End Using
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
