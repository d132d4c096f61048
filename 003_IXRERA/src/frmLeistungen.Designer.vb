<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLeistungen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lblLeistungen As System.Windows.Forms.Label
    Friend WithEvents txtSuche As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DataGridLeistungen As System.Windows.Forms.DataGridView
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents txtBezeichnung As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEinheit As System.Windows.Forms.Label
    Friend WithEvents txtEinheit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblGruppe As System.Windows.Forms.Label
    Friend WithEvents txtGruppe As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFaktor As System.Windows.Forms.Label
    Friend WithEvents txtFaktor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblIntern As System.Windows.Forms.Label
    Friend WithEvents txtIntern As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblMWST As System.Windows.Forms.Label
    Friend WithEvents cmbMWST As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblFibuKonto As System.Windows.Forms.Label
    Friend WithEvents txtFibuKonto As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblKostenart As System.Windows.Forms.Label
    Friend WithEvents txtKostenart As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblKostenstelle As System.Windows.Forms.Label
    Friend WithEvents txtKostenstelle As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblLstGruppe As System.Windows.Forms.Label
    Friend WithEvents cmbLstGruppe As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnMWST As System.Windows.Forms.Button
    Friend WithEvents btnLstGruppen As System.Windows.Forms.Button
    Friend WithEvents cbGesperrt As System.Windows.Forms.CheckBox
    Friend WithEvents cbSpesenpauschale As System.Windows.Forms.CheckBox
    Friend WithEvents lblAnsatzNr As System.Windows.Forms.Label
    Friend WithEvents txtAnsatzNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz1 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz2 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz3 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz3 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz4 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz4 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz5 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz5 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz6 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz6 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz7 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz7 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblAnsatz8 As System.Windows.Forms.Label
    Friend WithEvents txtAnsatz8 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblDeutsch As System.Windows.Forms.Label
    Friend WithEvents txtDeutsch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblFranzoesisch As System.Windows.Forms.Label
    Friend WithEvents txtFranzoesisch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblItalienisch As System.Windows.Forms.Label
    Friend WithEvents txtItalienisch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblEnglisch As System.Windows.Forms.Label
    Friend WithEvents txtEnglisch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnWaehrung As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTextKons As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblLeistungen = New System.Windows.Forms.Label()
        Me.txtSuche = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DataGridLeistungen = New System.Windows.Forms.DataGridView()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblBezeichnung = New System.Windows.Forms.Label()
        Me.txtBezeichnung = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEinheit = New System.Windows.Forms.Label()
        Me.txtEinheit = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblGruppe = New System.Windows.Forms.Label()
        Me.txtGruppe = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFaktor = New System.Windows.Forms.Label()
        Me.txtFaktor = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblIntern = New System.Windows.Forms.Label()
        Me.txtIntern = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblMWST = New System.Windows.Forms.Label()
        Me.cmbMWST = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblFibuKonto = New System.Windows.Forms.Label()
        Me.txtFibuKonto = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblKostenart = New System.Windows.Forms.Label()
        Me.txtKostenart = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblKostenstelle = New System.Windows.Forms.Label()
        Me.txtKostenstelle = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblLstGruppe = New System.Windows.Forms.Label()
        Me.cmbLstGruppe = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnMWST = New System.Windows.Forms.Button()
        Me.btnLstGruppen = New System.Windows.Forms.Button()
        Me.cbGesperrt = New System.Windows.Forms.CheckBox()
        Me.cbSpesenpauschale = New System.Windows.Forms.CheckBox()
        Me.lblAnsatzNr = New System.Windows.Forms.Label()
        Me.txtAnsatzNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz1 = New System.Windows.Forms.Label()
        Me.txtAnsatz1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz2 = New System.Windows.Forms.Label()
        Me.txtAnsatz2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz3 = New System.Windows.Forms.Label()
        Me.txtAnsatz3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz4 = New System.Windows.Forms.Label()
        Me.txtAnsatz4 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz5 = New System.Windows.Forms.Label()
        Me.txtAnsatz5 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz6 = New System.Windows.Forms.Label()
        Me.txtAnsatz6 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz7 = New System.Windows.Forms.Label()
        Me.txtAnsatz7 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblAnsatz8 = New System.Windows.Forms.Label()
        Me.txtAnsatz8 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblDeutsch = New System.Windows.Forms.Label()
        Me.txtDeutsch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblFranzoesisch = New System.Windows.Forms.Label()
        Me.txtFranzoesisch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblItalienisch = New System.Windows.Forms.Label()
        Me.txtItalienisch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblEnglisch = New System.Windows.Forms.Label()
        Me.txtEnglisch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnWaehrung = New Infragistics.Win.Misc.UltraButton()
        Me.btnTextKons = New Infragistics.Win.Misc.UltraButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.txtSuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridLeistungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFaktor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbMWST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFibuKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKostenart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKostenstelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbLstGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatzNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnsatz8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDeutsch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFranzoesisch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtItalienisch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEnglisch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(760, 540)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(752, 510)
        Me.TabPage1.TabIndex = 1
        Me.TabPage1.Text = "Übersicht"
        Me.TabControl1.Controls.Add(Me.TabPage1)
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(752, 510)
        Me.TabPage2.TabIndex = 2
        Me.TabPage2.Text = "Detail"
        Me.TabControl1.Controls.Add(Me.TabPage2)
        '
        'lblLeistungen
        '
        Me.lblLeistungen.Location = New System.Drawing.Point(8, 8)
        Me.lblLeistungen.Name = "lblLeistungen"
        Me.lblLeistungen.Size = New System.Drawing.Size(150, 20)
        Me.lblLeistungen.Text = "Suche Code / Bezeichnung"
        Me.lblLeistungen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage1.Controls.Add(Me.lblLeistungen)
        '
        'txtSuche
        '
        Me.txtSuche.Location = New System.Drawing.Point(160, 8)
        Me.txtSuche.Name = "txtSuche"
        Me.txtSuche.Size = New System.Drawing.Size(200, 21)
        Me.txtSuche.TabIndex = 3
        Me.TabPage1.Controls.Add(Me.txtSuche)
        '
        'DataGridLeistungen
        '
        Me.DataGridLeistungen.Location = New System.Drawing.Point(8, 38)
        Me.DataGridLeistungen.Name = "DataGridLeistungen"
        Me.DataGridLeistungen.Size = New System.Drawing.Size(736, 400)
        Me.DataGridLeistungen.TabIndex = 4
        Me.DataGridLeistungen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.Controls.Add(Me.DataGridLeistungen)
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnNeu.Location = New System.Drawing.Point(8, 450)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 5
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnDel.Location = New System.Drawing.Point(89, 450)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 6
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.Controls.Add(Me.btnDel)
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.Location = New System.Drawing.Point(170, 450)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.Controls.Add(Me.btnOK)
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose.Location = New System.Drawing.Point(251, 450)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 8
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TabPage1.Controls.Add(Me.btnClose)
        '
        'lblCode
        '
        Me.lblCode.Location = New System.Drawing.Point(10, 10)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(115, 20)
        Me.lblCode.Text = "Code"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblCode)
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(130, 10)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(80, 21)
        Me.txtCode.TabIndex = 9
        Me.txtCode.MaskInput = "nnnnnn"
        Me.txtCode.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.TabPage2.Controls.Add(Me.txtCode)
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.Location = New System.Drawing.Point(10, 37)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Size = New System.Drawing.Size(115, 20)
        Me.lblBezeichnung.Text = "Bezeichnung"
        Me.lblBezeichnung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblBezeichnung)
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.Location = New System.Drawing.Point(130, 37)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(250, 21)
        Me.txtBezeichnung.TabIndex = 10
        Me.txtBezeichnung.MaxLength = 50
        Me.TabPage2.Controls.Add(Me.txtBezeichnung)
        '
        'lblEinheit
        '
        Me.lblEinheit.Location = New System.Drawing.Point(10, 64)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(115, 20)
        Me.lblEinheit.Text = "Einheit"
        Me.lblEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblEinheit)
        '
        'txtEinheit
        '
        Me.txtEinheit.Location = New System.Drawing.Point(130, 64)
        Me.txtEinheit.Name = "txtEinheit"
        Me.txtEinheit.Size = New System.Drawing.Size(60, 21)
        Me.txtEinheit.TabIndex = 11
        Me.txtEinheit.MaxLength = 4
        Me.TabPage2.Controls.Add(Me.txtEinheit)
        '
        'lblGruppe
        '
        Me.lblGruppe.Location = New System.Drawing.Point(10, 91)
        Me.lblGruppe.Name = "lblGruppe"
        Me.lblGruppe.Size = New System.Drawing.Size(115, 20)
        Me.lblGruppe.Text = "Gruppe"
        Me.lblGruppe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblGruppe)
        '
        'txtGruppe
        '
        Me.txtGruppe.Location = New System.Drawing.Point(130, 91)
        Me.txtGruppe.Name = "txtGruppe"
        Me.txtGruppe.Size = New System.Drawing.Size(30, 21)
        Me.txtGruppe.TabIndex = 12
        Me.txtGruppe.MaxLength = 1
        Me.TabPage2.Controls.Add(Me.txtGruppe)
        '
        'lblFaktor
        '
        Me.lblFaktor.Location = New System.Drawing.Point(10, 118)
        Me.lblFaktor.Name = "lblFaktor"
        Me.lblFaktor.Size = New System.Drawing.Size(115, 20)
        Me.lblFaktor.Text = "Faktor"
        Me.lblFaktor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblFaktor)
        '
        'txtFaktor
        '
        Me.txtFaktor.Location = New System.Drawing.Point(130, 118)
        Me.txtFaktor.Name = "txtFaktor"
        Me.txtFaktor.Size = New System.Drawing.Size(80, 21)
        Me.txtFaktor.TabIndex = 13
        Me.txtFaktor.MaskInput = "{LOC}nnn.nnnn"
        Me.txtFaktor.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtFaktor)
        '
        'lblIntern
        '
        Me.lblIntern.Location = New System.Drawing.Point(10, 145)
        Me.lblIntern.Name = "lblIntern"
        Me.lblIntern.Size = New System.Drawing.Size(115, 20)
        Me.lblIntern.Text = "Intern"
        Me.lblIntern.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblIntern)
        '
        'txtIntern
        '
        Me.txtIntern.Location = New System.Drawing.Point(130, 145)
        Me.txtIntern.Name = "txtIntern"
        Me.txtIntern.Size = New System.Drawing.Size(80, 21)
        Me.txtIntern.TabIndex = 14
        Me.txtIntern.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtIntern.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtIntern)
        '
        'lblMWST
        '
        Me.lblMWST.Location = New System.Drawing.Point(10, 172)
        Me.lblMWST.Name = "lblMWST"
        Me.lblMWST.Size = New System.Drawing.Size(115, 20)
        Me.lblMWST.Text = "MWST"
        Me.lblMWST.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblMWST)
        '
        'cmbMWST
        '
        Me.cmbMWST.Location = New System.Drawing.Point(130, 172)
        Me.cmbMWST.Name = "cmbMWST"
        Me.cmbMWST.Size = New System.Drawing.Size(200, 21)
        Me.cmbMWST.TabIndex = 15
        Me.TabPage2.Controls.Add(Me.cmbMWST)
        '
        'lblFibuKonto
        '
        Me.lblFibuKonto.Location = New System.Drawing.Point(10, 199)
        Me.lblFibuKonto.Name = "lblFibuKonto"
        Me.lblFibuKonto.Size = New System.Drawing.Size(115, 20)
        Me.lblFibuKonto.Text = "Fibukonto"
        Me.lblFibuKonto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblFibuKonto)
        '
        'txtFibuKonto
        '
        Me.txtFibuKonto.Location = New System.Drawing.Point(130, 199)
        Me.txtFibuKonto.Name = "txtFibuKonto"
        Me.txtFibuKonto.Size = New System.Drawing.Size(80, 21)
        Me.txtFibuKonto.TabIndex = 16
        Me.txtFibuKonto.MaskInput = "nnnnnn"
        Me.txtFibuKonto.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.TabPage2.Controls.Add(Me.txtFibuKonto)
        '
        'lblKostenart
        '
        Me.lblKostenart.Location = New System.Drawing.Point(10, 226)
        Me.lblKostenart.Name = "lblKostenart"
        Me.lblKostenart.Size = New System.Drawing.Size(115, 20)
        Me.lblKostenart.Text = "Kostenart"
        Me.lblKostenart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblKostenart)
        '
        'txtKostenart
        '
        Me.txtKostenart.Location = New System.Drawing.Point(130, 226)
        Me.txtKostenart.Name = "txtKostenart"
        Me.txtKostenart.Size = New System.Drawing.Size(80, 21)
        Me.txtKostenart.TabIndex = 17
        Me.txtKostenart.MaskInput = "nnnnnn"
        Me.txtKostenart.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.TabPage2.Controls.Add(Me.txtKostenart)
        '
        'lblKostenstelle
        '
        Me.lblKostenstelle.Location = New System.Drawing.Point(10, 253)
        Me.lblKostenstelle.Name = "lblKostenstelle"
        Me.lblKostenstelle.Size = New System.Drawing.Size(115, 20)
        Me.lblKostenstelle.Text = "Kostenstelle"
        Me.lblKostenstelle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblKostenstelle)
        '
        'txtKostenstelle
        '
        Me.txtKostenstelle.Location = New System.Drawing.Point(130, 253)
        Me.txtKostenstelle.Name = "txtKostenstelle"
        Me.txtKostenstelle.Size = New System.Drawing.Size(80, 21)
        Me.txtKostenstelle.TabIndex = 18
        Me.txtKostenstelle.MaskInput = "nnnnnn"
        Me.txtKostenstelle.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.TabPage2.Controls.Add(Me.txtKostenstelle)
        '
        'lblLstGruppe
        '
        Me.lblLstGruppe.Location = New System.Drawing.Point(10, 280)
        Me.lblLstGruppe.Name = "lblLstGruppe"
        Me.lblLstGruppe.Size = New System.Drawing.Size(115, 20)
        Me.lblLstGruppe.Text = "Leistungsgruppe"
        Me.lblLstGruppe.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblLstGruppe)
        '
        'cmbLstGruppe
        '
        Me.cmbLstGruppe.Location = New System.Drawing.Point(130, 280)
        Me.cmbLstGruppe.Name = "cmbLstGruppe"
        Me.cmbLstGruppe.Size = New System.Drawing.Size(200, 21)
        Me.cmbLstGruppe.TabIndex = 19
        Me.TabPage2.Controls.Add(Me.cmbLstGruppe)
        '
        'btnMWST
        '
        Me.btnMWST.Location = New System.Drawing.Point(335, 172)
        Me.btnMWST.Name = "btnMWST"
        Me.btnMWST.Size = New System.Drawing.Size(25, 21)
        Me.btnMWST.TabIndex = 20
        Me.btnMWST.Text = "..."
        Me.TabPage2.Controls.Add(Me.btnMWST)
        '
        'btnLstGruppen
        '
        Me.btnLstGruppen.Location = New System.Drawing.Point(335, 280)
        Me.btnLstGruppen.Name = "btnLstGruppen"
        Me.btnLstGruppen.Size = New System.Drawing.Size(25, 21)
        Me.btnLstGruppen.TabIndex = 21
        Me.btnLstGruppen.Text = "..."
        Me.TabPage2.Controls.Add(Me.btnLstGruppen)
        '
        'cbGesperrt
        '
        Me.cbGesperrt.Location = New System.Drawing.Point(130, 307)
        Me.cbGesperrt.Name = "cbGesperrt"
        Me.cbGesperrt.Size = New System.Drawing.Size(200, 20)
        Me.cbGesperrt.TabIndex = 22
        Me.cbGesperrt.Text = "gesperrt"
        Me.cbGesperrt.UseVisualStyleBackColor = True
        Me.TabPage2.Controls.Add(Me.cbGesperrt)
        '
        'cbSpesenpauschale
        '
        Me.cbSpesenpauschale.Location = New System.Drawing.Point(130, 332)
        Me.cbSpesenpauschale.Name = "cbSpesenpauschale"
        Me.cbSpesenpauschale.Size = New System.Drawing.Size(220, 20)
        Me.cbSpesenpauschale.TabIndex = 23
        Me.cbSpesenpauschale.Text = "für Spesenpauschale"
        Me.cbSpesenpauschale.UseVisualStyleBackColor = True
        Me.TabPage2.Controls.Add(Me.cbSpesenpauschale)
        '
        'lblAnsatzNr
        '
        Me.lblAnsatzNr.Location = New System.Drawing.Point(400, 10)
        Me.lblAnsatzNr.Name = "lblAnsatzNr"
        Me.lblAnsatzNr.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatzNr.Text = "Ansatz-Nr."
        Me.lblAnsatzNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatzNr)
        '
        'txtAnsatzNr
        '
        Me.txtAnsatzNr.Location = New System.Drawing.Point(520, 10)
        Me.txtAnsatzNr.Name = "txtAnsatzNr"
        Me.txtAnsatzNr.Size = New System.Drawing.Size(50, 21)
        Me.txtAnsatzNr.TabIndex = 24
        Me.txtAnsatzNr.MaskInput = "n"
        Me.txtAnsatzNr.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Integer]
        Me.txtAnsatzNr.MinValue = 1
        Me.txtAnsatzNr.MaxValue = 8
        Me.TabPage2.Controls.Add(Me.txtAnsatzNr)
        '
        'lblAnsatz1
        '
        Me.lblAnsatz1.Location = New System.Drawing.Point(400, 37)
        Me.lblAnsatz1.Name = "lblAnsatz1"
        Me.lblAnsatz1.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz1.Text = "Stundenansatz 1"
        Me.lblAnsatz1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz1)
        '
        'txtAnsatz1
        '
        Me.txtAnsatz1.Location = New System.Drawing.Point(520, 37)
        Me.txtAnsatz1.Name = "txtAnsatz1"
        Me.txtAnsatz1.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz1.TabIndex = 25
        Me.txtAnsatz1.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz1)
        '
        'lblAnsatz2
        '
        Me.lblAnsatz2.Location = New System.Drawing.Point(400, 64)
        Me.lblAnsatz2.Name = "lblAnsatz2"
        Me.lblAnsatz2.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz2.Text = "Stundenansatz 2"
        Me.lblAnsatz2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz2)
        '
        'txtAnsatz2
        '
        Me.txtAnsatz2.Location = New System.Drawing.Point(520, 64)
        Me.txtAnsatz2.Name = "txtAnsatz2"
        Me.txtAnsatz2.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz2.TabIndex = 26
        Me.txtAnsatz2.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz2)
        '
        'lblAnsatz3
        '
        Me.lblAnsatz3.Location = New System.Drawing.Point(400, 91)
        Me.lblAnsatz3.Name = "lblAnsatz3"
        Me.lblAnsatz3.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz3.Text = "Stundenansatz 3"
        Me.lblAnsatz3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz3)
        '
        'txtAnsatz3
        '
        Me.txtAnsatz3.Location = New System.Drawing.Point(520, 91)
        Me.txtAnsatz3.Name = "txtAnsatz3"
        Me.txtAnsatz3.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz3.TabIndex = 27
        Me.txtAnsatz3.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz3)
        '
        'lblAnsatz4
        '
        Me.lblAnsatz4.Location = New System.Drawing.Point(400, 118)
        Me.lblAnsatz4.Name = "lblAnsatz4"
        Me.lblAnsatz4.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz4.Text = "Stundenansatz 4"
        Me.lblAnsatz4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz4)
        '
        'txtAnsatz4
        '
        Me.txtAnsatz4.Location = New System.Drawing.Point(520, 118)
        Me.txtAnsatz4.Name = "txtAnsatz4"
        Me.txtAnsatz4.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz4.TabIndex = 28
        Me.txtAnsatz4.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz4)
        '
        'lblAnsatz5
        '
        Me.lblAnsatz5.Location = New System.Drawing.Point(400, 145)
        Me.lblAnsatz5.Name = "lblAnsatz5"
        Me.lblAnsatz5.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz5.Text = "Stundenansatz 5"
        Me.lblAnsatz5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz5)
        '
        'txtAnsatz5
        '
        Me.txtAnsatz5.Location = New System.Drawing.Point(520, 145)
        Me.txtAnsatz5.Name = "txtAnsatz5"
        Me.txtAnsatz5.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz5.TabIndex = 29
        Me.txtAnsatz5.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz5)
        '
        'lblAnsatz6
        '
        Me.lblAnsatz6.Location = New System.Drawing.Point(400, 172)
        Me.lblAnsatz6.Name = "lblAnsatz6"
        Me.lblAnsatz6.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz6.Text = "Stundenansatz 6"
        Me.lblAnsatz6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz6)
        '
        'txtAnsatz6
        '
        Me.txtAnsatz6.Location = New System.Drawing.Point(520, 172)
        Me.txtAnsatz6.Name = "txtAnsatz6"
        Me.txtAnsatz6.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz6.TabIndex = 30
        Me.txtAnsatz6.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz6.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz6)
        '
        'lblAnsatz7
        '
        Me.lblAnsatz7.Location = New System.Drawing.Point(400, 199)
        Me.lblAnsatz7.Name = "lblAnsatz7"
        Me.lblAnsatz7.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz7.Text = "Stundenansatz 7"
        Me.lblAnsatz7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz7)
        '
        'txtAnsatz7
        '
        Me.txtAnsatz7.Location = New System.Drawing.Point(520, 199)
        Me.txtAnsatz7.Name = "txtAnsatz7"
        Me.txtAnsatz7.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz7.TabIndex = 31
        Me.txtAnsatz7.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz7.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz7)
        '
        'lblAnsatz8
        '
        Me.lblAnsatz8.Location = New System.Drawing.Point(400, 226)
        Me.lblAnsatz8.Name = "lblAnsatz8"
        Me.lblAnsatz8.Size = New System.Drawing.Size(115, 20)
        Me.lblAnsatz8.Text = "Stundenansatz 8"
        Me.lblAnsatz8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblAnsatz8)
        '
        'txtAnsatz8
        '
        Me.txtAnsatz8.Location = New System.Drawing.Point(520, 226)
        Me.txtAnsatz8.Name = "txtAnsatz8"
        Me.txtAnsatz8.Size = New System.Drawing.Size(100, 21)
        Me.txtAnsatz8.TabIndex = 32
        Me.txtAnsatz8.MaskInput = "{LOC}-nnnnnn.nn"
        Me.txtAnsatz8.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.TabPage2.Controls.Add(Me.txtAnsatz8)
        '
        'lblDeutsch
        '
        Me.lblDeutsch.Location = New System.Drawing.Point(10, 365)
        Me.lblDeutsch.Name = "lblDeutsch"
        Me.lblDeutsch.Size = New System.Drawing.Size(115, 20)
        Me.lblDeutsch.Text = "Deutsch"
        Me.lblDeutsch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblDeutsch)
        '
        'txtDeutsch
        '
        Me.txtDeutsch.Location = New System.Drawing.Point(130, 365)
        Me.txtDeutsch.Name = "txtDeutsch"
        Me.txtDeutsch.Size = New System.Drawing.Size(600, 21)
        Me.txtDeutsch.TabIndex = 33
        Me.txtDeutsch.MaxLength = 100
        Me.TabPage2.Controls.Add(Me.txtDeutsch)
        '
        'lblFranzoesisch
        '
        Me.lblFranzoesisch.Location = New System.Drawing.Point(10, 392)
        Me.lblFranzoesisch.Name = "lblFranzoesisch"
        Me.lblFranzoesisch.Size = New System.Drawing.Size(115, 20)
        Me.lblFranzoesisch.Text = "Französisch"
        Me.lblFranzoesisch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblFranzoesisch)
        '
        'txtFranzoesisch
        '
        Me.txtFranzoesisch.Location = New System.Drawing.Point(130, 392)
        Me.txtFranzoesisch.Name = "txtFranzoesisch"
        Me.txtFranzoesisch.Size = New System.Drawing.Size(600, 21)
        Me.txtFranzoesisch.TabIndex = 34
        Me.txtFranzoesisch.MaxLength = 100
        Me.TabPage2.Controls.Add(Me.txtFranzoesisch)
        '
        'lblItalienisch
        '
        Me.lblItalienisch.Location = New System.Drawing.Point(10, 419)
        Me.lblItalienisch.Name = "lblItalienisch"
        Me.lblItalienisch.Size = New System.Drawing.Size(115, 20)
        Me.lblItalienisch.Text = "Italienisch"
        Me.lblItalienisch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblItalienisch)
        '
        'txtItalienisch
        '
        Me.txtItalienisch.Location = New System.Drawing.Point(130, 419)
        Me.txtItalienisch.Name = "txtItalienisch"
        Me.txtItalienisch.Size = New System.Drawing.Size(600, 21)
        Me.txtItalienisch.TabIndex = 35
        Me.txtItalienisch.MaxLength = 100
        Me.TabPage2.Controls.Add(Me.txtItalienisch)
        '
        'lblEnglisch
        '
        Me.lblEnglisch.Location = New System.Drawing.Point(10, 446)
        Me.lblEnglisch.Name = "lblEnglisch"
        Me.lblEnglisch.Size = New System.Drawing.Size(115, 20)
        Me.lblEnglisch.Text = "Englisch"
        Me.lblEnglisch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TabPage2.Controls.Add(Me.lblEnglisch)
        '
        'txtEnglisch
        '
        Me.txtEnglisch.Location = New System.Drawing.Point(130, 446)
        Me.txtEnglisch.Name = "txtEnglisch"
        Me.txtEnglisch.Size = New System.Drawing.Size(600, 21)
        Me.txtEnglisch.TabIndex = 36
        Me.txtEnglisch.MaxLength = 100
        Me.TabPage2.Controls.Add(Me.txtEnglisch)
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnNeu1.Location = New System.Drawing.Point(8, 475)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 37
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnDelete1.Location = New System.Drawing.Point(89, 475)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 38
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnClose1.Location = New System.Drawing.Point(170, 475)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 39
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.TabPage2.Controls.Add(Me.btnClose1)
        '
        'btnWaehrung
        '
        Me.btnWaehrung.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnWaehrung.Location = New System.Drawing.Point(400, 475)
        Me.btnWaehrung.Name = "btnWaehrung"
        Me.btnWaehrung.Size = New System.Drawing.Size(110, 23)
        Me.btnWaehrung.TabIndex = 40
        Me.btnWaehrung.Text = "&Währungen"
        Me.btnWaehrung.UseAppStyling = False
        Me.TabPage2.Controls.Add(Me.btnWaehrung)
        '
        'btnTextKons
        '
        Me.btnTextKons.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnTextKons.Location = New System.Drawing.Point(516, 475)
        Me.btnTextKons.Name = "btnTextKons"
        Me.btnTextKons.Size = New System.Drawing.Size(110, 23)
        Me.btnTextKons.TabIndex = 41
        Me.btnTextKons.Text = "&Textkonserven"
        Me.btnTextKons.UseAppStyling = False
        Me.TabPage2.Controls.Add(Me.btnTextKons)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 540)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(760, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 17)
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(250, 17)
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 17)
        '
        'frmLeistungen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(760, 562)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.HelpButton = True
        Me.Name = "frmLeistungen"
        Me.Text = "Leistungen bearbeiten"
        CType(Me.txtSuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridLeistungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFaktor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMWST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFibuKonto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKostenart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKostenstelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbLstGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatzNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnsatz8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDeutsch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFranzoesisch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtItalienisch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEnglisch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
