<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirmaBearbeiten
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirmaBearbeiten))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnQuit2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnMandBuha = New System.Windows.Forms.Button()
        Me.btnQuit1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDokPfad = New System.Windows.Forms.Button()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.btnFirmaAendern = New Infragistics.Win.Misc.UltraButton()
        Me.TabControl = New System.Windows.Forms.TabControl()
        Me.tpLizenz = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cbPend = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbVST = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbBnA = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbTaxware = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cbSpez = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbFristen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbSiemi = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbSage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtMaxUsers = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.unePlaetzeJU = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.unePlaetzeNA = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.uneGRJU = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneGRNA = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lbTitelLizenz = New System.Windows.Forms.Label()
        Me.txtOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLand = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtStrasse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFirmaName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.tpGrundeinstellungen = New System.Windows.Forms.TabPage()
        Me.cbProjekteSperren = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbVisum2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbVisum1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbBudgetProjektdauer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbProjektNrAktiv = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbRapProAnzahl = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbRapRabatt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRapportZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.rbRapNrVorschlag = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.rbRapportZusatz = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpGJ = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpSperrenBis = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtOrdner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProBezMZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProBezEW = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtProBezEZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtWaehrung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.tpSchnittstellen = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rbDebiOderFibu = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtMandantBuchhaltung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TabControl.SuspendLayout()
        Me.tpLizenz.SuspendLayout()
        CType(Me.cbPend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbVST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbBnA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTaxware, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSpez, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFristen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSiemi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePlaetzeJU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePlaetzeNA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneGRJU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneGRNA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirmaName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpGrundeinstellungen.SuspendLayout()
        CType(Me.cbProjekteSperren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbVisum2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbVisum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbBudgetProjektdauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbProjektNrAktiv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbRapProAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbRapRabatt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapportZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbRapNrVorschlag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbRapportZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpGJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpSperrenBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProBezMZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProBezEW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProBezEZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWaehrung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSchnittstellen.SuspendLayout()
        CType(Me.rbDebiOderFibu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMandantBuchhaltung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnQuit2
        '
        Me.btnQuit2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnQuit2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit2.Location = New System.Drawing.Point(243, 5)
        Me.btnQuit2.Name = "btnQuit2"
        Me.btnQuit2.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit2.TabIndex = 1
        Me.btnQuit2.Text = "S&chliessen"
        Me.ToolTip1.SetToolTip(Me.btnQuit2, "Schliessen/Abbrechen")
        Me.btnQuit2.UseAppStyling = False
        Me.btnQuit2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern2
        '
        Me.btnSpeichern2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnSpeichern2.Enabled = False
        Me.btnSpeichern2.Location = New System.Drawing.Point(162, 5)
        Me.btnSpeichern2.Name = "btnSpeichern2"
        Me.btnSpeichern2.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern2.TabIndex = 0
        Me.btnSpeichern2.Text = "&Speichern"
        Me.ToolTip1.SetToolTip(Me.btnSpeichern2, "Änderungen speichern")
        Me.btnSpeichern2.UseAppStyling = False
        Me.btnSpeichern2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnMandBuha
        '
        Me.btnMandBuha.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMandBuha.ForeColor = System.Drawing.SystemColors.Control
        Me.btnMandBuha.Image = CType(resources.GetObject("btnMandBuha.Image"), System.Drawing.Image)
        Me.btnMandBuha.Location = New System.Drawing.Point(717, 33)
        Me.btnMandBuha.Name = "btnMandBuha"
        Me.btnMandBuha.Size = New System.Drawing.Size(25, 25)
        Me.btnMandBuha.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnMandBuha, "Sage Mandant wählen")
        '
        'btnQuit1
        '
        Me.btnQuit1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnQuit1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit1.Location = New System.Drawing.Point(243, 5)
        Me.btnQuit1.Name = "btnQuit1"
        Me.btnQuit1.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit1.TabIndex = 21
        Me.btnQuit1.Text = "S&chliessen"
        Me.ToolTip1.SetToolTip(Me.btnQuit1, "Schliessen/Abbrechen")
        Me.btnQuit1.UseAppStyling = False
        Me.btnQuit1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern1
        '
        Me.btnSpeichern1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnSpeichern1.Enabled = False
        Me.btnSpeichern1.Location = New System.Drawing.Point(162, 5)
        Me.btnSpeichern1.Name = "btnSpeichern1"
        Me.btnSpeichern1.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern1.TabIndex = 20
        Me.btnSpeichern1.Text = "&Speichern"
        Me.ToolTip1.SetToolTip(Me.btnSpeichern1, "Änderungen speichern")
        Me.btnSpeichern1.UseAppStyling = False
        Me.btnSpeichern1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDokPfad
        '
        Me.btnDokPfad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDokPfad.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDokPfad.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDokPfad.Image = CType(resources.GetObject("btnDokPfad.Image"), System.Drawing.Image)
        Me.btnDokPfad.Location = New System.Drawing.Point(714, 133)
        Me.btnDokPfad.Name = "btnDokPfad"
        Me.btnDokPfad.Size = New System.Drawing.Size(25, 25)
        Me.btnDokPfad.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnDokPfad, "Verzeichnis wählen")
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(243, 5)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 1
        Me.btnQuit.Text = "S&chliessen"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "Schliessen/Abbrechen")
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnSpeichern.Enabled = False
        Me.btnSpeichern.Location = New System.Drawing.Point(162, 5)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 0
        Me.btnSpeichern.Text = "&Speichern"
        Me.ToolTip1.SetToolTip(Me.btnSpeichern, "Änderungen speichern")
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnFirmaAendern
        '
        Me.btnFirmaAendern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Automatic
        Me.btnFirmaAendern.Location = New System.Drawing.Point(471, 5)
        Me.btnFirmaAendern.Name = "btnFirmaAendern"
        Me.btnFirmaAendern.Size = New System.Drawing.Size(75, 23)
        Me.btnFirmaAendern.TabIndex = 2
        Me.btnFirmaAendern.Text = "&Ändern"
        Me.ToolTip1.SetToolTip(Me.btnFirmaAendern, "Firmaname und Lizenzangaben ändern")
        Me.btnFirmaAendern.UseAppStyling = False
        Me.btnFirmaAendern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'TabControl
        '
        Me.TabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl.Controls.Add(Me.tpLizenz)
        Me.TabControl.Controls.Add(Me.tpGrundeinstellungen)
        Me.TabControl.Controls.Add(Me.tpSchnittstellen)
        Me.TabControl.Location = New System.Drawing.Point(0, 0)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(810, 505)
        Me.TabControl.TabIndex = 363
        '
        'tpLizenz
        '
        Me.tpLizenz.Controls.Add(Me.Label17)
        Me.tpLizenz.Controls.Add(Me.Label5)
        Me.tpLizenz.Controls.Add(Me.Label3)
        Me.tpLizenz.Controls.Add(Me.Label1)
        Me.tpLizenz.Controls.Add(Me.btnQuit)
        Me.tpLizenz.Controls.Add(Me.btnSpeichern)
        Me.tpLizenz.Controls.Add(Me.Label29)
        Me.tpLizenz.Controls.Add(Me.cbPend)
        Me.tpLizenz.Controls.Add(Me.cbVST)
        Me.tpLizenz.Controls.Add(Me.cbBnA)
        Me.tpLizenz.Controls.Add(Me.cbTaxware)
        Me.tpLizenz.Controls.Add(Me.Label27)
        Me.tpLizenz.Controls.Add(Me.Label26)
        Me.tpLizenz.Controls.Add(Me.cbSpez)
        Me.tpLizenz.Controls.Add(Me.cbFristen)
        Me.tpLizenz.Controls.Add(Me.cbSiemi)
        Me.tpLizenz.Controls.Add(Me.cbSage)
        Me.tpLizenz.Controls.Add(Me.txtMaxUsers)
        Me.tpLizenz.Controls.Add(Me.unePlaetzeJU)
        Me.tpLizenz.Controls.Add(Me.unePlaetzeNA)
        Me.tpLizenz.Controls.Add(Me.Label25)
        Me.tpLizenz.Controls.Add(Me.Label24)
        Me.tpLizenz.Controls.Add(Me.uneGRJU)
        Me.tpLizenz.Controls.Add(Me.uneGRNA)
        Me.tpLizenz.Controls.Add(Me.Label9)
        Me.tpLizenz.Controls.Add(Me.Label8)
        Me.tpLizenz.Controls.Add(Me.lbTitelLizenz)
        Me.tpLizenz.Controls.Add(Me.btnFirmaAendern)
        Me.tpLizenz.Controls.Add(Me.txtOrt)
        Me.tpLizenz.Controls.Add(Me.txtPLZ)
        Me.tpLizenz.Controls.Add(Me.txtLand)
        Me.tpLizenz.Controls.Add(Me.txtStrasse)
        Me.tpLizenz.Controls.Add(Me.txtFirmaName)
        Me.tpLizenz.Location = New System.Drawing.Point(4, 22)
        Me.tpLizenz.Name = "tpLizenz"
        Me.tpLizenz.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLizenz.Size = New System.Drawing.Size(802, 479)
        Me.tpLizenz.TabIndex = 0
        Me.tpLizenz.Text = "Lizenzangaben"
        Me.tpLizenz.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 247)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(314, 20)
        Me.Label17.TabIndex = 423
        Me.Label17.Text = "Lizenzangaben TAX SOFTware"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 82)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 422
        Me.Label5.Text = "Land - PLZ - Ort"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 421
        Me.Label3.Text = "Strasse"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 420
        Me.Label1.Text = "Firma Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(26, 179)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(88, 20)
        Me.Label29.TabIndex = 417
        Me.Label29.Text = "Optionen etc."
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbPend
        '
        Me.cbPend.Enabled = False
        Me.cbPend.Location = New System.Drawing.Point(272, 180)
        Me.cbPend.Name = "cbPend"
        Me.cbPend.Size = New System.Drawing.Size(187, 20)
        Me.cbPend.TabIndex = 103
        Me.cbPend.Text = "Pendenzenverwaltung"
        Me.cbPend.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbVST
        '
        Me.cbVST.Enabled = False
        Me.cbVST.Location = New System.Drawing.Point(638, 278)
        Me.cbVST.Name = "cbVST"
        Me.cbVST.Size = New System.Drawing.Size(85, 20)
        Me.cbVST.TabIndex = 108
        Me.cbVST.Text = "Form. VST"
        Me.cbVST.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbBnA
        '
        Me.cbBnA.Enabled = False
        Me.cbBnA.Location = New System.Drawing.Point(638, 300)
        Me.cbBnA.Name = "cbBnA"
        Me.cbBnA.Size = New System.Drawing.Size(85, 20)
        Me.cbBnA.TabIndex = 112
        Me.cbBnA.Text = "Form. BnA"
        Me.cbBnA.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbTaxware
        '
        Me.cbTaxware.Enabled = False
        Me.cbTaxware.Location = New System.Drawing.Point(450, 154)
        Me.cbTaxware.Name = "cbTaxware"
        Me.cbTaxware.Size = New System.Drawing.Size(91, 20)
        Me.cbTaxware.TabIndex = 102
        Me.cbTaxware.Text = "Taxware"
        Me.cbTaxware.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(26, 301)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(237, 20)
        Me.Label27.TabIndex = 416
        Me.Label27.Text = "Anzahl STE TAX SOFTware jur. Personen"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(26, 277)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(237, 20)
        Me.Label26.TabIndex = 415
        Me.Label26.Text = "Anzahl STE TAX SOFTware nat. Personen"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSpez
        '
        Me.cbSpez.Enabled = False
        Me.cbSpez.Location = New System.Drawing.Point(521, 301)
        Me.cbSpez.Name = "cbSpez"
        Me.cbSpez.Size = New System.Drawing.Size(111, 20)
        Me.cbSpez.TabIndex = 111
        Me.cbSpez.Text = "Spezialformulare"
        Me.cbSpez.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbFristen
        '
        Me.cbFristen.Enabled = False
        Me.cbFristen.Location = New System.Drawing.Point(521, 278)
        Me.cbFristen.Name = "cbFristen"
        Me.cbFristen.Size = New System.Drawing.Size(111, 20)
        Me.cbFristen.TabIndex = 107
        Me.cbFristen.Text = "Fristenkontrolle"
        Me.cbFristen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbSiemi
        '
        Me.cbSiemi.Checked = True
        Me.cbSiemi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSiemi.Enabled = False
        Me.cbSiemi.Location = New System.Drawing.Point(272, 154)
        Me.cbSiemi.Name = "cbSiemi"
        Me.cbSiemi.Size = New System.Drawing.Size(76, 20)
        Me.cbSiemi.TabIndex = 100
        Me.cbSiemi.Text = "SIEMI"
        Me.cbSiemi.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbSage
        '
        Me.cbSage.Checked = True
        Me.cbSage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSage.Enabled = False
        Me.cbSage.Location = New System.Drawing.Point(353, 154)
        Me.cbSage.Name = "cbSage"
        Me.cbSage.Size = New System.Drawing.Size(91, 20)
        Me.cbSage.TabIndex = 101
        Me.cbSage.Text = "Sage 50"
        Me.cbSage.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtMaxUsers
        '
        Me.txtMaxUsers.Enabled = False
        Me.txtMaxUsers.Location = New System.Drawing.Point(272, 205)
        Me.txtMaxUsers.MaxValue = 9999
        Me.txtMaxUsers.MinValue = 0
        Me.txtMaxUsers.Name = "txtMaxUsers"
        Me.txtMaxUsers.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtMaxUsers.Size = New System.Drawing.Size(53, 21)
        Me.txtMaxUsers.TabIndex = 104
        '
        'unePlaetzeJU
        '
        Me.unePlaetzeJU.Enabled = False
        Me.unePlaetzeJU.Location = New System.Drawing.Point(451, 299)
        Me.unePlaetzeJU.MaxValue = 9999
        Me.unePlaetzeJU.MinValue = 0
        Me.unePlaetzeJU.Name = "unePlaetzeJU"
        Me.unePlaetzeJU.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.unePlaetzeJU.Size = New System.Drawing.Size(53, 21)
        Me.unePlaetzeJU.TabIndex = 110
        '
        'unePlaetzeNA
        '
        Me.unePlaetzeNA.Enabled = False
        Me.unePlaetzeNA.Location = New System.Drawing.Point(451, 277)
        Me.unePlaetzeNA.MaxValue = 9999
        Me.unePlaetzeNA.MinValue = 0
        Me.unePlaetzeNA.Name = "unePlaetzeNA"
        Me.unePlaetzeNA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.unePlaetzeNA.Size = New System.Drawing.Size(53, 21)
        Me.unePlaetzeNA.TabIndex = 106
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(350, 299)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(95, 20)
        Me.Label25.TabIndex = 414
        Me.Label25.Text = "Anz. Arbeitsplätze"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(350, 277)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(95, 20)
        Me.Label24.TabIndex = 413
        Me.Label24.Text = "Anz. Arbeitsplätze"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneGRJU
        '
        Me.uneGRJU.Enabled = False
        Me.uneGRJU.Location = New System.Drawing.Point(272, 299)
        Me.uneGRJU.MaxValue = 9999
        Me.uneGRJU.MinValue = 0
        Me.uneGRJU.Name = "uneGRJU"
        Me.uneGRJU.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneGRJU.Size = New System.Drawing.Size(53, 21)
        Me.uneGRJU.TabIndex = 109
        '
        'uneGRNA
        '
        Me.uneGRNA.Enabled = False
        Me.uneGRNA.Location = New System.Drawing.Point(272, 277)
        Me.uneGRNA.MaxValue = 9999
        Me.uneGRNA.MinValue = 0
        Me.uneGRNA.Name = "uneGRNA"
        Me.uneGRNA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneGRNA.Size = New System.Drawing.Size(53, 21)
        Me.uneGRNA.TabIndex = 105
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(26, 153)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 20)
        Me.Label9.TabIndex = 412
        Me.Label9.Text = "Schnittstellen"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(26, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(237, 20)
        Me.Label8.TabIndex = 411
        Me.Label8.Text = "Anzahl Mitarbeiter (SIEMI)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbTitelLizenz
        '
        Me.lbTitelLizenz.Location = New System.Drawing.Point(8, 124)
        Me.lbTitelLizenz.Name = "lbTitelLizenz"
        Me.lbTitelLizenz.Size = New System.Drawing.Size(314, 20)
        Me.lbTitelLizenz.TabIndex = 410
        Me.lbTitelLizenz.Text = "Lizenzangaben SIEMI"
        Me.lbTitelLizenz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(272, 82)
        Me.txtOrt.MaxLength = 40
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(274, 21)
        Me.txtOrt.TabIndex = 7
        '
        'txtPLZ
        '
        Me.txtPLZ.Location = New System.Drawing.Point(210, 82)
        Me.txtPLZ.MaxLength = 10
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(56, 21)
        Me.txtPLZ.TabIndex = 6
        '
        'txtLand
        '
        Me.txtLand.Location = New System.Drawing.Point(162, 82)
        Me.txtLand.MaxLength = 5
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(42, 21)
        Me.txtLand.TabIndex = 5
        '
        'txtStrasse
        '
        Me.txtStrasse.Location = New System.Drawing.Point(162, 58)
        Me.txtStrasse.MaxLength = 30
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(384, 21)
        Me.txtStrasse.TabIndex = 4
        '
        'txtFirmaName
        '
        Me.txtFirmaName.Enabled = False
        Me.txtFirmaName.Location = New System.Drawing.Point(162, 34)
        Me.txtFirmaName.MaxLength = 100
        Me.txtFirmaName.Name = "txtFirmaName"
        Me.txtFirmaName.Size = New System.Drawing.Size(384, 21)
        Me.txtFirmaName.TabIndex = 3
        '
        'tpGrundeinstellungen
        '
        Me.tpGrundeinstellungen.Controls.Add(Me.cbProjekteSperren)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbVisum2)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbVisum1)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbBudgetProjektdauer)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbProjektNrAktiv)
        Me.tpGrundeinstellungen.Controls.Add(Me.btnQuit1)
        Me.tpGrundeinstellungen.Controls.Add(Me.btnSpeichern1)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbRapProAnzahl)
        Me.tpGrundeinstellungen.Controls.Add(Me.cbRapRabatt)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label16)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label11)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtRapportZusatz)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label10)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label7)
        Me.tpGrundeinstellungen.Controls.Add(Me.rbRapNrVorschlag)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label12)
        Me.tpGrundeinstellungen.Controls.Add(Me.rbRapportZusatz)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label23)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label4)
        Me.tpGrundeinstellungen.Controls.Add(Me.dtpGJ)
        Me.tpGrundeinstellungen.Controls.Add(Me.dtpSperrenBis)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtOrdner)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtProBezMZ)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtProBezEW)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtProBezEZ)
        Me.tpGrundeinstellungen.Controls.Add(Me.txtWaehrung)
        Me.tpGrundeinstellungen.Controls.Add(Me.btnDokPfad)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label22)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label18)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label15)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label14)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label13)
        Me.tpGrundeinstellungen.Controls.Add(Me.Label6)
        Me.tpGrundeinstellungen.Location = New System.Drawing.Point(4, 22)
        Me.tpGrundeinstellungen.Name = "tpGrundeinstellungen"
        Me.tpGrundeinstellungen.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGrundeinstellungen.Size = New System.Drawing.Size(802, 479)
        Me.tpGrundeinstellungen.TabIndex = 1
        Me.tpGrundeinstellungen.Text = "Grundeinstellungen"
        Me.tpGrundeinstellungen.UseVisualStyleBackColor = True
        '
        'cbProjekteSperren
        '
        Me.cbProjekteSperren.Location = New System.Drawing.Point(162, 385)
        Me.cbProjekteSperren.Name = "cbProjekteSperren"
        Me.cbProjekteSperren.Size = New System.Drawing.Size(350, 20)
        Me.cbProjekteSperren.TabIndex = 17
        Me.cbProjekteSperren.Text = "Projekte mit offenen Leistungen können gesperrt werden"
        '
        'cbVisum2
        '
        Me.cbVisum2.Location = New System.Drawing.Point(162, 281)
        Me.cbVisum2.Name = "cbVisum2"
        Me.cbVisum2.Size = New System.Drawing.Size(208, 20)
        Me.cbVisum2.TabIndex = 12
        Me.cbVisum2.Text = "Visierung einschalten"
        '
        'cbVisum1
        '
        Me.cbVisum1.Location = New System.Drawing.Point(162, 255)
        Me.cbVisum1.Name = "cbVisum1"
        Me.cbVisum1.Size = New System.Drawing.Size(253, 20)
        Me.cbVisum1.TabIndex = 11
        Me.cbVisum1.Text = "Visierung als abgegeben einschalten"
        '
        'cbBudgetProjektdauer
        '
        Me.cbBudgetProjektdauer.Location = New System.Drawing.Point(162, 333)
        Me.cbBudgetProjektdauer.Name = "cbBudgetProjektdauer"
        Me.cbBudgetProjektdauer.Size = New System.Drawing.Size(212, 20)
        Me.cbBudgetProjektdauer.TabIndex = 15
        Me.cbBudgetProjektdauer.Text = "Projektbudget für Projektdauer"
        '
        'cbProjektNrAktiv
        '
        Me.cbProjektNrAktiv.Location = New System.Drawing.Point(162, 359)
        Me.cbProjektNrAktiv.Name = "cbProjektNrAktiv"
        Me.cbProjektNrAktiv.Size = New System.Drawing.Size(195, 20)
        Me.cbProjektNrAktiv.TabIndex = 16
        Me.cbProjektNrAktiv.Text = "Projektnummern aktivieren"
        '
        'cbRapProAnzahl
        '
        Me.cbRapProAnzahl.Location = New System.Drawing.Point(288, 307)
        Me.cbRapProAnzahl.Name = "cbRapProAnzahl"
        Me.cbRapProAnzahl.Size = New System.Drawing.Size(140, 20)
        Me.cbRapProAnzahl.TabIndex = 14
        Me.cbRapProAnzahl.Text = "pro Anzahl (Rapporte)"
        '
        'cbRapRabatt
        '
        Me.cbRapRabatt.Location = New System.Drawing.Point(162, 307)
        Me.cbRapRabatt.Name = "cbRapRabatt"
        Me.cbRapRabatt.Size = New System.Drawing.Size(120, 20)
        Me.cbRapRabatt.TabIndex = 13
        Me.cbRapRabatt.Text = "Rabatt (Rapporte)"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 306)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(148, 20)
        Me.Label16.TabIndex = 416
        Me.Label16.Text = "weitere Einstellungen"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(623, 224)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 20)
        Me.Label11.TabIndex = 415
        Me.Label11.Text = "Bez."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRapportZusatz
        '
        Me.txtRapportZusatz.Location = New System.Drawing.Point(663, 224)
        Me.txtRapportZusatz.MaxLength = 14
        Me.txtRapportZusatz.Name = "txtRapportZusatz"
        Me.txtRapportZusatz.Size = New System.Drawing.Size(120, 21)
        Me.txtRapportZusatz.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(148, 20)
        Me.Label10.TabIndex = 414
        Me.Label10.Text = "Rapporte für Fakturierung"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 254)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(148, 20)
        Me.Label7.TabIndex = 413
        Me.Label7.Text = "Rapporte Mitarbeiter"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbRapNrVorschlag
        '
        Me.rbRapNrVorschlag.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.rbRapNrVorschlag.CheckedIndex = 0
        Me.rbRapNrVorschlag.ItemOrigin = New System.Drawing.Point(10, 5)
        ValueListItem1.DataValue = False
        ValueListItem1.DisplayText = "nicht verwendet"
        ValueListItem2.DataValue = False
        ValueListItem2.DisplayText = "pro Tag"
        ValueListItem3.DataValue = False
        ValueListItem3.DisplayText = "pro Woche"
        ValueListItem4.DataValue = False
        ValueListItem4.DisplayText = "pro Monat"
        Me.rbRapNrVorschlag.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.rbRapNrVorschlag.ItemSpacingHorizontal = 5
        Me.rbRapNrVorschlag.ItemSpacingVertical = 5
        Me.rbRapNrVorschlag.Location = New System.Drawing.Point(151, 191)
        Me.rbRapNrVorschlag.Name = "rbRapNrVorschlag"
        Me.rbRapNrVorschlag.Size = New System.Drawing.Size(483, 24)
        Me.rbRapNrVorschlag.TabIndex = 8
        Me.rbRapNrVorschlag.Text = "nicht verwendet"
        Me.rbRapNrVorschlag.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 198)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 13)
        Me.Label12.TabIndex = 412
        Me.Label12.Text = "Rapportnummern"
        '
        'rbRapportZusatz
        '
        Me.rbRapportZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.rbRapportZusatz.CheckedIndex = 0
        Me.rbRapportZusatz.ItemOrigin = New System.Drawing.Point(10, 5)
        ValueListItem5.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem5.DataValue = "ValueListItem2"
        ValueListItem5.DisplayText = "nicht verwenden"
        ValueListItem6.DataValue = False
        ValueListItem6.DisplayText = "zwingend für alle Projekte    "
        ValueListItem7.DataValue = False
        ValueListItem7.DisplayText = "gemäss Projekteinstellungen"
        Me.rbRapportZusatz.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem5, ValueListItem6, ValueListItem7})
        Me.rbRapportZusatz.ItemSpacingVertical = 5
        Me.rbRapportZusatz.Location = New System.Drawing.Point(151, 221)
        Me.rbRapportZusatz.Name = "rbRapportZusatz"
        Me.rbRapportZusatz.Size = New System.Drawing.Size(466, 24)
        Me.rbRapportZusatz.TabIndex = 9
        Me.rbRapportZusatz.Text = "nicht verwenden"
        Me.rbRapportZusatz.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 224)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(139, 20)
        Me.Label23.TabIndex = 411
        Me.Label23.Text = "Rapporte Zusatzfeld"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(508, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 20)
        Me.Label4.TabIndex = 403
        Me.Label4.Text = "Mehrzahl"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpGJ
        '
        Me.dtpGJ.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpGJ.Location = New System.Drawing.Point(162, 35)
        Me.dtpGJ.Name = "dtpGJ"
        Me.dtpGJ.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpGJ.Size = New System.Drawing.Size(92, 19)
        Me.dtpGJ.TabIndex = 0
        Me.dtpGJ.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpSperrenBis
        '
        Me.dtpSperrenBis.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpSperrenBis.Location = New System.Drawing.Point(162, 59)
        Me.dtpSperrenBis.Name = "dtpSperrenBis"
        Me.dtpSperrenBis.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpSperrenBis.Size = New System.Drawing.Size(92, 19)
        Me.dtpSperrenBis.TabIndex = 1
        Me.dtpSperrenBis.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtOrdner
        '
        Me.txtOrdner.Enabled = False
        Me.txtOrdner.Location = New System.Drawing.Point(162, 135)
        Me.txtOrdner.MaxLength = 200
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Size = New System.Drawing.Size(549, 21)
        Me.txtOrdner.TabIndex = 6
        '
        'txtProBezMZ
        '
        Me.txtProBezMZ.Location = New System.Drawing.Point(591, 109)
        Me.txtProBezMZ.MaxLength = 10
        Me.txtProBezMZ.Name = "txtProBezMZ"
        Me.txtProBezMZ.Size = New System.Drawing.Size(120, 21)
        Me.txtProBezMZ.TabIndex = 5
        '
        'txtProBezEW
        '
        Me.txtProBezEW.Location = New System.Drawing.Point(367, 109)
        Me.txtProBezEW.MaxLength = 10
        Me.txtProBezEW.Name = "txtProBezEW"
        Me.txtProBezEW.Size = New System.Drawing.Size(120, 21)
        Me.txtProBezEW.TabIndex = 4
        '
        'txtProBezEZ
        '
        Me.txtProBezEZ.Location = New System.Drawing.Point(162, 109)
        Me.txtProBezEZ.MaxLength = 10
        Me.txtProBezEZ.Name = "txtProBezEZ"
        Me.txtProBezEZ.Size = New System.Drawing.Size(120, 21)
        Me.txtProBezEZ.TabIndex = 3
        '
        'txtWaehrung
        '
        Me.txtWaehrung.Location = New System.Drawing.Point(162, 83)
        Me.txtWaehrung.MaxLength = 10
        Me.txtWaehrung.Name = "txtWaehrung"
        Me.txtWaehrung.Size = New System.Drawing.Size(70, 21)
        Me.txtWaehrung.TabIndex = 2
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 135)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(148, 20)
        Me.Label22.TabIndex = 402
        Me.Label22.Text = "Verzeichnis Dokumente"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(297, 109)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(73, 20)
        Me.Label18.TabIndex = 401
        Me.Label18.Text = "Gruppen"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(148, 20)
        Me.Label15.TabIndex = 400
        Me.Label15.Text = "Projektbezeichnung Einzahl"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 34)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(148, 20)
        Me.Label14.TabIndex = 399
        Me.Label14.Text = "Beginn Geschäftsjahr"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 58)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(156, 20)
        Me.Label13.TabIndex = 398
        Me.Label13.Text = "Leistungen sperren bis vor"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 83)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(148, 20)
        Me.Label6.TabIndex = 397
        Me.Label6.Text = "Leitwährung"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tpSchnittstellen
        '
        Me.tpSchnittstellen.Controls.Add(Me.btnQuit2)
        Me.tpSchnittstellen.Controls.Add(Me.btnSpeichern2)
        Me.tpSchnittstellen.Controls.Add(Me.Label2)
        Me.tpSchnittstellen.Controls.Add(Me.rbDebiOderFibu)
        Me.tpSchnittstellen.Controls.Add(Me.Label28)
        Me.tpSchnittstellen.Controls.Add(Me.txtMandantBuchhaltung)
        Me.tpSchnittstellen.Controls.Add(Me.btnMandBuha)
        Me.tpSchnittstellen.Location = New System.Drawing.Point(4, 22)
        Me.tpSchnittstellen.Name = "tpSchnittstellen"
        Me.tpSchnittstellen.Size = New System.Drawing.Size(802, 479)
        Me.tpSchnittstellen.TabIndex = 2
        Me.tpSchnittstellen.Text = "Schnittstellen"
        Me.tpSchnittstellen.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.TabIndex = 395
        Me.Label2.Text = "Export Buchhaltung"
        '
        'rbDebiOderFibu
        '
        Me.rbDebiOderFibu.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.rbDebiOderFibu.CheckedIndex = 0
        Me.rbDebiOderFibu.ItemOrigin = New System.Drawing.Point(10, 5)
        ValueListItem8.DataValue = False
        ValueListItem8.DisplayText = "Debitoren"
        ValueListItem9.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem9.DataValue = False
        ValueListItem9.DisplayText = "Fibu vereinbart"
        Me.rbDebiOderFibu.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem8, ValueListItem9})
        Me.rbDebiOderFibu.ItemSpacingHorizontal = 5
        Me.rbDebiOderFibu.ItemSpacingVertical = 5
        Me.rbDebiOderFibu.Location = New System.Drawing.Point(152, 62)
        Me.rbDebiOderFibu.Name = "rbDebiOderFibu"
        Me.rbDebiOderFibu.Size = New System.Drawing.Size(559, 24)
        Me.rbDebiOderFibu.TabIndex = 4
        Me.rbDebiOderFibu.Text = "Debitoren"
        Me.rbDebiOderFibu.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 34)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(128, 20)
        Me.Label28.TabIndex = 394
        Me.Label28.Text = "Sage Mandant"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMandantBuchhaltung
        '
        Me.txtMandantBuchhaltung.Enabled = False
        Me.txtMandantBuchhaltung.Location = New System.Drawing.Point(162, 35)
        Me.txtMandantBuchhaltung.MaxLength = 200
        Me.txtMandantBuchhaltung.Name = "txtMandantBuchhaltung"
        Me.txtMandantBuchhaltung.Size = New System.Drawing.Size(549, 21)
        Me.txtMandantBuchhaltung.TabIndex = 2
        '
        'frmFirmaBearbeiten
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(813, 506)
        Me.Controls.Add(Me.TabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFirmaBearbeiten"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firma bearbeiten"
        Me.TabControl.ResumeLayout(False)
        Me.tpLizenz.ResumeLayout(False)
        Me.tpLizenz.PerformLayout()
        CType(Me.cbPend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbVST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbBnA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTaxware, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSpez, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFristen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSiemi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePlaetzeJU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePlaetzeNA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneGRJU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneGRNA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirmaName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpGrundeinstellungen.ResumeLayout(False)
        Me.tpGrundeinstellungen.PerformLayout()
        CType(Me.cbProjekteSperren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbVisum2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbVisum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbBudgetProjektdauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbProjektNrAktiv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbRapProAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbRapRabatt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapportZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbRapNrVorschlag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbRapportZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpGJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpSperrenBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProBezMZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProBezEW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProBezEZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWaehrung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSchnittstellen.ResumeLayout(False)
        Me.tpSchnittstellen.PerformLayout()
        CType(Me.rbDebiOderFibu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMandantBuchhaltung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents tpLizenz As System.Windows.Forms.TabPage
    Friend WithEvents tpGrundeinstellungen As System.Windows.Forms.TabPage
    Friend WithEvents tpSchnittstellen As System.Windows.Forms.TabPage
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cbPend As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbVST As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbBnA As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbTaxware As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents cbSpez As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbFristen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbSiemi As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbSage As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtMaxUsers As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents unePlaetzeJU As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents unePlaetzeNA As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents uneGRJU As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneGRNA As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbTitelLizenz As System.Windows.Forms.Label
    Friend WithEvents btnFirmaAendern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLand As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtStrasse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFirmaName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnQuit1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbRapProAnzahl As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbRapRabatt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtRapportZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbRapNrVorschlag As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents rbRapportZusatz As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpGJ As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpSperrenBis As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtOrdner As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtProBezMZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtProBezEW As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtProBezEZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtWaehrung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDokPfad As System.Windows.Forms.Button
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnQuit2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnSpeichern2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbDebiOderFibu As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtMandantBuchhaltung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnMandBuha As System.Windows.Forms.Button
    Friend WithEvents cbProjektNrAktiv As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbBudgetProjektdauer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbVisum2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbVisum1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbProjekteSperren As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
