' Runs three piano games chosen by tab: echoing single random tones, playing a generated melody
' back for a timing score, and playing a loaded piece against a falling countdown. i_AktSpiel
' holds the running game and steers start, stop and the Nachgespielt event, whose value is handed
' to the form's thread through Invoke. Ton_Nachgespielt then dispatches to Durchgespielt, Fehler
' or StopTonErreicht. Tones are built into CG.cMF by MelodieCreate and NeuerZufallsTon, and the
' games drive CaDLL1 through SetModus and NachspielKanal. The evaluations read CG.li_Gespielt
' after a run.
Imports CadenzoDLL

Public Class FrmMain

    ''' <summary>
    ''' Running game, equal to the tab index it was started from (1 to 3), or 0 when none runs;
    ''' TabControl1_Selecting refuses tab changes while it is above 0.
    ''' </summary>
    Private i_AktSpiel As Short = 0
    ''' <summary>
    ''' Count of correctly echoed tones; Fehler and SpielStop reset it to 0, and game 1 shows it as
    ''' its score.
    ''' </summary>
    Private i_TonCounter As Integer
    Private i_FehlerToleranz As Integer = 300
    ''' <summary>
    ''' Set once the form starts closing so that Spiel2_Los starts no further round; nothing resets
    ''' it.
    ''' </summary>
    Private b_Cancel As Boolean

    
    Private Sub FrmMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate

    End Sub

    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Set before the mode switch so a Spiel2_Los still on the call stack skips its repeat.
        b_Cancel = True
        Try
            ' Errors from the mode switch are swallowed so closing goes ahead.
            CaDLL1.SetModus(0, False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode

            Case Keys.F5
                ' F5 toggles like btnStartStop, but without clearing chkWdh2, so game 2 repeats
                ' stay on.
                If i_AktSpiel = 0 Then
                    SpielStart()
                Else
                    SpielStop()
                End If
        End Select
    End Sub
   
    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CG.ProgName = "Klavierspiele,KLTR,7,68"
        CG.ProgDescription = "Dies ist ein Bonus des Cadenzo-Klaviertrainers. Die Software läuft als Vollversion wenn der Klaviertrainer bzw. Cadenzo-Komplett freigeschaltet worden ist."

        ' Val reads these texts later in MelodieCreate and NeuerZufallsTon, so they must stay
        ' numeric.
        cboTonAnz.Text = "3"
        cboTonPlus.SelectedIndex = 2
        cboTonUmfang.Text = "5"

        cboRhythmus.SelectedIndex = 0
        cboSpeed.SelectedIndex = 2

        ' Same empty-path call that SpielStart and Fehler issue for game 1 before new tones are
        ' built.
        CaDLL1.SetNewMidiFileInstance("")
    End Sub
  
    Private Sub MidiShort(ByVal sender As Object, ByVal status As Byte, ByVal msb As Byte, ByVal lsb As Byte) Handles CaDLL1.MidiShortRecived

    End Sub

    Private Sub TestThread()
        Try

            lblRichtig.Text = CStr(Now)

        Catch ex As Exception
            
        End Try
    End Sub

    ''' <summary>
    ''' Hands the event value to Ton_Nachgespielt, because a MethodInvoker takes no arguments.
    ''' </summary>
    Private i_AktTonDiff As Integer

    Dim del_Nachgespielt As New MethodInvoker(AddressOf Ton_Nachgespielt)

    Private Sub Nachgespielt(ByVal differenz As Integer) Handles CaDLL1.Nachgespielt
        'vgl. auch cadenzodll.nachspielnachgespielt(int differenz)
        Try
            i_AktTonDiff = differenz
            ' Invoke runs Ton_Nachgespielt on the form's thread and returns only after it has
            ' finished; any exception from either lands in the message box.
            Me.Invoke(del_Nachgespielt)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub


    Private Sub Ton_Nachgespielt()
        
        ' Copied once so all checks below see the same value.
        Dim differenz As Integer = i_AktTonDiff

        Try
            ' Codes lie far outside any real deviation: 999997 ends a lead-in, 999998 a complete
            ' melody, ±999999 a wrong tone; any other value counts as one correct tone.
            If differenz = 999997 Then
                StopTonErreicht()
                Exit Sub
            End If
            
            If differenz = 999998 Then
                'melodie vollständig gespielt

                Durchgespielt()
                Exit Sub
            End If
            If Math.Abs(differenz) = 999999 Then
                'artikulationsfehler 
                'oder zu großer abstand zwischen 2 tönen

                Fehler()
                Exit Sub
            End If
            ' Example: three ordinary deviations in a row show "richtig: 3 Töne".
            i_TonCounter += 1
            lblInfo.Text = "richtig: " & i_TonCounter & " Töne"

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Durchgespielt()

        ' Game 2 does nothing here; its round is driven by Spiel2_Los.
        Select Case i_AktSpiel
            Case 1
                ' Neither i_TonCounter nor CG.cMF is reset in game 1, so the score keeps growing
                ' over rounds until a Fehler. Val compares the padded text as a number, e.g. "007"
                ' as 7.
                lblScore1.Text = i_TonCounter.ToString("000")
                If i_TonCounter > Val(lblHigh1.Text) Then
                    lblHigh1.Text = i_TonCounter.ToString("000")
                End If

                RichtigLabel()
                Spiel1_neuerTon()
            Case 2

            Case 3
                ' The countdown stops first so RichtigLabel's one-second wait costs no points and
                ' the value left in lblScore3 becomes the speed part of Spiel3_Auswertung.
                tmrCountDown.Enabled = False
                RichtigLabel()
                SpielStop()
                Spiel3_Auswertung()
        End Select
    End Sub

    Private Sub Fehler()

        ' Game 2 only gets the counter reset and the text; its run carries on.
        i_TonCounter = 0
        lblInfo.Text = "falsch"

        Select Case i_AktSpiel
            Case 1
                FalschLabel()
                CaDLL1.SetNewMidiFileInstance("")
                SpielStop()
            Case 2

            Case 3
                ' Game 3 ends without Spiel3_Auswertung, so lblHigh3 stays as it was.
                lblScore3.Text = "000"
                SpielStop()
                FalschLabel()
        End Select
    End Sub

    Private Sub Erfolg() Handles CaDLL1.Erfolg
        Select Case i_AktSpiel
            Case 1
            Case 2

            Case 3

        End Select
    End Sub

    ''' <summary>
    ''' Adds tonanz random tones to CG.cMF from 60 to 60 plus the range in cboTonUmfang, skipping
    ''' black keys unless chkSchwarzeTasten is set. Each tone gets a length of a random factor times
    ''' a base length from cboSpeed. With tonanz 0 the count is cboTonAnz plus Next(0, cboTonPlus),
    ''' whose upper bound is exclusive: 3 and 2 give 3 or 4 tones. With neu, CaDLL1 is in mode 2
    ''' while building and in mode 0 afterwards.
    ''' </summary>
    Private Sub MelodieCreate(Optional ByVal tonanz As Short = 0, _
   Optional ByVal neu As Boolean = False, _
  Optional ByVal ohnetonwiederholung As Boolean = False)

        If neu Then
            CaDLL1.SetModus(2, False)
        End If

        'zufällige tonfolge erzeugen
        Dim r As New Random
        Dim bg_schwarztasten As Boolean
        Dim i_tonumfang As Short
        Dim i_ersterton As Short
        Dim i_startton As Short
        Dim i_grundlaenge As Short
        Dim i_rhythmus As Short
        Dim i_notenart As Short
        Dim i_ton As Byte = 0
        If tonanz = 0 Then
            tonanz = Val(cboTonAnz.Text) + r.Next(0, Val(cboTonPlus.Text))
        End If
        bg_schwarztasten = chkSchwarzeTasten.Checked 'ton darf eine schwarze taste sein
        i_startton = 60
        ' Example: speed index 2 gives 256 + 2 × 128 = 512; index 0 gives 256.
        i_grundlaenge = 256 + 128 * cboSpeed.SelectedIndex

        i_tonumfang = Val(cboTonUmfang.Text)
        i_rhythmus = cboRhythmus.SelectedIndex

        i_ersterton = 0
        ' Counts the tones the range allows; with fewer than three, a later tone cannot differ from
        ' both the first tone and its predecessor.
        Dim i_erlaubt As Short = 0
        For t As Integer = i_startton To i_startton + i_tonumfang
            ' The Choose index is the pitch class plus one, and value 2 marks a black key: 61 Mod
            ' 12 = 1, index 2, value 2. With range 5 and only white keys, 60, 62, 64 and 65 count,
            ' so i_erlaubt is 4.
            If bg_schwarztasten Or Choose(t Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1) = 1 Then i_erlaubt += 1S
        Next t
        For i As Integer = 1 To tonanz
            ' i_ton keeps the last tone across iterations and is 0 before the first, which no tone
            ' in range equals.
            Dim i_tonvorher As Short = i_ton
            Dim bg_ok As Boolean

            Do 'bis ein passender zufallsklang gefunden worden ist
                ' Next excludes its upper bound, so the +1 makes 60 plus the range reachable;
                ' range 5 draws 60 to 65.
                i_ton = r.Next(i_startton, i_startton + i_tonumfang + 1) 'hellstes falsches c ausschließen
                bg_ok = True

                If bg_schwarztasten = False And Choose(i_ton Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1) = 2 Then 'darf keine schwarze taste sein und ist eine
                    bg_ok = False
                End If
                ' i_ersterton stays 0 unless ohnetonwiederholung is set, and then it holds the first
                ' tone. Tones start at 60, so this check never fires for the first tone. Later
                ' tones may neither equal the first tone, where the range allows three tones or
                ' more, nor repeat their predecessor.
                If ohnetonwiederholung And i_erlaubt > 2 And i_ton = i_ersterton Then 'darf nicht identisch wie schon mal gespielt
                    bg_ok = False
                End If

                If ohnetonwiederholung And i_ton = i_tonvorher Then
                    'darf nicht identisch zum vorhergehenden sein
                    bg_ok = False
                End If
            Loop Until bg_ok = True

            If ohnetonwiederholung And i = 1 Then i_ersterton = i_ton

            ' Next(1, 4) gives a factor of 1, 2 or 3. Rhythm index 0 forces 4; index 1 turns 1
            ' into 2 and 3 into 4, leaving only 2 and 4. Example: factor 3 at base 512 becomes 4 ×
            ' 512 = 2048.
            i_notenart = r.Next(1, 3 + 1)
            If i_rhythmus = 0 Then i_notenart = 4 'nur ganze zulassen

            If i_rhythmus = 1 And (i_notenart = 1 Or i_notenart = 3) Then
                'nur eigrad und halbe auswählen
                i_notenart += 1
            End If

            ' Each tone is a pair of AddNote calls, first with 100 and length 0, then with 0 and
            ' the length; NeuerZufallsTon uses the same pair.
            CG.cMF.AddNote(i_ton, 100, 0)            'keinton, kein klang
            CG.cMF.AddNote(i_ton, 0, i_notenart * i_grundlaenge) 'ton
        Next i
        If neu Then
            CaDLL1.SetModus(0, False)
        End If
    End Sub

    ''' <summary>
    ''' Adds one random tone for game 1 with the range and black-key rule of MelodieCreate, but a
    ''' fixed length of 1024 and no repetition check, so it may repeat the previous tone.
    ''' </summary>
    Private Sub NeuerZufallsTon()

        'zufällige tonfolge erzeugen
        Dim r As New Random
        Dim bg_schwarztasten As Boolean
        Dim i_tonumfang As Short
        Dim i_startton As Short
        Dim i_grundlaenge As Short

        Dim i_ton As Byte = 0

        bg_schwarztasten = chkSchwarzeTasten.Checked 'ton darf eine schwarze taste sein
        i_startton = 60
        i_grundlaenge = 1024

        i_tonumfang = Val(cboTonUmfang.Text)

        Do 'bis ein passender zufallsklang gefunden worden ist
            i_ton = r.Next(i_startton, i_startton + i_tonumfang + 1) 'hellstes falsches c ausschließen
        Loop While bg_schwarztasten = False And Choose(i_ton Mod 12 + 1, 1, 2, 1, 2, 1, 1, 2, 1, 2, 1, 2, 1) = 2  'kein schwarzer ton

        CG.cMF.AddNote(i_ton, 100, 0)
        CG.cMF.AddNote(i_ton, 0, i_grundlaenge)

    End Sub

    Private Sub btnMelodieCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMelodieCreate.Click
        ' Builds a fresh melody with repeats allowed, then switches to mode 1, as Spiel2_Los does
        ' after building.
        MelodieCreate(0, True)
        CaDLL1.SetModus(1, False)
    End Sub


    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim i_sp As Short = TabControl1.SelectedIndex

        ' Only tabs 1 to 3 hold a game, matching the cases in SpielStart.
        btnStartStop.Enabled = i_sp >= 1 And i_sp <= 3
    End Sub

    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        ' SpielStart takes the game number from the selected tab, so the tab must not change while
        ' a game runs.
        If i_AktSpiel > 0 Then
            e.Cancel = True
            MsgBox("Bitte erst das aktuelle Spiel beenden", MsgBoxStyle.Information)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns how many entries of CG.li_Gespielt have a note above 0 and an absolute delta below
    ''' 9999, and fills the spreads from the second such entry on. With fewer than two, min stays
    ''' 9999 and max 0, so deltadif and velodif come out as 0 − 9999 = −9999; deltaproz keeps the
    ''' caller's value.
    ''' </summary>
    Private Function GetStatistik(ByRef deltaproz As Integer, ByRef deltadif As Integer, _
                        ByRef velodif As Short) As Integer
        'ermittelt welche töne nachgespielt worden sind


        Dim i_minDelta As Integer = 9999
        Dim i_maxDelta As Integer = 0
        Dim i_minVeloDif As Short = 9999
        Dim i_maxVeloDif As Short = 0

        Dim i_anz As Integer = 0
        Try
            For Each nachtyp As CG.NachspielTyp In CG.li_Gespielt
                ' Entries with a delta of 9999 or more in size, such as the ±999999 codes, are not
                ' counted.
                If nachtyp.note > 0 And Math.Abs(nachtyp.delta) < 9999 Then
                    i_anz += 1
                    If i_anz > 1 Then
                        'erster ton ist nur einsatz und taugt nicht zum messen
                        If nachtyp.delta > i_maxDelta Then i_maxDelta = nachtyp.delta
                        If nachtyp.delta < i_minDelta Then i_minDelta = nachtyp.delta
                        If nachtyp.velodif > i_maxVeloDif Then i_maxVeloDif = nachtyp.velodif
                        If nachtyp.velodif < i_minVeloDif Then i_minVeloDif = nachtyp.velodif
                    End If
                End If
            Next nachtyp
            ' deltaproz is smallest over largest delta in per mille, and 1000 means perfectly
            ' even. For example, deltas 120 and 80 give 667 and a deltadif of 40. Without a largest
            ' delta above 0 it stays as it is.
            If i_maxDelta > 0 Then deltaproz = 1000 * (i_minDelta / i_maxDelta)
            deltadif = i_maxDelta - i_minDelta
            velodif = i_maxVeloDif - i_minVeloDif
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        Return i_anz
    End Function

    Private Sub btnVorgeben_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVorgeben.Click
        Vorgeben()
    End Sub

    ''' <summary>
    ''' Lets the player lead in game 2: StopTonErreicht, reached through code 999997, clears
    ''' CG.i_StopTon again and continues with a single-pass Spiel2_Los on the current melody.
    ''' </summary>
    Private Sub Vorgeben()
        i_AktSpiel = 2
        CG.i_StopTon = 1
        CaDLL1.SetModus(2, False)
    End Sub

    Private Sub StopTonErreicht()
        'vorgabe ist zuende gespielt worden
        CG.i_StopTon = 0
        ' Outside game 2 the stop tone is only cleared.
        If i_AktSpiel = 2 Then
            Spiel2_Los(False, False)
        End If
    End Sub

    ''' <summary>
    ''' Rates every entry of CG.li_Gespielt by its delta and puts the report in front of txtSpiel2,
    ''' so the newest stays on top.
    ''' </summary>
    Private Sub Spiel2_Auswertung()
        Try
            'zählt wie genau wir gespielt worden sind
            Dim i_sehrgenau As Short
            Dim i_genau As Short
            Dim i_falsch As Short
            Dim i_fruh As Short
            Dim i_spat As Short
            Dim i_score As Short

            For Each nachtyp As CG.NachspielTyp In CG.li_Gespielt
                ' The first matching Case wins, so exactly ±100 counts as very accurate and ±300
                ' as fairly accurate; deltas beyond ±1000 that are not ±999999 are not counted at
                ' all.
                Select Case nachtyp.delta
                    Case -100 To 100
                        i_sehrgenau += 1S

                    Case -300 To -100, 100 To 300
                        i_genau += 1S

                    Case -1000 To -300
                        i_fruh += 1S

                    Case 300 To 1000
                        i_spat += 1S

                    Case 999999, -999999
                        i_falsch += 1S
                End Select
            Next nachtyp

            ' Example: 4 very accurate, 2 fairly accurate, 1 early and 0 late give 40 + 10 + 1 =
            ' 51; wrong tones add nothing.
            i_score = i_sehrgenau * 10S + i_genau * 5S + i_fruh + i_spat
            Dim sb As New Text.StringBuilder
            sb.AppendLine(CStr(Now))
            sb.AppendLine("Sehr genau: " & i_sehrgenau & " x 10 Punkte")
            sb.AppendLine("Ziemlich genau: " & i_genau & " x 5 Punkte")
            sb.AppendLine("Zu früh: " & i_fruh & " x 1 Punkt")
            sb.AppendLine("Zu spät: " & i_spat & " x 1 Punkt")
            sb.AppendLine("Falsch: " & i_falsch)
            sb.AppendLine("Punkte: " & i_score)
            sb.AppendLine("-----")
            txtSpiel2.Text = sb.ToString & txtSpiel2.Text

            lblScore2.Text = i_score.ToString("000")
            If i_score > Val(lblHigh2.Text) Then
                lblHigh2.Text = i_score.ToString("000")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the countdown left in lblScore3, 5 points per counted note and two evenness bonuses.
    ''' Example: 412 left, 20 notes, deltaproz 800, velodif 40 give 412 + 100 + 50 + 0 = 562. Only
    ''' lblHigh3 and txtSpiel3 change; lblScore3 keeps the countdown value.
    ''' </summary>
    Private Sub Spiel3_Auswertung()

        Dim i_anzahl As Integer
        Dim deltaproz As Integer
        Dim deltadif As Integer
        Dim velodif As Short

        i_anzahl = GetStatistik(deltaproz, deltadif, velodif)

        ' Durchgespielt stopped the timer before this runs, so the value is final.
        Dim i_scoreold As Short = Val(lblScore3.Text) 'geschwindigkeitspunkte
        Dim i_scorenoten As Integer = i_anzahl * 5 'punkte für gespielte noten
        Dim i_zusatz_zeit As Short = 0
        ' The tempo bonus needs either an evenness above 750 per mille or a spread of less than
        ' 200 between the extreme deltas. Both bonuses are measured from the second counted note
        ' on, so they need two counted notes.
        If i_anzahl > 1 And (deltaproz > 750 Or deltadif < 200) Then i_zusatz_zeit = 50
        Dim i_zusatz_lautst As Short = 0
        If i_anzahl > 1 And velodif < 30 Then i_zusatz_lautst = 5

        Dim i_scorenew As Integer = i_scoreold + i_scorenoten + i_zusatz_zeit + i_zusatz_lautst
        If i_scorenew > Val(lblHigh3.Text) Then
            lblHigh3.Text = i_scorenew.ToString("000")
        End If

        Dim sb As New Text.StringBuilder
        sb.AppendLine(Now & " Geschwindigkeitspunkte: " & i_scoreold.ToString("000"))
        sb.AppendLine("Zusatzpunkte für gespielte Noten: " & i_anzahl & " x 5 = " & i_scorenoten)
        sb.AppendLine("Zusatzpunkte für gleichmäßiges Tempo: " & i_zusatz_zeit)
        sb.AppendLine("Zusatzpunkte für gleichmäßigen Anschlag: " & i_zusatz_lautst)

        sb.AppendLine("Ergibt eine Gesamtpunktzahl von: " & i_scorenew)
        sb.AppendLine("-----")
        txtSpiel3.Text = sb.ToString() & txtSpiel3.Text
    End Sub

    ''' <summary>
    ''' NachspielKanal stays -1 from before MusicPlay until after MusicStop and becomes 0 only once
    ''' the prompt to play back is shown.
    ''' </summary>
    Private Sub Spiel1_neuerTon() 'spiel 1
        NeuerZufallsTon()

        CaDLL1.NachspielKanal = -1 'Nix
        lblInfo.Text = "Spiele vor..."
        CG.cMF.MusicPlay(0, 0)
        CG.cMF.MusicStop()
        lblInfo.Text = "Bitte nachspielen!"
        CaDLL1.NachspielKanal = 0
    End Sub

    ''' <summary>
    ''' Runs one round of game 2 as a sequence of SetModus(1) calls, each done only while i_AktSpiel
    ''' is still 2. With zweimal, the melody gets two calls before NachspielKanal turns 0, then one
    ''' with it at 0 and one after it is back at -1. The round ends with SpielStop and
    ''' Spiel2_Auswertung. With chkWdh2 on and the form not closing, it repeats by recursion: after
    ''' a single-pass round through Vorgeben, otherwise through Spiel2_Los(neu).
    ''' </summary>
    Private Sub Spiel2_Los(ByVal neu As Boolean, Optional ByVal zweimal As Boolean = True)

        chkWdh2.Enabled = True 'immerwieder
        i_AktSpiel = 2
        btnStartStop.Text = "Stop"
        ' A new melody here excludes repeated tones.
        If neu Then MelodieCreate(0, True, True)

        If i_AktSpiel = 2 Then CaDLL1.SetModus(1, False)

        If i_AktSpiel = 2 And zweimal = True Then CaDLL1.SetModus(1, False) 'nochmal

        CG.cMF.GetTicks2(True)
        CaDLL1.NachspielKanal = 0

        If i_AktSpiel = 2 Then CaDLL1.SetModus(1, False)


        CaDLL1.NachspielKanal = -1 'Nix
        If i_AktSpiel = 2 Then CaDLL1.SetModus(1, False)

        ' SpielStop sets i_AktSpiel to 0 before the evaluation; a repeat sets it to 2 again.
        SpielStop()
        Spiel2_Auswertung()
        If b_Cancel = False Then
            If chkWdh2.Checked Then
                'wdh
                If zweimal = False Then
                    'dann versuchen genauer frei zu spielen

                    Vorgeben()

                Else
                    'dann motiv nochmal spielen

                    Spiel2_Los(neu)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs music loaded through DateiLaden; without it i_AktSpiel drops back to 0 so SpielStart
    ''' shows Start again. Otherwise the countdown starts at 600 and falls by 1 per tick until
    ''' Durchgespielt or Fehler ends the game.
    ''' </summary>
    Private Sub Spiel3_Los()

        If Not CG.cMF.HasMusic(0) Then
            i_AktSpiel = 0
            MsgBox("Bitte erst das nachzuspielende Musikstück laden", MsgBoxStyle.Information, "Keine Musik im Speicher")
            Exit Sub
        End If

        CaDLL1.SetModus(0, False)
        lblScore3.Text = "600"
        tmrCountDown.Enabled = True
        CaDLL1.NachspielKanal = 0

    End Sub

    Private Sub SpielStart()
        Randomize()
        Dim i_spiel As Short = TabControl1.SelectedIndex

        ' Set before dispatch so Spiel3_Los can reset it to 0 and the check below sees that.
        i_AktSpiel = i_spiel

        btnStartStop.Text = "Stop"
        Select Case i_spiel
            Case 1
                lblInfo.Text = "Aktuelles Spiel: 'Töne merken'"
                CaDLL1.SetNewMidiFileInstance("")
                Spiel1_neuerTon()
            Case 2
                lblInfo.Text = "Aktuelles Spiel: 'Rhythmusklavier'"

                Spiel2_Los(True)
            Case 3
                lblInfo.Text = "Aktuelles Spiel: 'Schnelle Finger'"

                Spiel3_Los()

        End Select
        ' No game runs on the settings tab or without music for game 3.
        If i_AktSpiel = 0 Then btnStartStop.Text = "Start"
    End Sub


    ''' <summary>
    ''' Leaves CG.cMF and the score labels untouched; it only sets the channel to -1, clears the
    ''' game state and counter and resets the texts.
    ''' </summary>
    Private Sub SpielStop()

        CaDLL1.NachspielKanal = -1 'Nix

        i_AktSpiel = 0
        i_TonCounter = 0

        btnStartStop.Text = "Start"
        lblInfo.Text = "Bitte ein Spiel wählen!"

        TestGespielt()

    End Sub

    Private Sub btnStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartStop.Click
        If i_AktSpiel = 0 Then
            'den nächsten ton erzeugen
            SpielStart()
        Else
            ' A stop by button also clears chkWdh2, so Spiel2_Los starts no further round after
            ' its evaluation.
            chkWdh2.Checked = False
            chkWdh2.Enabled = False
            SpielStop()
        End If

    End Sub

    ''' <summary>
    ''' Shows lblRichtig for one second through Warte; errors are ignored.
    ''' </summary>
    Private Sub RichtigLabel()
        Try
            lblRichtig.Visible = True
            lblInfo.Text = "Richtig"
            Warte(1000)
            lblRichtig.Visible = False
        Catch ex As Exception

        End Try
    End Sub
    Private Sub FalschLabel()
        Try
            lblFalsch.Visible = True
            Warte(1000)
            lblFalsch.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loops until the Stopwatch reaches ms, calling Application.DoEvents every 10000 passes so
    ''' painting and input still run. Events handled there can re-enter this form's code, for
    ''' example a click on btnStartStop during the wait.
    ''' </summary>
    Private Sub Warte(ByVal ms As Integer)
        Dim sw As New Stopwatch
        sw.Start()
        Dim i As Integer = 0
        Do
            i += 1
            If i >= 10000 Then
                i = 0
                Application.DoEvents()
            End If


        Loop Until sw.ElapsedMilliseconds >= ms

    End Sub

    Private Sub lblInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblInfo.Click

    End Sub

    Private Sub DateiLaden()
        Dim fd As New OpenFileDialog
        With fd
            .Filter = "Midi-Datei (*.Mid)|*.Mid"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                DateiLaden(.FileName)
                'label belichten
                lblFile.Text = CG.GetFile(.FileName, "\")
            End If
        End With
        ' Mode 1 is set whether or not a file was chosen.
        CaDLL1.SetModus(1, False)
    End Sub

    ''' <summary>
    ''' Sets mode 0 before the new file instance is created.
    ''' </summary>
    Public Sub DateiLaden(ByVal sPfad As String)
        CaDLL1.SetModus(0, False)
        CaDLL1.SetNewMidiFileInstance(sPfad)
    End Sub

    Private Sub DateiSpeichern()
        If Not CG.cMF.HasMusic(0) Then
            MsgBox("Es ist keine Musik im Speicher", MsgBoxStyle.Information, "Kein Speichern von Midi möglich")
            Return
        End If
        ' Quantising happens before the dialog, so the music in memory is changed even if saving
        ' is cancelled.
        CG.cMF.Quantisieren(0, 250)


        Dim sd As New SaveFileDialog
        With sd

            .Filter = "Midi-Datei (*.Mid)|*.Mid"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                If CG.cMF.HasCopyright Then
                    If MsgBox("Achtung: Die originale Midi-Datei hatte Copyrights." & vbNewLine & "Sie dürfen die neue Datei ohne diese Informationen nicht verteilen, wenn das Original nicht " _
                    & "Ihr eigenes ist." & vbNewLine & vbNewLine _
                    & "Trotzdem speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "Original-Datei mit Copyright-Informationen") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If


                CG.cMF.Save(.FileName)
            End If

        End With


    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        DateiSpeichern()

    End Sub

    Private Sub btnLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLaden.Click
        DateiLaden()
    End Sub

    Private Sub tmrCountDown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCountDown.Tick

        ' The timer turns itself off once no game 3 runs. The score stops at 000: from 001 it
        ' drops to 000 and then stays, while the timer keeps running.
        If i_AktSpiel = 3 Then
            'score herunter zählen
            Dim i_score As Integer = Val(lblScore3.Text) - 1

            If i_score >= 0 Then
                lblScore3.Text = i_score.ToString("000")
            End If
        Else
            tmrCountDown.Enabled = False
        End If
    End Sub

    Private Sub btnQuantisieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuantisieren.Click
        If Not CG.cMF.HasMusic(0) Then
            MsgBox("Es ist keine Musik im Speicher", MsgBoxStyle.Information, "Kein Speichern von Midi möglich")
            Return
        End If

        ' Same quantising with 250 as before saving, without writing a file.
        CG.cMF.Quantisieren(0, 250)

    End Sub

    Private Sub btnSpiel2Nochmal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpiel2Nochmal.Click
        ' Replays the current melody with two passes before the echo.
        Spiel2_Los(False)

    End Sub

    Private Sub btnSpiel2Neu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpiel2Neu.Click
        Spiel2_Los(True)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TestGespielt()

    End Sub

    Private Sub TestGespielt()
        Try
            For Each nachtyp As CG.NachspielTyp In CG.li_Gespielt

            Next nachtyp
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub chkWdh2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkWdh2.CheckedChanged
        ' While repeats are on, grbMusic2 is locked, because repeated rounds that build a new
        ' melody read its settings again.
        grbMusic2.Enabled = Not chkWdh2.Checked

    End Sub

    Private Sub llbOnlineHilfe_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbOnlineHilfe.LinkClicked
        Process.Start("http://www.pianohelp.example/_loc/Klavierspiele.html")

    End Sub

    Private Sub llbCadenzoErwerben_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbCadenzoErwerben.LinkClicked
        Process.Start("http://www.pianoshop.example/Freischaltung.html")
    End Sub

    Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
        Process.Start("http://www.pianoshop.example")
    End Sub

    Private Sub llbCadenzoFreischalten_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbCadenzoFreischalten.LinkClicked
        CG.ShowRegInfo()
    End Sub
End Class
