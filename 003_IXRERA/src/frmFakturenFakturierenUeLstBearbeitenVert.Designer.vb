<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenFakturierenUeLstBearbeitenVert
#Region "Windows Form Designer generated code "
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim UltraListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim UltraListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenFakturierenUeLstBearbeitenVert))
    Me.lblEinheit = New System.Windows.Forms.Label
    Me.lblKommentar = New System.Windows.Forms.Label
    Me.lblAnzahl = New System.Windows.Forms.Label
    Me.lbRapportJahr = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.lblDatum = New System.Windows.Forms.Label
    Me.lblKurzz = New System.Windows.Forms.Label
    Me.Label1 = New System.Windows.Forms.Label
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label9 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.lblProz = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.Label11 = New System.Windows.Forms.Label
    Me.Label10 = New System.Windows.Forms.Label
    Me.dsVerteilung = New System.Data.DataSet
    Me.DataTableKurzz = New System.Data.DataTable
    Me.DataColumn1 = New System.Data.DataColumn
    Me.DataColumn2 = New System.Data.DataColumn
    Me.DataColumn3 = New System.Data.DataColumn
    Me.DataColumn4 = New System.Data.DataColumn
    Me.DataGridVerteilung = New System.Windows.Forms.DataGrid
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
    Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
    Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
    Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
    Me.cbVerteilung = New System.Windows.Forms.CheckBox
    Me.cmbMitarbeiter = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.uneRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.dtpRapDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Me.btnQuit = New Infragistics.Win.Misc.UltraButton
    Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton
    Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.txtRapJahr = New Infragistics.Win.UltraWinEditors.UltraTextEditor
    Me.cmbLeistungscode = New Infragistics.Win.UltraWinEditors.UltraComboEditor
    Me.uneProz = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.uneBetragInklNeu = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.uneBetragExklNeu = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.uneVerrLei = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.uneBetragInkl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.uneBetargExkl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Me.txtKommentar = New System.Windows.Forms.RichTextBox
    CType(Me.dsVerteilung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataTableKurzz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataGridVerteilung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneProz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneBetragInklNeu, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneBetragExklNeu, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneVerrLei, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneBetragInkl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.uneBetargExkl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblEinheit
    '
    Me.lblEinheit.Location = New System.Drawing.Point(192, 312)
    Me.lblEinheit.Name = "lblEinheit"
    Me.lblEinheit.Size = New System.Drawing.Size(32, 20)
    Me.lblEinheit.TabIndex = 162
    Me.lblEinheit.Text = "Fr."
    Me.lblEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblKommentar
    '
    Me.lblKommentar.Location = New System.Drawing.Point(16, 338)
    Me.lblKommentar.Name = "lblKommentar"
    Me.lblKommentar.Size = New System.Drawing.Size(88, 20)
    Me.lblKommentar.TabIndex = 161
    Me.lblKommentar.Text = "Kommentar"
    Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblAnzahl
    '
    Me.lblAnzahl.Location = New System.Drawing.Point(16, 312)
    Me.lblAnzahl.Name = "lblAnzahl"
    Me.lblAnzahl.Size = New System.Drawing.Size(88, 20)
    Me.lblAnzahl.TabIndex = 160
    Me.lblAnzahl.Text = "Anzahl"
    Me.lblAnzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lbRapportJahr
    '
    Me.lbRapportJahr.Location = New System.Drawing.Point(16, 288)
    Me.lbRapportJahr.Name = "lbRapportJahr"
    Me.lbRapportJahr.Size = New System.Drawing.Size(88, 20)
    Me.lbRapportJahr.TabIndex = 159
    Me.lbRapportJahr.Text = "Rapportjahr"
    Me.lbRapportJahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(16, 264)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(88, 20)
    Me.Label5.TabIndex = 157
    Me.Label5.Text = "Leistungscode"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblDatum
    '
    Me.lblDatum.Location = New System.Drawing.Point(16, 48)
    Me.lblDatum.Name = "lblDatum"
    Me.lblDatum.Size = New System.Drawing.Size(72, 20)
    Me.lblDatum.TabIndex = 152
    Me.lblDatum.Text = "Datum"
    Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblKurzz
    '
    Me.lblKurzz.Location = New System.Drawing.Point(16, 98)
    Me.lblKurzz.Name = "lblKurzz"
    Me.lblKurzz.Size = New System.Drawing.Size(72, 20)
    Me.lblKurzz.TabIndex = 164
    Me.lblKurzz.Text = "Mitarbeiter"
    Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(16, 73)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(88, 20)
    Me.Label1.TabIndex = 166
    Me.Label1.Text = "Rapport-Nr."
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(360, 456)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(88, 20)
    Me.Label6.TabIndex = 170
    Me.Label6.Text = "anpassen auf"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(104, 456)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(160, 20)
    Me.Label4.TabIndex = 169
    Me.Label4.Text = "Rechnungstotal exkl. MWST"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(104, 480)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(160, 20)
    Me.Label9.TabIndex = 170
    Me.Label9.Text = "Rechnungstotal inkl. MWST"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(360, 480)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(88, 20)
    Me.Label2.TabIndex = 171
    Me.Label2.Text = "anpassen auf"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(104, 432)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(424, 20)
    Me.Label3.TabIndex = 172
    Me.Label3.Text = "Automatische Berechnung des Zu- bzw. Abschlages auf das Rechnungstotal"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblProz
    '
    Me.lblProz.Location = New System.Drawing.Point(552, 512)
    Me.lblProz.Name = "lblProz"
    Me.lblProz.Size = New System.Drawing.Size(32, 20)
    Me.lblProz.TabIndex = 175
    Me.lblProz.Text = "%"
    Me.lblProz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(104, 512)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(176, 20)
    Me.Label8.TabIndex = 174
    Me.Label8.Text = "Total verrechenbare Leistungen"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(8, 432)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(88, 20)
    Me.Label11.TabIndex = 176
    Me.Label11.Text = "Berechnungen"
    Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label10
    '
    Me.Label10.Location = New System.Drawing.Point(360, 512)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(104, 20)
    Me.Label10.TabIndex = 178
    Me.Label10.Text = "Prozent berechnen"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'dsVerteilung
    '
    Me.dsVerteilung.DataSetName = "NewDataSet"
    Me.dsVerteilung.Locale = New System.Globalization.CultureInfo("de-CH")
    Me.dsVerteilung.Tables.AddRange(New System.Data.DataTable() {Me.DataTableKurzz})
    '
    'DataTableKurzz
    '
    Me.DataTableKurzz.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4})
    Me.DataTableKurzz.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"Kurzz"}, True)})
    Me.DataTableKurzz.PrimaryKey = New System.Data.DataColumn() {Me.DataColumn1}
    Me.DataTableKurzz.TableName = "tbKurzz"
    '
    'DataColumn1
    '
    Me.DataColumn1.AllowDBNull = False
    Me.DataColumn1.Caption = "Kurzzeichen"
    Me.DataColumn1.ColumnName = "Kurzz"
    Me.DataColumn1.DefaultValue = ""
    Me.DataColumn1.MaxLength = 6
    '
    'DataColumn2
    '
    Me.DataColumn2.Caption = "Betrag"
    Me.DataColumn2.ColumnName = "Betrag"
    Me.DataColumn2.DataType = GetType(Double)
    Me.DataColumn2.DefaultValue = CType(0, Double)
    '
    'DataColumn3
    '
    Me.DataColumn3.Caption = "Prozent"
    Me.DataColumn3.ColumnMapping = System.Data.MappingType.Attribute
    Me.DataColumn3.ColumnName = "Prozent"
    Me.DataColumn3.DataType = GetType(Double)
    Me.DataColumn3.DefaultValue = CType(0, Double)
    '
    'DataColumn4
    '
    Me.DataColumn4.Caption = "Anteil"
    Me.DataColumn4.ColumnName = "Anteil"
    Me.DataColumn4.DataType = GetType(Double)
    Me.DataColumn4.DefaultValue = CType(0, Double)
    '
    'DataGridVerteilung
    '
    Me.DataGridVerteilung.BackgroundColor = System.Drawing.SystemColors.Control
    Me.DataGridVerteilung.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.DataGridVerteilung.CaptionBackColor = System.Drawing.SystemColors.Window
    Me.DataGridVerteilung.CaptionVisible = False
    Me.DataGridVerteilung.DataMember = "tbKurzz"
    Me.DataGridVerteilung.DataSource = Me.dsVerteilung
    Me.DataGridVerteilung.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridVerteilung.Location = New System.Drawing.Point(296, 99)
    Me.DataGridVerteilung.Name = "DataGridVerteilung"
    Me.DataGridVerteilung.ReadOnly = True
    Me.DataGridVerteilung.Size = New System.Drawing.Size(368, 144)
    Me.DataGridVerteilung.TabIndex = 3
    Me.DataGridVerteilung.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
    '
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.DataGrid = Me.DataGridVerteilung
    Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3, Me.DataGridTextBoxColumn4})
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.MappingName = "tbKurzz"
    Me.DataGridTableStyle1.ReadOnly = True
    '
    'DataGridTextBoxColumn1
    '
    Me.DataGridTextBoxColumn1.Format = ""
    Me.DataGridTextBoxColumn1.FormatInfo = Nothing
    Me.DataGridTextBoxColumn1.HeaderText = "Kurzzeichen"
    Me.DataGridTextBoxColumn1.MappingName = "Kurzz"
    Me.DataGridTextBoxColumn1.ReadOnly = True
    Me.DataGridTextBoxColumn1.Width = 75
    '
    'DataGridTextBoxColumn2
    '
    Me.DataGridTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn2.Format = "0.00"
    Me.DataGridTextBoxColumn2.FormatInfo = Nothing
    Me.DataGridTextBoxColumn2.HeaderText = "Betrag ."
    Me.DataGridTextBoxColumn2.MappingName = "Betrag"
    Me.DataGridTextBoxColumn2.ReadOnly = True
    Me.DataGridTextBoxColumn2.Width = 75
    '
    'DataGridTextBoxColumn3
    '
    Me.DataGridTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn3.Format = "0.00"
    Me.DataGridTextBoxColumn3.FormatInfo = Nothing
    Me.DataGridTextBoxColumn3.HeaderText = "Prozent ."
    Me.DataGridTextBoxColumn3.MappingName = "Prozent"
    Me.DataGridTextBoxColumn3.ReadOnly = True
    Me.DataGridTextBoxColumn3.Width = 75
    '
    'DataGridTextBoxColumn4
    '
    Me.DataGridTextBoxColumn4.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn4.Format = "0.00"
    Me.DataGridTextBoxColumn4.FormatInfo = Nothing
    Me.DataGridTextBoxColumn4.HeaderText = "Anteil ."
    Me.DataGridTextBoxColumn4.MappingName = "Anteil"
    Me.DataGridTextBoxColumn4.Width = 75
    '
    'cbVerteilung
    '
    Me.cbVerteilung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.cbVerteilung.Location = New System.Drawing.Point(202, 97)
    Me.cbVerteilung.Name = "cbVerteilung"
    Me.cbVerteilung.Size = New System.Drawing.Size(88, 24)
    Me.cbVerteilung.TabIndex = 2
    Me.cbVerteilung.Text = "Verteilung"
    '
    'cmbMitarbeiter
    '
    Me.cmbMitarbeiter.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
    Me.cmbMitarbeiter.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.cmbMitarbeiter.HasMRUList = True
    UltraListItem1.DataValue = "ValueListItem0"
    UltraListItem1.DisplayText = "1"
    UltraListItem2.DataValue = "ValueListItem1"
    UltraListItem2.DisplayText = "2"
    UltraListItem3.DataValue = "ValueListItem2"
    UltraListItem3.DisplayText = "3"
    UltraListItem4.DataValue = "ValueListItem3"
    UltraListItem4.DisplayText = "4"
    UltraListItem5.DataValue = "ValueListItem4"
    UltraListItem5.DisplayText = "5"
    UltraListItem6.DataValue = "ValueListItem5"
    UltraListItem6.DisplayText = "6"
    UltraListItem7.DataValue = "ValueListItem6"
    UltraListItem7.DisplayText = "7"
    UltraListItem8.DataValue = "ValueListItem7"
    UltraListItem8.DisplayText = "8"
    UltraListItem9.DataValue = "ValueListItem8"
    UltraListItem9.DisplayText = "9"
    Me.cmbMitarbeiter.Items.AddRange(New Infragistics.Win.ValueListItem() {UltraListItem1, UltraListItem2, UltraListItem3, UltraListItem4, UltraListItem5, UltraListItem6, UltraListItem7, UltraListItem8, UltraListItem9})
    Me.cmbMitarbeiter.Location = New System.Drawing.Point(104, 99)
    Me.cmbMitarbeiter.MaxLength = 10
    Me.cmbMitarbeiter.Name = "cmbMitarbeiter"
    Me.cmbMitarbeiter.Nullable = False
    Me.cmbMitarbeiter.Size = New System.Drawing.Size(92, 19)
    Me.cmbMitarbeiter.TabIndex = 2
    Me.cmbMitarbeiter.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'uneRapNr
    '
    Me.uneRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneRapNr.Location = New System.Drawing.Point(104, 74)
    Me.uneRapNr.MaskInput = "{LOC}nnnnnnnn"
    Me.uneRapNr.Name = "uneRapNr"
    Me.uneRapNr.NullText = "0"
    Me.uneRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneRapNr.Size = New System.Drawing.Size(92, 19)
    Me.uneRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.OnMouseEnter
    Me.uneRapNr.TabIndex = 1
    Me.uneRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    Me.uneRapNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'dtpRapDat
    '
    Me.dtpRapDat.Location = New System.Drawing.Point(104, 49)
    Me.dtpRapDat.Name = "dtpRapDat"
    Me.dtpRapDat.Size = New System.Drawing.Size(92, 19)
    Me.dtpRapDat.TabIndex = 0
    Me.dtpRapDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'btnQuit
    '
    Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
    Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnQuit.Location = New System.Drawing.Point(185, 12)
    Me.btnQuit.Name = "btnQuit"
    Me.btnQuit.Size = New System.Drawing.Size(75, 23)
    Me.btnQuit.TabIndex = 12
    Me.btnQuit.Text = "&Abbrechen"
    Me.btnQuit.UseAppStyling = False
    Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'btnSpeichern
    '
    Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
    Me.btnSpeichern.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnSpeichern.Location = New System.Drawing.Point(104, 12)
    Me.btnSpeichern.Name = "btnSpeichern"
    Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
    Me.btnSpeichern.TabIndex = 11
    Me.btnSpeichern.Text = "&Speichern"
    Me.btnSpeichern.UseAppStyling = False
    Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
    '
    'uneAnzahl
    '
    Me.uneAnzahl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneAnzahl.Location = New System.Drawing.Point(104, 315)
    Me.uneAnzahl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneAnzahl.Name = "uneAnzahl"
    Me.uneAnzahl.NullText = "0"
    Me.uneAnzahl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneAnzahl.Size = New System.Drawing.Size(72, 19)
    Me.uneAnzahl.TabIndex = 6
    Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'txtRapJahr
    '
    Me.txtRapJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.txtRapJahr.Location = New System.Drawing.Point(104, 290)
    Me.txtRapJahr.MaxLength = 4
    Me.txtRapJahr.Name = "txtRapJahr"
    Me.txtRapJahr.Size = New System.Drawing.Size(44, 19)
    Me.txtRapJahr.TabIndex = 5
    '
    'cmbLeistungscode
    '
    Me.cmbLeistungscode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
    Me.cmbLeistungscode.HasMRUList = True
    Me.cmbLeistungscode.Location = New System.Drawing.Point(104, 265)
    Me.cmbLeistungscode.MaxLength = 61
    Me.cmbLeistungscode.Name = "cmbLeistungscode"
    Me.cmbLeistungscode.Size = New System.Drawing.Size(325, 19)
    Me.cmbLeistungscode.TabIndex = 4
    Me.cmbLeistungscode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
    '
    'uneProz
    '
    Me.uneProz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneProz.Location = New System.Drawing.Point(480, 513)
    Me.uneProz.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneProz.Name = "uneProz"
    Me.uneProz.NullText = "0"
    Me.uneProz.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneProz.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneProz.Size = New System.Drawing.Size(72, 19)
    Me.uneProz.TabIndex = 10
    Me.uneProz.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'uneBetragInklNeu
    '
    Me.uneBetragInklNeu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneBetragInklNeu.Location = New System.Drawing.Point(480, 482)
    Me.uneBetragInklNeu.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneBetragInklNeu.Name = "uneBetragInklNeu"
    Me.uneBetragInklNeu.NullText = "0"
    Me.uneBetragInklNeu.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneBetragInklNeu.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneBetragInklNeu.Size = New System.Drawing.Size(72, 19)
    Me.uneBetragInklNeu.TabIndex = 9
    Me.uneBetragInklNeu.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'uneBetragExklNeu
    '
    Me.uneBetragExklNeu.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneBetragExklNeu.Location = New System.Drawing.Point(480, 457)
    Me.uneBetragExklNeu.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneBetragExklNeu.Name = "uneBetragExklNeu"
    Me.uneBetragExklNeu.NullText = "0"
    Me.uneBetragExklNeu.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneBetragExklNeu.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneBetragExklNeu.Size = New System.Drawing.Size(72, 19)
    Me.uneBetragExklNeu.TabIndex = 8
    Me.uneBetragExklNeu.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'uneVerrLei
    '
    Me.uneVerrLei.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneVerrLei.Enabled = False
    Me.uneVerrLei.Location = New System.Drawing.Point(282, 513)
    Me.uneVerrLei.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneVerrLei.Name = "uneVerrLei"
    Me.uneVerrLei.NullText = "0"
    Me.uneVerrLei.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneVerrLei.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneVerrLei.Size = New System.Drawing.Size(72, 19)
    Me.uneVerrLei.TabIndex = 188
    Me.uneVerrLei.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'uneBetragInkl
    '
    Me.uneBetragInkl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneBetragInkl.Enabled = False
    Me.uneBetragInkl.Location = New System.Drawing.Point(282, 482)
    Me.uneBetragInkl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneBetragInkl.Name = "uneBetragInkl"
    Me.uneBetragInkl.NullText = "0"
    Me.uneBetragInkl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneBetragInkl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneBetragInkl.Size = New System.Drawing.Size(72, 19)
    Me.uneBetragInkl.TabIndex = 187
    Me.uneBetragInkl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'uneBetargExkl
    '
    Me.uneBetargExkl.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
    Me.uneBetargExkl.Enabled = False
    Me.uneBetargExkl.Location = New System.Drawing.Point(282, 457)
    Me.uneBetargExkl.MaskInput = "{LOC}-nn,nnn,nnn.nn"
    Me.uneBetargExkl.Name = "uneBetargExkl"
    Me.uneBetargExkl.NullText = "0"
    Me.uneBetargExkl.NumericType = Infragistics.Win.UltraWinEditors.NumericType.Double
    Me.uneBetargExkl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
    Me.uneBetargExkl.Size = New System.Drawing.Size(72, 19)
    Me.uneBetargExkl.TabIndex = 186
    Me.uneBetargExkl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextSection
    '
    'txtKommentar
    '
    Me.txtKommentar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtKommentar.Location = New System.Drawing.Point(104, 340)
    Me.txtKommentar.Name = "txtKommentar"
    Me.txtKommentar.Size = New System.Drawing.Size(568, 96)
    Me.txtKommentar.TabIndex = 7
    Me.txtKommentar.Text = ""
    '
    'frmFakturenFakturierenUeLstBearbeitenVert
    '
    Me.AcceptButton = Me.btnSpeichern
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.btnQuit
    Me.ClientSize = New System.Drawing.Size(721, 553)
    Me.Controls.Add(Me.txtKommentar)
    Me.Controls.Add(Me.uneVerrLei)
    Me.Controls.Add(Me.uneBetragInkl)
    Me.Controls.Add(Me.uneBetargExkl)
    Me.Controls.Add(Me.uneProz)
    Me.Controls.Add(Me.uneBetragInklNeu)
    Me.Controls.Add(Me.uneBetragExklNeu)
    Me.Controls.Add(Me.uneAnzahl)
    Me.Controls.Add(Me.txtRapJahr)
    Me.Controls.Add(Me.cmbLeistungscode)
    Me.Controls.Add(Me.btnQuit)
    Me.Controls.Add(Me.btnSpeichern)
    Me.Controls.Add(Me.cmbMitarbeiter)
    Me.Controls.Add(Me.uneRapNr)
    Me.Controls.Add(Me.dtpRapDat)
    Me.Controls.Add(Me.cbVerteilung)
    Me.Controls.Add(Me.DataGridVerteilung)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.Label11)
    Me.Controls.Add(Me.lblProz)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.lblKurzz)
    Me.Controls.Add(Me.lblEinheit)
    Me.Controls.Add(Me.lblKommentar)
    Me.Controls.Add(Me.lblAnzahl)
    Me.Controls.Add(Me.lbRapportJahr)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.lblDatum)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label8)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmFakturenFakturierenUeLstBearbeitenVert"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Fakturen - Fakturieren - Spezialleistungen bearbeiten"
    CType(Me.dsVerteilung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataTableKurzz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataGridVerteilung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmbMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.dtpRapDat, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtRapJahr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cmbLeistungscode, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneProz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneBetragInklNeu, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneBetragExklNeu, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneVerrLei, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneBetragInkl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.uneBetargExkl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
#End Region
	Friend WithEvents lblEinheit As System.Windows.Forms.Label
	Friend WithEvents lblKommentar As System.Windows.Forms.Label
	Friend WithEvents lblAnzahl As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblDatum As System.Windows.Forms.Label
	Friend WithEvents lblKurzz As System.Windows.Forms.Label
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents lblProz As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Label11 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents dsVerteilung As System.Data.DataSet
  Friend WithEvents DataColumn1 As System.Data.DataColumn
  Friend WithEvents DataColumn2 As System.Data.DataColumn
  Friend WithEvents DataColumn3 As System.Data.DataColumn
  Friend WithEvents DataColumn4 As System.Data.DataColumn
  Friend WithEvents DataGridVerteilung As System.Windows.Forms.DataGrid
  Friend WithEvents DataTableKurzz As System.Data.DataTable
  Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
  Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
  Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
  Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
  Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
  Friend WithEvents lbRapportJahr As System.Windows.Forms.Label
  Friend WithEvents cbVerteilung As System.Windows.Forms.CheckBox
  Friend WithEvents cmbMitarbeiter As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents uneRapNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents dtpRapDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
  Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
  Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
  Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents txtRapJahr As Infragistics.Win.UltraWinEditors.UltraTextEditor
  Friend WithEvents cmbLeistungscode As Infragistics.Win.UltraWinEditors.UltraComboEditor
  Friend WithEvents uneProz As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents uneBetragInklNeu As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents uneBetragExklNeu As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents uneVerrLei As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents uneBetragInkl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents uneBetargExkl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
  Friend WithEvents txtKommentar As System.Windows.Forms.RichTextBox
End Class
