<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblInfo = New System.Windows.Forms.ToolStripStatusLabel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.llbCadenzoFreischalten = New System.Windows.Forms.LinkLabel
        Me.llbCadenzoErwerben = New System.Windows.Forms.LinkLabel
        Me.llbOnlineHilfe = New System.Windows.Forms.LinkLabel
        Me.picLogo = New System.Windows.Forms.PictureBox
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.grbMelodieGenerator = New System.Windows.Forms.GroupBox
        Me.cboSpeed = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboTonPlus = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnMelodieCreate = New System.Windows.Forms.Button
        Me.chkSchwarzeTasten = New System.Windows.Forms.CheckBox
        Me.cboRhythmus = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboTonUmfang = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboTonAnz = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblHigh1 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblScore1 = New System.Windows.Forms.Label
        Me.txtSpiel1 = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkWdh2 = New System.Windows.Forms.CheckBox
        Me.lblHigh2 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblScore2 = New System.Windows.Forms.Label
        Me.txtSpiel2 = New System.Windows.Forms.TextBox
        Me.grbMusic2 = New System.Windows.Forms.GroupBox
        Me.btnVorgeben = New System.Windows.Forms.Button
        Me.btnSpiel2Neu = New System.Windows.Forms.Button
        Me.btnSpiel2Nochmal = New System.Windows.Forms.Button
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.txtSpiel3 = New System.Windows.Forms.TextBox
        Me.btnQuantisieren = New System.Windows.Forms.Button
        Me.lblFile = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblHigh3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblScore3 = New System.Windows.Forms.Label
        Me.btnSpeichern = New System.Windows.Forms.Button
        Me.btnLaden = New System.Windows.Forms.Button
        Me.btnStartStop = New System.Windows.Forms.Button
        Me.lblRichtig = New System.Windows.Forms.Label
        Me.lblFalsch = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.tmrCountDown = New System.Windows.Forms.Timer(Me.components)
        Me.CaDLL1 = New CadenzoDLL.CadenzoDLL
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbMelodieGenerator.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grbMusic2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 514)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(828, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblInfo
        '
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(197, 17)
        Me.lblInfo.Text = "Cadenzo-Bonus ""Klavierspiele"" geladen."
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(821, 345)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.llbCadenzoFreischalten)
        Me.TabPage1.Controls.Add(Me.llbCadenzoErwerben)
        Me.TabPage1.Controls.Add(Me.llbOnlineHilfe)
        Me.TabPage1.Controls.Add(Me.picLogo)
        Me.TabPage1.Controls.Add(Me.txtInfo)
        Me.TabPage1.Controls.Add(Me.grbMelodieGenerator)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(813, 319)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Allgemein"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'llbCadenzoFreischalten
        '
        Me.llbCadenzoFreischalten.AutoSize = True
        Me.llbCadenzoFreischalten.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbCadenzoFreischalten.Location = New System.Drawing.Point(207, 99)
        Me.llbCadenzoFreischalten.Name = "llbCadenzoFreischalten"
        Me.llbCadenzoFreischalten.Size = New System.Drawing.Size(159, 20)
        Me.llbCadenzoFreischalten.TabIndex = 15
        Me.llbCadenzoFreischalten.TabStop = True
        Me.llbCadenzoFreischalten.Text = "Cadenzo freischalten"
        Me.ToolTip1.SetToolTip(Me.llbCadenzoFreischalten, "Die Software auf diesm Computer zur Vollversion freischalten")
        '
        'llbCadenzoErwerben
        '
        Me.llbCadenzoErwerben.AutoSize = True
        Me.llbCadenzoErwerben.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbCadenzoErwerben.Location = New System.Drawing.Point(207, 67)
        Me.llbCadenzoErwerben.Name = "llbCadenzoErwerben"
        Me.llbCadenzoErwerben.Size = New System.Drawing.Size(143, 20)
        Me.llbCadenzoErwerben.TabIndex = 14
        Me.llbCadenzoErwerben.TabStop = True
        Me.llbCadenzoErwerben.Text = "Cadenzo erwerben"
        Me.ToolTip1.SetToolTip(Me.llbCadenzoErwerben, "Zur Internetseite der Vollversionen von Cadenzo")
        '
        'llbOnlineHilfe
        '
        Me.llbOnlineHilfe.AutoSize = True
        Me.llbOnlineHilfe.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llbOnlineHilfe.Location = New System.Drawing.Point(207, 37)
        Me.llbOnlineHilfe.Name = "llbOnlineHilfe"
        Me.llbOnlineHilfe.Size = New System.Drawing.Size(91, 20)
        Me.llbOnlineHilfe.TabIndex = 13
        Me.llbOnlineHilfe.TabStop = True
        Me.llbOnlineHilfe.Text = "Online-Hilfe"
        Me.ToolTip1.SetToolTip(Me.llbOnlineHilfe, "Erläuterungen im Internet")
        '
        'picLogo
        '
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLogo.Image = CType(resources.GetObject("picLogo.Image"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(8, 6)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(182, 116)
        Me.picLogo.TabIndex = 12
        Me.picLogo.TabStop = False
        '
        'txtInfo
        '
        Me.txtInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(9, 137)
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ReadOnly = True
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(550, 172)
        Me.txtInfo.TabIndex = 11
        Me.txtInfo.Text = resources.GetString("txtInfo.Text")
        '
        'grbMelodieGenerator
        '
        Me.grbMelodieGenerator.Controls.Add(Me.cboSpeed)
        Me.grbMelodieGenerator.Controls.Add(Me.Label7)
        Me.grbMelodieGenerator.Controls.Add(Me.cboTonPlus)
        Me.grbMelodieGenerator.Controls.Add(Me.Label6)
        Me.grbMelodieGenerator.Controls.Add(Me.btnMelodieCreate)
        Me.grbMelodieGenerator.Controls.Add(Me.chkSchwarzeTasten)
        Me.grbMelodieGenerator.Controls.Add(Me.cboRhythmus)
        Me.grbMelodieGenerator.Controls.Add(Me.Label3)
        Me.grbMelodieGenerator.Controls.Add(Me.cboTonUmfang)
        Me.grbMelodieGenerator.Controls.Add(Me.Label2)
        Me.grbMelodieGenerator.Controls.Add(Me.cboTonAnz)
        Me.grbMelodieGenerator.Controls.Add(Me.Label1)
        Me.grbMelodieGenerator.Location = New System.Drawing.Point(576, 37)
        Me.grbMelodieGenerator.Name = "grbMelodieGenerator"
        Me.grbMelodieGenerator.Size = New System.Drawing.Size(207, 272)
        Me.grbMelodieGenerator.TabIndex = 1
        Me.grbMelodieGenerator.TabStop = False
        Me.grbMelodieGenerator.Text = "Melodie-Generator"
        '
        'cboSpeed
        '
        Me.cboSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSpeed.FormattingEnabled = True
        Me.cboSpeed.Items.AddRange(New Object() {"sehr schnell", "schnell", "normal", "langsam", "sehr langsam"})
        Me.cboSpeed.Location = New System.Drawing.Point(9, 110)
        Me.cboSpeed.Name = "cboSpeed"
        Me.cboSpeed.Size = New System.Drawing.Size(192, 21)
        Me.cboSpeed.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 156)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Anzahl Töne:"
        '
        'cboTonPlus
        '
        Me.cboTonPlus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTonPlus.FormattingEnabled = True
        Me.cboTonPlus.Items.AddRange(New Object() {"+0", "+1", "+2", "+3", "+4", "+5", "+6", "+7", "+8", "+9", "+10", "+11", "+12", "+13", "+14", "+15", "+16"})
        Me.cboTonPlus.Location = New System.Drawing.Point(119, 194)
        Me.cboTonPlus.Name = "cboTonPlus"
        Me.cboTonPlus.Size = New System.Drawing.Size(82, 21)
        Me.cboTonPlus.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.cboTonPlus, "Anzahl eventueller zusätzlicher Töne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(nur entscheidend für das Spiel 'Rhythmusklavier)")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(119, 178)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Zufall:"
        '
        'btnMelodieCreate
        '
        Me.btnMelodieCreate.Location = New System.Drawing.Point(6, 234)
        Me.btnMelodieCreate.Name = "btnMelodieCreate"
        Me.btnMelodieCreate.Size = New System.Drawing.Size(195, 23)
        Me.btnMelodieCreate.TabIndex = 7
        Me.btnMelodieCreate.Text = "Testmelodie erstellen"
        Me.ToolTip1.SetToolTip(Me.btnMelodieCreate, "Eine zufällige Tonfolge erzeugen")
        Me.btnMelodieCreate.UseVisualStyleBackColor = True
        '
        'chkSchwarzeTasten
        '
        Me.chkSchwarzeTasten.AutoSize = True
        Me.chkSchwarzeTasten.Location = New System.Drawing.Point(72, 36)
        Me.chkSchwarzeTasten.Name = "chkSchwarzeTasten"
        Me.chkSchwarzeTasten.Size = New System.Drawing.Size(135, 17)
        Me.chkSchwarzeTasten.TabIndex = 6
        Me.chkSchwarzeTasten.Text = "Auch schwarze Tasten"
        Me.ToolTip1.SetToolTip(Me.chkSchwarzeTasten, "Falls deaktiviert werden nur weiße Tasten gespielt")
        Me.chkSchwarzeTasten.UseVisualStyleBackColor = True
        '
        'cboRhythmus
        '
        Me.cboRhythmus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRhythmus.FormattingEnabled = True
        Me.cboRhythmus.Items.AddRange(New Object() {"Ganze", "Ganze, Halbe", "Ganze, Halbe, Viertel"})
        Me.cboRhythmus.Location = New System.Drawing.Point(9, 83)
        Me.cboRhythmus.Name = "cboRhythmus"
        Me.cboRhythmus.Size = New System.Drawing.Size(192, 21)
        Me.cboRhythmus.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Rhythmus:"
        '
        'cboTonUmfang
        '
        Me.cboTonUmfang.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTonUmfang.FormattingEnabled = True
        Me.cboTonUmfang.Items.AddRange(New Object() {"2", "4", "5", "7", "9", "11", "12"})
        Me.cboTonUmfang.Location = New System.Drawing.Point(6, 32)
        Me.cboTonUmfang.Name = "cboTonUmfang"
        Me.cboTonUmfang.Size = New System.Drawing.Size(61, 21)
        Me.cboTonUmfang.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cboTonUmfang, "Tonumfang in Halbtönen (immer über dem Startton c)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Entscheidend für Spiele 'Töne merken' und 'Rhythmusklavier'")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Tonumfang:"
        '
        'cboTonAnz
        '
        Me.cboTonAnz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTonAnz.FormattingEnabled = True
        Me.cboTonAnz.Items.AddRange(New Object() {"3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.cboTonAnz.Location = New System.Drawing.Point(6, 194)
        Me.cboTonAnz.Name = "cboTonAnz"
        Me.cboTonAnz.Size = New System.Drawing.Size(82, 21)
        Me.cboTonAnz.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.cboTonAnz, "Mindestanzahl der erzeugten Töne" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(nur entscheidend für das Spiel 'Rhythmusklavier')")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 178)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Min:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.lblHigh1)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.lblScore1)
        Me.TabPage2.Controls.Add(Me.txtSpiel1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(813, 319)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Töne merken"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(390, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(58, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Highscore:"
        '
        'lblHigh1
        '
        Me.lblHigh1.AutoSize = True
        Me.lblHigh1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHigh1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHigh1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHigh1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHigh1.Location = New System.Drawing.Point(393, 45)
        Me.lblHigh1.Name = "lblHigh1"
        Me.lblHigh1.Size = New System.Drawing.Size(61, 33)
        Me.lblHigh1.TabIndex = 16
        Me.lblHigh1.Text = "000"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(290, 30)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Score:"
        '
        'lblScore1
        '
        Me.lblScore1.AutoSize = True
        Me.lblScore1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblScore1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblScore1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScore1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblScore1.Location = New System.Drawing.Point(293, 45)
        Me.lblScore1.Name = "lblScore1"
        Me.lblScore1.Size = New System.Drawing.Size(61, 33)
        Me.lblScore1.TabIndex = 14
        Me.lblScore1.Text = "000"
        '
        'txtSpiel1
        '
        Me.txtSpiel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpiel1.Location = New System.Drawing.Point(35, 159)
        Me.txtSpiel1.Multiline = True
        Me.txtSpiel1.Name = "txtSpiel1"
        Me.txtSpiel1.ReadOnly = True
        Me.txtSpiel1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSpiel1.Size = New System.Drawing.Size(748, 121)
        Me.txtSpiel1.TabIndex = 10
        Me.txtSpiel1.Text = resources.GetString("txtSpiel1.Text")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.chkWdh2)
        Me.TabPage3.Controls.Add(Me.lblHigh2)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.lblScore2)
        Me.TabPage3.Controls.Add(Me.txtSpiel2)
        Me.TabPage3.Controls.Add(Me.grbMusic2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(813, 319)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Rhythmusklavier"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(115, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Highscore:"
        '
        'chkWdh2
        '
        Me.chkWdh2.AutoSize = True
        Me.chkWdh2.Enabled = False
        Me.chkWdh2.Location = New System.Drawing.Point(18, 248)
        Me.chkWdh2.Name = "chkWdh2"
        Me.chkWdh2.Size = New System.Drawing.Size(88, 17)
        Me.chkWdh2.TabIndex = 6
        Me.chkWdh2.Text = "Immer wieder"
        Me.ToolTip1.SetToolTip(Me.chkWdh2, "Immer wieder automatisch neu starten")
        Me.chkWdh2.UseVisualStyleBackColor = True
        '
        'lblHigh2
        '
        Me.lblHigh2.AutoSize = True
        Me.lblHigh2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHigh2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHigh2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHigh2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHigh2.Location = New System.Drawing.Point(118, 38)
        Me.lblHigh2.Name = "lblHigh2"
        Me.lblHigh2.Size = New System.Drawing.Size(61, 33)
        Me.lblHigh2.TabIndex = 12
        Me.lblHigh2.Text = "000"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(15, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 13)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Score:"
        '
        'lblScore2
        '
        Me.lblScore2.AutoSize = True
        Me.lblScore2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblScore2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblScore2.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScore2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblScore2.Location = New System.Drawing.Point(18, 38)
        Me.lblScore2.Name = "lblScore2"
        Me.lblScore2.Size = New System.Drawing.Size(61, 33)
        Me.lblScore2.TabIndex = 10
        Me.lblScore2.Text = "000"
        '
        'txtSpiel2
        '
        Me.txtSpiel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpiel2.Location = New System.Drawing.Point(195, 38)
        Me.txtSpiel2.Multiline = True
        Me.txtSpiel2.Name = "txtSpiel2"
        Me.txtSpiel2.ReadOnly = True
        Me.txtSpiel2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSpiel2.Size = New System.Drawing.Size(596, 252)
        Me.txtSpiel2.TabIndex = 9
        Me.txtSpiel2.Text = resources.GetString("txtSpiel2.Text")
        '
        'grbMusic2
        '
        Me.grbMusic2.Controls.Add(Me.btnVorgeben)
        Me.grbMusic2.Controls.Add(Me.btnSpiel2Neu)
        Me.grbMusic2.Controls.Add(Me.btnSpiel2Nochmal)
        Me.grbMusic2.Location = New System.Drawing.Point(18, 100)
        Me.grbMusic2.Name = "grbMusic2"
        Me.grbMusic2.Size = New System.Drawing.Size(161, 142)
        Me.grbMusic2.TabIndex = 0
        Me.grbMusic2.TabStop = False
        Me.grbMusic2.Text = "Musik"
        '
        'btnVorgeben
        '
        Me.btnVorgeben.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVorgeben.Location = New System.Drawing.Point(24, 105)
        Me.btnVorgeben.Name = "btnVorgeben"
        Me.btnVorgeben.Size = New System.Drawing.Size(112, 28)
        Me.btnVorgeben.TabIndex = 7
        Me.btnVorgeben.Text = "Vorgabe"
        Me.ToolTip1.SetToolTip(Me.btnVorgeben, resources.GetString("btnVorgeben.ToolTip"))
        Me.btnVorgeben.UseVisualStyleBackColor = True
        '
        'btnSpiel2Neu
        '
        Me.btnSpiel2Neu.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpiel2Neu.Location = New System.Drawing.Point(24, 53)
        Me.btnSpiel2Neu.Name = "btnSpiel2Neu"
        Me.btnSpiel2Neu.Size = New System.Drawing.Size(112, 28)
        Me.btnSpiel2Neu.TabIndex = 5
        Me.btnSpiel2Neu.Text = "Neu"
        Me.ToolTip1.SetToolTip(Me.btnSpiel2Neu, "Ein neues Motiv vorspielen lassen" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(hier identisch mit der Schaltfläche " & _
                "'Start')")
        Me.btnSpiel2Neu.UseVisualStyleBackColor = True
        '
        'btnSpiel2Nochmal
        '
        Me.btnSpiel2Nochmal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSpiel2Nochmal.Location = New System.Drawing.Point(24, 19)
        Me.btnSpiel2Nochmal.Name = "btnSpiel2Nochmal"
        Me.btnSpiel2Nochmal.Size = New System.Drawing.Size(112, 28)
        Me.btnSpiel2Nochmal.TabIndex = 4
        Me.btnSpiel2Nochmal.Text = "Nochmal"
        Me.ToolTip1.SetToolTip(Me.btnSpiel2Nochmal, "Das gespielte Motiv noch einmal verwenden")
        Me.btnSpiel2Nochmal.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtSpiel3)
        Me.TabPage4.Controls.Add(Me.btnQuantisieren)
        Me.TabPage4.Controls.Add(Me.lblFile)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.lblHigh3)
        Me.TabPage4.Controls.Add(Me.Label4)
        Me.TabPage4.Controls.Add(Me.lblScore3)
        Me.TabPage4.Controls.Add(Me.btnSpeichern)
        Me.TabPage4.Controls.Add(Me.btnLaden)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(813, 319)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Schnelle Finger"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtSpiel3
        '
        Me.txtSpiel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpiel3.Location = New System.Drawing.Point(24, 193)
        Me.txtSpiel3.Multiline = True
        Me.txtSpiel3.Name = "txtSpiel3"
        Me.txtSpiel3.ReadOnly = True
        Me.txtSpiel3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSpiel3.Size = New System.Drawing.Size(759, 112)
        Me.txtSpiel3.TabIndex = 8
        Me.txtSpiel3.Text = resources.GetString("txtSpiel3.Text")
        '
        'btnQuantisieren
        '
        Me.btnQuantisieren.Location = New System.Drawing.Point(24, 139)
        Me.btnQuantisieren.Name = "btnQuantisieren"
        Me.btnQuantisieren.Size = New System.Drawing.Size(124, 29)
        Me.btnQuantisieren.TabIndex = 7
        Me.btnQuantisieren.Text = "Quantisieren"
        Me.ToolTip1.SetToolTip(Me.btnQuantisieren, "Tonlänge und Anschlagstärke einer eingespielte Passage gleichmäßig machen")
        Me.btnQuantisieren.UseVisualStyleBackColor = True
        '
        'lblFile
        '
        Me.lblFile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFile.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblFile.Location = New System.Drawing.Point(203, 28)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(416, 41)
        Me.lblFile.TabIndex = 6
        Me.lblFile.Text = "(Bitte Datei laden)"
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(405, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Highscore:"
        '
        'lblHigh3
        '
        Me.lblHigh3.AutoSize = True
        Me.lblHigh3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblHigh3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHigh3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHigh3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblHigh3.Location = New System.Drawing.Point(408, 112)
        Me.lblHigh3.Name = "lblHigh3"
        Me.lblHigh3.Size = New System.Drawing.Size(61, 33)
        Me.lblHigh3.TabIndex = 4
        Me.lblHigh3.Text = "000"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(305, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Score:"
        '
        'lblScore3
        '
        Me.lblScore3.AutoSize = True
        Me.lblScore3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblScore3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblScore3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScore3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblScore3.Location = New System.Drawing.Point(308, 112)
        Me.lblScore3.Name = "lblScore3"
        Me.lblScore3.Size = New System.Drawing.Size(61, 33)
        Me.lblScore3.TabIndex = 2
        Me.lblScore3.Text = "000"
        '
        'btnSpeichern
        '
        Me.btnSpeichern.Location = New System.Drawing.Point(24, 89)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(124, 29)
        Me.btnSpeichern.TabIndex = 1
        Me.btnSpeichern.Text = "Speichern"
        Me.ToolTip1.SetToolTip(Me.btnSpeichern, "Eine zuvor eingespielte Passage als Midi-Datei speichern")
        Me.btnSpeichern.UseVisualStyleBackColor = True
        '
        'btnLaden
        '
        Me.btnLaden.Location = New System.Drawing.Point(24, 43)
        Me.btnLaden.Name = "btnLaden"
        Me.btnLaden.Size = New System.Drawing.Size(124, 29)
        Me.btnLaden.TabIndex = 0
        Me.btnLaden.Text = "Laden"
        Me.ToolTip1.SetToolTip(Me.btnLaden, "Eine Musikalische Passage als Midi-Datei laden")
        Me.btnLaden.UseVisualStyleBackColor = True
        '
        'btnStartStop
        '
        Me.btnStartStop.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnStartStop.Enabled = False
        Me.btnStartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStartStop.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnStartStop.Location = New System.Drawing.Point(12, 351)
        Me.btnStartStop.Name = "btnStartStop"
        Me.btnStartStop.Size = New System.Drawing.Size(123, 28)
        Me.btnStartStop.TabIndex = 3
        Me.btnStartStop.Text = "Start (F5)"
        Me.ToolTip1.SetToolTip(Me.btnStartStop, "Ein ausgewähltes Spiel starten bzw. beenden")
        Me.btnStartStop.UseVisualStyleBackColor = False
        '
        'lblRichtig
        '
        Me.lblRichtig.AutoSize = True
        Me.lblRichtig.BackColor = System.Drawing.Color.Teal
        Me.lblRichtig.Enabled = False
        Me.lblRichtig.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRichtig.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblRichtig.Location = New System.Drawing.Point(307, 353)
        Me.lblRichtig.Name = "lblRichtig"
        Me.lblRichtig.Size = New System.Drawing.Size(78, 25)
        Me.lblRichtig.TabIndex = 4
        Me.lblRichtig.Text = "Richtig"
        Me.lblRichtig.Visible = False
        '
        'lblFalsch
        '
        Me.lblFalsch.AutoSize = True
        Me.lblFalsch.BackColor = System.Drawing.Color.Maroon
        Me.lblFalsch.Enabled = False
        Me.lblFalsch.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFalsch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblFalsch.Location = New System.Drawing.Point(391, 353)
        Me.lblFalsch.Name = "lblFalsch"
        Me.lblFalsch.Size = New System.Drawing.Size(82, 25)
        Me.lblFalsch.TabIndex = 5
        Me.lblFalsch.Text = "Falsch!"
        Me.lblFalsch.Visible = False
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(673, 347)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(114, 28)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Test"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'tmrCountDown
        '
        '
        'CaDLL1
        '
        Me.CaDLL1.Location = New System.Drawing.Point(4, 381)
        Me.CaDLL1.NachspielKanal = CType(-1, Short)
        Me.CaDLL1.Name = "CaDLL1"
        Me.CaDLL1.Size = New System.Drawing.Size(827, 129)
        Me.CaDLL1.TabIndex = 2
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(828, 536)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblFalsch)
        Me.Controls.Add(Me.lblRichtig)
        Me.Controls.Add(Me.btnStartStop)
        Me.Controls.Add(Me.CaDLL1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.Text = "Klavierspiele 1.0"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbMelodieGenerator.ResumeLayout(False)
        Me.grbMelodieGenerator.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.grbMusic2.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents CaDLL1 As CadenzoDLL.CadenzoDLL
    Friend WithEvents btnStartStop As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblRichtig As System.Windows.Forms.Label
    Friend WithEvents lblFalsch As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnSpeichern As System.Windows.Forms.Button
    Friend WithEvents btnLaden As System.Windows.Forms.Button
    Friend WithEvents tmrCountDown As System.Windows.Forms.Timer
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblScore3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblHigh3 As System.Windows.Forms.Label
    Friend WithEvents lblFile As System.Windows.Forms.Label
    Friend WithEvents btnQuantisieren As System.Windows.Forms.Button
    Friend WithEvents grbMusic2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSpiel2Neu As System.Windows.Forms.Button
    Friend WithEvents btnSpiel2Nochmal As System.Windows.Forms.Button
    Friend WithEvents chkWdh2 As System.Windows.Forms.CheckBox
    Friend WithEvents txtSpiel3 As System.Windows.Forms.TextBox
    Friend WithEvents txtSpiel2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lblHigh2 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblScore2 As System.Windows.Forms.Label
    Friend WithEvents btnVorgeben As System.Windows.Forms.Button
    Friend WithEvents txtSpiel1 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblHigh1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblScore1 As System.Windows.Forms.Label
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents grbMelodieGenerator As System.Windows.Forms.GroupBox
    Friend WithEvents cboSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboTonPlus As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnMelodieCreate As System.Windows.Forms.Button
    Friend WithEvents chkSchwarzeTasten As System.Windows.Forms.CheckBox
    Friend WithEvents cboRhythmus As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTonUmfang As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboTonAnz As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents llbCadenzoFreischalten As System.Windows.Forms.LinkLabel
    Friend WithEvents llbCadenzoErwerben As System.Windows.Forms.LinkLabel
    Friend WithEvents llbOnlineHilfe As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
