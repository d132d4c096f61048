<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRapporteSuchen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRapporteSuchen))
        Me.lblKommentar = New System.Windows.Forms.Label()
        Me.lblResult = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusBar()
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel()
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel()
        Me.PanelSuche = New System.Windows.Forms.Panel()
        Me.txtRapJahr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbVonLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.lblRapJahr = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbBisLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtKommentar = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSuchen = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnWahl = New Infragistics.Win.Misc.UltraButton()
        Me.uneRapId = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblProjektNr = New System.Windows.Forms.Label()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.cmbKurzzeichen = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbRapport = New System.Windows.Forms.RadioButton()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnChange = New Infragistics.Win.Misc.UltraButton()
        Me.btnProSuchen = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKommentar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRapId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(12, 219)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(88, 20)
        Me.lblKommentar.TabIndex = 235
        Me.lblKommentar.Text = "Kommentar"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblResult
        '
        Me.lblResult.Location = New System.Drawing.Point(12, 304)
        Me.lblResult.Name = "lblResult"
        Me.lblResult.Size = New System.Drawing.Size(88, 20)
        Me.lblResult.TabIndex = 237
        Me.lblResult.Text = "Suchergebnis"
        Me.lblResult.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 541)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3})
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(1103, 24)
        Me.StatusBar1.TabIndex = 239
        Me.StatusBar1.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        Me.StatusBarPanel1.Width = 150
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.StatusBarPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel2.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        Me.StatusBarPanel2.Width = 786
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarPanel3.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 150
        '
        'PanelSuche
        '
        Me.PanelSuche.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelSuche.AutoScroll = True
        Me.PanelSuche.Location = New System.Drawing.Point(15, 327)
        Me.PanelSuche.Name = "PanelSuche"
        Me.PanelSuche.Size = New System.Drawing.Size(1078, 208)
        Me.PanelSuche.TabIndex = 11
        '
        'txtRapJahr
        '
        Me.txtRapJahr.Location = New System.Drawing.Point(135, 167)
        Me.txtRapJahr.Name = "txtRapJahr"
        Me.txtRapJahr.Size = New System.Drawing.Size(55, 21)
        Me.txtRapJahr.TabIndex = 8
        '
        'cmbVonLst
        '
        Me.cmbVonLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVonLst.HasMRUList = True
        Me.cmbVonLst.Location = New System.Drawing.Point(135, 142)
        Me.cmbVonLst.MaxLength = 61
        Me.cmbVonLst.Name = "cmbVonLst"
        Me.cmbVonLst.Size = New System.Drawing.Size(284, 19)
        Me.cmbVonLst.TabIndex = 6
        Me.cmbVonLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneAnzahl
        '
        Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.uneAnzahl.Location = New System.Drawing.Point(135, 194)
        Me.uneAnzahl.MaskInput = "{LOC}-nnn,nnn,nnn.nn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.NullText = "0"
        Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Single]
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(72, 19)
        Me.uneAnzahl.TabIndex = 9
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextAllowCycle
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(12, 193)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(40, 20)
        Me.lblAnzahl.TabIndex = 246
        Me.lblAnzahl.Text = "Anzahl"
        Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRapJahr
        '
        Me.lblRapJahr.Location = New System.Drawing.Point(12, 168)
        Me.lblRapJahr.Name = "lblRapJahr"
        Me.lblRapJahr.Size = New System.Drawing.Size(88, 20)
        Me.lblRapJahr.TabIndex = 245
        Me.lblRapJahr.Text = "Rapportjahr"
        Me.lblRapJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 141)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(88, 20)
        Me.Label4.TabIndex = 244
        Me.Label4.Text = "Leistungscode"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(425, 141)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(28, 20)
        Me.Label1.TabIndex = 247
        Me.Label1.Text = "bis"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBisLst
        '
        Me.cmbBisLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbBisLst.HasMRUList = True
        Me.cmbBisLst.Location = New System.Drawing.Point(516, 142)
        Me.cmbBisLst.MaxLength = 61
        Me.cmbBisLst.Name = "cmbBisLst"
        Me.cmbBisLst.Size = New System.Drawing.Size(284, 19)
        Me.cmbBisLst.TabIndex = 7
        Me.cmbBisLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtKommentar
        '
        Me.txtKommentar.Location = New System.Drawing.Point(135, 219)
        Me.txtKommentar.Multiline = True
        Me.txtKommentar.Name = "txtKommentar"
        Me.txtKommentar.Size = New System.Drawing.Size(608, 81)
        Me.txtKommentar.TabIndex = 10
        '
        'btnSuchen
        '
        Me.btnSuchen.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnSuchen.Location = New System.Drawing.Point(216, 11)
        Me.btnSuchen.Name = "btnSuchen"
        Me.btnSuchen.Size = New System.Drawing.Size(75, 23)
        Me.btnSuchen.TabIndex = 13
        Me.btnSuchen.Text = "S&uchen"
        Me.btnSuchen.UseAppStyling = False
        Me.btnSuchen.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(135, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnWahl
        '
        Me.btnWahl.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnWahl.Location = New System.Drawing.Point(297, 11)
        Me.btnWahl.Name = "btnWahl"
        Me.btnWahl.Size = New System.Drawing.Size(75, 23)
        Me.btnWahl.TabIndex = 14
        Me.btnWahl.Text = "&Wählen"
        Me.btnWahl.UseAppStyling = False
        Me.btnWahl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uneRapId
        '
        Me.uneRapId.BorderStyle = Infragistics.Win.UIElementBorderStyle.Default
        Me.uneRapId.Location = New System.Drawing.Point(135, 67)
        Me.uneRapId.MaskInput = "{LOC}-nnn,nnn,nnn"
        Me.uneRapId.Name = "uneRapId"
        Me.uneRapId.NullText = "0"
        Me.uneRapId.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRapId.Size = New System.Drawing.Size(75, 19)
        Me.uneRapId.TabIndex = 2
        Me.uneRapId.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextAllowCycle
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 249
        Me.Label2.Text = "Rapport-Id."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(135, 44)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 0
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.LimitToList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(516, 117)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(126, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 105
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(135, 117)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.MaxMRUItems = 8
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(284, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 4
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblProjektNr
        '
        Me.lblProjektNr.Location = New System.Drawing.Point(425, 116)
        Me.lblProjektNr.Name = "lblProjektNr"
        Me.lblProjektNr.Size = New System.Drawing.Size(88, 20)
        Me.lblProjektNr.TabIndex = 253
        Me.lblProjektNr.Text = "Projekt-Nr."
        Me.lblProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(12, 116)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(80, 20)
        Me.lblProjekt.TabIndex = 252
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKurzzeichen
        '
        Me.cmbKurzzeichen.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbKurzzeichen.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbKurzzeichen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbKurzzeichen.HasMRUList = True
        ValueListItem1.DataValue = "ValueListItem0"
        ValueListItem1.DisplayText = "1"
        ValueListItem2.DataValue = "ValueListItem1"
        ValueListItem2.DisplayText = "2"
        ValueListItem3.DataValue = "ValueListItem2"
        ValueListItem3.DisplayText = "3"
        ValueListItem4.DataValue = "ValueListItem3"
        ValueListItem4.DisplayText = "4"
        ValueListItem5.DataValue = "ValueListItem4"
        ValueListItem5.DisplayText = "5"
        ValueListItem6.DataValue = "ValueListItem5"
        ValueListItem6.DisplayText = "6"
        ValueListItem7.DataValue = "ValueListItem6"
        ValueListItem7.DisplayText = "7"
        ValueListItem8.DataValue = "ValueListItem7"
        ValueListItem8.DisplayText = "8"
        ValueListItem9.DataValue = "ValueListItem8"
        ValueListItem9.DisplayText = "9"
        Me.cmbKurzzeichen.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.cmbKurzzeichen.LimitToList = True
        Me.cmbKurzzeichen.Location = New System.Drawing.Point(135, 92)
        Me.cmbKurzzeichen.MaxLength = 10
        Me.cmbKurzzeichen.Name = "cmbKurzzeichen"
        Me.cmbKurzzeichen.Nullable = False
        Me.cmbKurzzeichen.Size = New System.Drawing.Size(78, 19)
        Me.cmbKurzzeichen.TabIndex = 3
        Me.cmbKurzzeichen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(12, 91)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
        Me.lblKurzz.TabIndex = 255
        Me.lblKurzz.Text = "Kurzzeichen"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBudget)
        Me.GroupBox1.Controls.Add(Me.rbAufgaben)
        Me.GroupBox1.Controls.Add(Me.rbRapport)
        Me.GroupBox1.Location = New System.Drawing.Point(600, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 34)
        Me.GroupBox1.TabIndex = 256
        Me.GroupBox1.TabStop = False
        '
        'rbBudget
        '
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(136, 8)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(60, 24)
        Me.rbBudget.TabIndex = 41
        Me.rbBudget.Text = "Budget"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(68, 8)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(72, 24)
        Me.rbAufgaben.TabIndex = 40
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbRapport
        '
        Me.rbRapport.Checked = True
        Me.rbRapport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbRapport.Location = New System.Drawing.Point(4, 8)
        Me.rbRapport.Name = "rbRapport"
        Me.rbRapport.Size = New System.Drawing.Size(64, 24)
        Me.rbRapport.TabIndex = 39
        Me.rbRapport.TabStop = True
        Me.rbRapport.Text = "Rapport"
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(297, 43)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 1
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(250, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 20)
        Me.Label11.TabIndex = 259
        Me.Label11.Text = "bis"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 258
        Me.Label10.Text = "Zeitbereich"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChange
        '
        Me.btnChange.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnChange.Location = New System.Drawing.Point(378, 11)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 260
        Me.btnChange.Text = "&Ändern"
        Me.btnChange.UseAppStyling = False
        Me.btnChange.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnProSuchen
        '
        Me.btnProSuchen.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProSuchen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProSuchen.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProSuchen.Image = CType(resources.GetObject("btnProSuchen.Image"), System.Drawing.Image)
        Me.btnProSuchen.Location = New System.Drawing.Point(648, 114)
        Me.btnProSuchen.Name = "btnProSuchen"
        Me.btnProSuchen.Size = New System.Drawing.Size(25, 25)
        Me.btnProSuchen.TabIndex = 261
        Me.ToolTip1.SetToolTip(Me.btnProSuchen, "Projekt suchen")
        '
        'frmRapporteSuchen
        '
        Me.AcceptButton = Me.btnSuchen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1103, 565)
        Me.Controls.Add(Me.btnProSuchen)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cmbKurzzeichen)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.lblProjektNr)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.uneRapId)
        Me.Controls.Add(Me.btnWahl)
        Me.Controls.Add(Me.btnSuchen)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtKommentar)
        Me.Controls.Add(Me.cmbBisLst)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtRapJahr)
        Me.Controls.Add(Me.cmbVonLst)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.lblAnzahl)
        Me.Controls.Add(Me.lblRapJahr)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.PanelSuche)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.lblResult)
        Me.Controls.Add(Me.lblKommentar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(730, 575)
        Me.Name = "frmRapporteSuchen"
        Me.Text = "Rapport suchen"
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKommentar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRapId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbKurzzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents lblResult As System.Windows.Forms.Label
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents PanelSuche As System.Windows.Forms.Panel
    Friend WithEvents txtRapJahr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents lblRapJahr As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtKommentar As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnSuchen As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnWahl As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uneRapId As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblProjektNr As System.Windows.Forms.Label
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents cmbKurzzeichen As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbBudget As System.Windows.Forms.RadioButton
    Friend WithEvents rbAufgaben As System.Windows.Forms.RadioButton
    Friend WithEvents rbRapport As System.Windows.Forms.RadioButton
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnChange As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnProSuchen As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
