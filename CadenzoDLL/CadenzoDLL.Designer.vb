<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadenzoDLL
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CadenzoDLL))
        Me.pnlKlavier = New System.Windows.Forms.Panel
        Me.pnlTastenVorlagen = New System.Windows.Forms.Panel
        Me.picTasteWeiss4 = New System.Windows.Forms.PictureBox
        Me.picTasteWeiss3 = New System.Windows.Forms.PictureBox
        Me.picTasteWeiss2 = New System.Windows.Forms.PictureBox
        Me.picTasteWeiss1 = New System.Windows.Forms.PictureBox
        Me.picTasteSchwarz4 = New System.Windows.Forms.PictureBox
        Me.picTasteSchwarz3 = New System.Windows.Forms.PictureBox
        Me.picTasteSchwarz2 = New System.Windows.Forms.PictureBox
        Me.picTasteSchwarz1 = New System.Windows.Forms.PictureBox
        Me.tlstrpKlavier = New System.Windows.Forms.ToolStrip
        Me.tsbtnNotenAnzeigen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnStatus = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnMidiInAktiv = New System.Windows.Forms.ToolStripButton
        Me.tscboMidiInDevs = New System.Windows.Forms.ToolStripComboBox
        Me.tslblPedalLinks = New System.Windows.Forms.ToolStripLabel
        Me.tslblPedalMitte = New System.Windows.Forms.ToolStripLabel
        Me.tslblPedalRechts = New System.Windows.Forms.ToolStripLabel
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbtnMidiOutAktiv = New System.Windows.Forms.ToolStripButton
        Me.tscboMidiOutDevs = New System.Windows.Forms.ToolStripComboBox
        Me.tscboMidiOutInstruments = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsBtnHelp = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.tsBtnStop = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPlay = New System.Windows.Forms.ToolStripButton
        Me.tsBtnPause = New System.Windows.Forms.ToolStripButton
        Me.tsBtnRecord = New System.Windows.Forms.ToolStripButton
        Me.pnlKlavier.SuspendLayout()
        Me.pnlTastenVorlagen.SuspendLayout()
        CType(Me.picTasteWeiss4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteWeiss3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteWeiss2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteWeiss1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteSchwarz4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteSchwarz3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteSchwarz2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTasteSchwarz1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlstrpKlavier.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlKlavier
        '
        Me.pnlKlavier.BackColor = System.Drawing.Color.Silver
        Me.pnlKlavier.Controls.Add(Me.pnlTastenVorlagen)
        Me.pnlKlavier.Controls.Add(Me.tlstrpKlavier)
        Me.pnlKlavier.Location = New System.Drawing.Point(3, 3)
        Me.pnlKlavier.Name = "pnlKlavier"
        Me.pnlKlavier.Size = New System.Drawing.Size(816, 120)
        Me.pnlKlavier.TabIndex = 50
        '
        'pnlTastenVorlagen
        '
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteWeiss4)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteWeiss3)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteWeiss2)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteWeiss1)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteSchwarz4)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteSchwarz3)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteSchwarz2)
        Me.pnlTastenVorlagen.Controls.Add(Me.picTasteSchwarz1)
        Me.pnlTastenVorlagen.Location = New System.Drawing.Point(466, 41)
        Me.pnlTastenVorlagen.Name = "pnlTastenVorlagen"
        Me.pnlTastenVorlagen.Size = New System.Drawing.Size(336, 141)
        Me.pnlTastenVorlagen.TabIndex = 51
        Me.pnlTastenVorlagen.Visible = False
        '
        'picTasteWeiss4
        '
        Me.picTasteWeiss4.Image = CType(resources.GetObject("picTasteWeiss4.Image"), System.Drawing.Image)
        Me.picTasteWeiss4.Location = New System.Drawing.Point(269, 20)
        Me.picTasteWeiss4.Name = "picTasteWeiss4"
        Me.picTasteWeiss4.Size = New System.Drawing.Size(29, 101)
        Me.picTasteWeiss4.TabIndex = 48
        Me.picTasteWeiss4.TabStop = False
        '
        'picTasteWeiss3
        '
        Me.picTasteWeiss3.Image = CType(resources.GetObject("picTasteWeiss3.Image"), System.Drawing.Image)
        Me.picTasteWeiss3.Location = New System.Drawing.Point(228, 20)
        Me.picTasteWeiss3.Name = "picTasteWeiss3"
        Me.picTasteWeiss3.Size = New System.Drawing.Size(29, 101)
        Me.picTasteWeiss3.TabIndex = 47
        Me.picTasteWeiss3.TabStop = False
        '
        'picTasteWeiss2
        '
        Me.picTasteWeiss2.Image = CType(resources.GetObject("picTasteWeiss2.Image"), System.Drawing.Image)
        Me.picTasteWeiss2.Location = New System.Drawing.Point(193, 20)
        Me.picTasteWeiss2.Name = "picTasteWeiss2"
        Me.picTasteWeiss2.Size = New System.Drawing.Size(29, 101)
        Me.picTasteWeiss2.TabIndex = 46
        Me.picTasteWeiss2.TabStop = False
        '
        'picTasteWeiss1
        '
        Me.picTasteWeiss1.Image = CType(resources.GetObject("picTasteWeiss1.Image"), System.Drawing.Image)
        Me.picTasteWeiss1.Location = New System.Drawing.Point(153, 20)
        Me.picTasteWeiss1.Name = "picTasteWeiss1"
        Me.picTasteWeiss1.Size = New System.Drawing.Size(29, 101)
        Me.picTasteWeiss1.TabIndex = 45
        Me.picTasteWeiss1.TabStop = False
        '
        'picTasteSchwarz4
        '
        Me.picTasteSchwarz4.Image = CType(resources.GetObject("picTasteSchwarz4.Image"), System.Drawing.Image)
        Me.picTasteSchwarz4.Location = New System.Drawing.Point(54, 28)
        Me.picTasteSchwarz4.Name = "picTasteSchwarz4"
        Me.picTasteSchwarz4.Size = New System.Drawing.Size(15, 65)
        Me.picTasteSchwarz4.TabIndex = 44
        Me.picTasteSchwarz4.TabStop = False
        '
        'picTasteSchwarz3
        '
        Me.picTasteSchwarz3.Image = CType(resources.GetObject("picTasteSchwarz3.Image"), System.Drawing.Image)
        Me.picTasteSchwarz3.Location = New System.Drawing.Point(33, 28)
        Me.picTasteSchwarz3.Name = "picTasteSchwarz3"
        Me.picTasteSchwarz3.Size = New System.Drawing.Size(15, 65)
        Me.picTasteSchwarz3.TabIndex = 43
        Me.picTasteSchwarz3.TabStop = False
        '
        'picTasteSchwarz2
        '
        Me.picTasteSchwarz2.Image = CType(resources.GetObject("picTasteSchwarz2.Image"), System.Drawing.Image)
        Me.picTasteSchwarz2.Location = New System.Drawing.Point(12, 28)
        Me.picTasteSchwarz2.Name = "picTasteSchwarz2"
        Me.picTasteSchwarz2.Size = New System.Drawing.Size(15, 65)
        Me.picTasteSchwarz2.TabIndex = 42
        Me.picTasteSchwarz2.TabStop = False
        '
        'picTasteSchwarz1
        '
        Me.picTasteSchwarz1.Image = CType(resources.GetObject("picTasteSchwarz1.Image"), System.Drawing.Image)
        Me.picTasteSchwarz1.Location = New System.Drawing.Point(-10, 28)
        Me.picTasteSchwarz1.Name = "picTasteSchwarz1"
        Me.picTasteSchwarz1.Size = New System.Drawing.Size(15, 65)
        Me.picTasteSchwarz1.TabIndex = 41
        Me.picTasteSchwarz1.TabStop = False
        '
        'tlstrpKlavier
        '
        Me.tlstrpKlavier.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tlstrpKlavier.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbtnNotenAnzeigen, Me.ToolStripSeparator1, Me.tsbtnStatus, Me.ToolStripSeparator2, Me.tsbtnMidiInAktiv, Me.tscboMidiInDevs, Me.tslblPedalLinks, Me.tslblPedalMitte, Me.tslblPedalRechts, Me.ToolStripSeparator3, Me.tsbtnMidiOutAktiv, Me.tscboMidiOutDevs, Me.tscboMidiOutInstruments, Me.ToolStripSeparator4, Me.tsBtnHelp, Me.ToolStripButton1, Me.ToolStripButton2, Me.tsBtnStop, Me.tsBtnPlay, Me.tsBtnPause, Me.tsBtnRecord})
        Me.tlstrpKlavier.Location = New System.Drawing.Point(0, 0)
        Me.tlstrpKlavier.Name = "tlstrpKlavier"
        Me.tlstrpKlavier.Size = New System.Drawing.Size(816, 25)
        Me.tlstrpKlavier.TabIndex = 6
        Me.tlstrpKlavier.Text = "ToolStrip2"
        '
        'tsbtnNotenAnzeigen
        '
        Me.tsbtnNotenAnzeigen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnNotenAnzeigen.Image = CType(resources.GetObject("tsbtnNotenAnzeigen.Image"), System.Drawing.Image)
        Me.tsbtnNotenAnzeigen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnNotenAnzeigen.Name = "tsbtnNotenAnzeigen"
        Me.tsbtnNotenAnzeigen.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnNotenAnzeigen.ToolTipText = "Notennamen anzeigen"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnStatus
        '
        Me.tsbtnStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnStatus.Image = CType(resources.GetObject("tsbtnStatus.Image"), System.Drawing.Image)
        Me.tsbtnStatus.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnStatus.Name = "tsbtnStatus"
        Me.tsbtnStatus.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnStatus.ToolTipText = "Aufnahme start/stop (Rechtsklick)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Abspielen start/stop (Linksklick)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Aufnahme: Rot, Play: " & _
            "Grün, Pause: Gelb"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnMidiInAktiv
        '
        Me.tsbtnMidiInAktiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMidiInAktiv.Image = CType(resources.GetObject("tsbtnMidiInAktiv.Image"), System.Drawing.Image)
        Me.tsbtnMidiInAktiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMidiInAktiv.Name = "tsbtnMidiInAktiv"
        Me.tsbtnMidiInAktiv.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMidiInAktiv.ToolTipText = "Midi In - Device aktivieren/deaktivieren" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(z.B. bei Anschluß ein" & _
            "er Klaviere oder Keyboards)"
        '
        'tscboMidiInDevs
        '
        Me.tscboMidiInDevs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tscboMidiInDevs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboMidiInDevs.Name = "tscboMidiInDevs"
        Me.tscboMidiInDevs.Size = New System.Drawing.Size(200, 25)
        Me.tscboMidiInDevs.ToolTipText = "Midi In - Device auswählen"
        '
        'tslblPedalLinks
        '
        Me.tslblPedalLinks.Enabled = False
        Me.tslblPedalLinks.Name = "tslblPedalLinks"
        Me.tslblPedalLinks.Size = New System.Drawing.Size(12, 22)
        Me.tslblPedalLinks.Text = "L"
        Me.tslblPedalLinks.ToolTipText = "Linkes Pedal"
        '
        'tslblPedalMitte
        '
        Me.tslblPedalMitte.Enabled = False
        Me.tslblPedalMitte.Name = "tslblPedalMitte"
        Me.tslblPedalMitte.Size = New System.Drawing.Size(15, 22)
        Me.tslblPedalMitte.Text = "M"
        Me.tslblPedalMitte.ToolTipText = "Mittleres Pedal"
        '
        'tslblPedalRechts
        '
        Me.tslblPedalRechts.Enabled = False
        Me.tslblPedalRechts.Name = "tslblPedalRechts"
        Me.tslblPedalRechts.Size = New System.Drawing.Size(14, 22)
        Me.tslblPedalRechts.Text = "R"
        Me.tslblPedalRechts.ToolTipText = "Rechtes Pedal"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbtnMidiOutAktiv
        '
        Me.tsbtnMidiOutAktiv.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbtnMidiOutAktiv.Image = CType(resources.GetObject("tsbtnMidiOutAktiv.Image"), System.Drawing.Image)
        Me.tsbtnMidiOutAktiv.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbtnMidiOutAktiv.Name = "tsbtnMidiOutAktiv"
        Me.tsbtnMidiOutAktiv.Size = New System.Drawing.Size(23, 22)
        Me.tsbtnMidiOutAktiv.ToolTipText = "Midi Out - Device aktivieren/deaktivieren"
        '
        'tscboMidiOutDevs
        '
        Me.tscboMidiOutDevs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tscboMidiOutDevs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboMidiOutDevs.Name = "tscboMidiOutDevs"
        Me.tscboMidiOutDevs.Size = New System.Drawing.Size(200, 25)
        Me.tscboMidiOutDevs.ToolTipText = "Midi Out - Device auswählen"
        '
        'tscboMidiOutInstruments
        '
        Me.tscboMidiOutInstruments.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.tscboMidiOutInstruments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscboMidiOutInstruments.Items.AddRange(New Object() {"KLAVIER (externe Midi-Klangquelle)", "001 Konzertflügel", "002 Klavier", "003 Flügel Elektronisch", "004 Honkey-Tonk Piano", "005 Rhodes Piano", "006 Piano Chorus-Effekt", "007 Cembalo", "008 Clavinet", "", "CHROMATISCHE PERKUSSION", "009 Celesta", "010 Glockenspiel", "011 Music Box", "012 Vibraphon", "013 Marimba", "014 Xylophon", "015 Röhre" & _
                    "nglockenspiel", "016 Hackbrett", "", "ORGEL", "017 Hammondorgel", "018 Perkussionsorgel", "019 Rockorgel", "020 Kirchenorgel", "021 Zungenorgel", "022 Akkordeon", "023 Mundharmonika", "024 Tango-Akkordeon", "", "GITARRE", "025 Gitarre Nylon", "026 Gitarre Stahl", "027 Jazzgitarre Elektrisch", "028 Gitarre Unverzerrt", "029 E-Gitarre Gedämpft", "030 E-Gitarre übersteuert", "031 E-Gitarre Verze" & _
                    "rrt", "032 Gitarrenflageolett", "", "BASS", "033 Kontrabass Gezupft", "034 E-Bass Gezupft", "035 E-Bass mit Plektrum", "036 Bass Bundlos", "037 Schlagbass 1", "038 Schlagbass 2", "039 Synthesizer Bass 1", "040 Synthesizer Bass 2", "", "STREICHER", "041 Violine", "042 Bratsche", "043 Cello", "044 Kontrabass", "045 Streichertremolo", "046 Streicherpizzicatto", "047 Orchesterharfe", "048 Pauken", "", "ENSEMBLE"})
        Me.tscboMidiOutInstruments.Items.AddRange(New Object() {"049 Streicherensemble 1", "050 Streicherensemble 2", "051 Streicher 1 Synthesizer", "052 Streicher 2 Synthesizer", "053 Chor, Ahh Singend", "054 Chor, Ohh Singend", "055 Lene Falkner", "056 Orchesterschlag", "", "BLECHBLASINSTRUMENTE", "057 Trompete", "058 Posaune", "059 Tuba", "060 Trompete Gedämpft", "061 Französisches Horn", "062 Bläsersatz", "063 Syntho-Blech 1", "064 Syntho Blech 2", "", "HOLZBLASINSTRUMENTE", "065 Sopran-Saxophon", "066 Alt-Saxophon", "067 Tenor-Saxophon", "068 Bariton-Saxophon", "069 Oboe", "070 Englisches Horn", "071 Fagott", "072 Klarinette", "", "FLÖTEN", "073 Piccoloflöte", "074 Querflöte", "075 Blockflöte", "076 Panflöte", "077 Geblas" & _
                    "ene Flasche", "078 Shakuhachi", "079 Pfiff", "080 Okarina", "089-096 Synthesizer-Flächen", "097-104 Synthesizer-Effekte", "105-112 Ethnisch", "113-120 Perkussiv", "121-128 Klangeffekte"})
        Me.tscboMidiOutInstruments.Name = "tscboMidiOutInstruments"
        Me.tscboMidiOutInstruments.Size = New System.Drawing.Size(180, 25)
        Me.tscboMidiOutInstruments.ToolTipText = "Instrument für Midi Out auswählen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Dieses erklingt bei Bet" & _
            "ätigung der Klaviatur oder eines ""Musiklinks"")"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnHelp
        '
        Me.tsBtnHelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnHelp.Image = CType(resources.GetObject("tsBtnHelp.Image"), System.Drawing.Image)
        Me.tsBtnHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnHelp.Name = "tsBtnHelp"
        Me.tsBtnHelp.Size = New System.Drawing.Size(23, 22)
        Me.tsBtnHelp.Text = "Online-Hilfe zur Midi-Klaviatur"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton2"
        Me.ToolStripButton1.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 4)
        Me.ToolStripButton2.Text = "ToolStripButton3"
        Me.ToolStripButton2.Visible = False
        '
        'tsBtnStop
        '
        Me.tsBtnStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnStop.Image = CType(resources.GetObject("tsBtnStop.Image"), System.Drawing.Image)
        Me.tsBtnStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnStop.Name = "tsBtnStop"
        Me.tsBtnStop.Size = New System.Drawing.Size(23, 20)
        Me.tsBtnStop.Text = "ToolStripButton2"
        Me.tsBtnStop.Visible = False
        '
        'tsBtnPlay
        '
        Me.tsBtnPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnPlay.Image = CType(resources.GetObject("tsBtnPlay.Image"), System.Drawing.Image)
        Me.tsBtnPlay.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnPlay.Name = "tsBtnPlay"
        Me.tsBtnPlay.Size = New System.Drawing.Size(23, 20)
        Me.tsBtnPlay.Text = "ToolStripButton3"
        Me.tsBtnPlay.Visible = False
        '
        'tsBtnPause
        '
        Me.tsBtnPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnPause.Image = CType(resources.GetObject("tsBtnPause.Image"), System.Drawing.Image)
        Me.tsBtnPause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnPause.Name = "tsBtnPause"
        Me.tsBtnPause.Size = New System.Drawing.Size(23, 20)
        Me.tsBtnPause.Text = "ToolStripButton4"
        Me.tsBtnPause.Visible = False
        '
        'tsBtnRecord
        '
        Me.tsBtnRecord.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsBtnRecord.Image = CType(resources.GetObject("tsBtnRecord.Image"), System.Drawing.Image)
        Me.tsBtnRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRecord.Name = "tsBtnRecord"
        Me.tsBtnRecord.Size = New System.Drawing.Size(23, 20)
        Me.tsBtnRecord.Text = "ToolStripButton4"
        Me.tsBtnRecord.Visible = False
        '
        'CadenzoDLL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlKlavier)
        Me.Name = "CadenzoDLL"
        Me.Size = New System.Drawing.Size(827, 129)
        Me.pnlKlavier.ResumeLayout(False)
        Me.pnlKlavier.PerformLayout()
        Me.pnlTastenVorlagen.ResumeLayout(False)
        CType(Me.picTasteWeiss4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteWeiss3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteWeiss2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteWeiss1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteSchwarz4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteSchwarz3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteSchwarz2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTasteSchwarz1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlstrpKlavier.ResumeLayout(False)
        Me.tlstrpKlavier.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlKlavier As System.Windows.Forms.Panel
    Friend WithEvents tlstrpKlavier As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbtnNotenAnzeigen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnStatus As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnMidiInAktiv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscboMidiInDevs As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tslblPedalLinks As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblPedalMitte As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tslblPedalRechts As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbtnMidiOutAktiv As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscboMidiOutDevs As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tscboMidiOutInstruments As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBtnStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnRecord As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlTastenVorlagen As System.Windows.Forms.Panel
    Friend WithEvents picTasteWeiss4 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteWeiss3 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteWeiss2 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteWeiss1 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteSchwarz4 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteSchwarz3 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteSchwarz2 As System.Windows.Forms.PictureBox
    Friend WithEvents picTasteSchwarz1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBtnHelp As System.Windows.Forms.ToolStripButton

End Class
