<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMitarbeiterSollIst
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMitarbeiterSollIst))
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtGJahr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSollZeit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.uneAnstellung = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneFerien = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneFerienVJ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneFerienTotal = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneGleitzeitVJ = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneAnstellung1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uneAnstellung2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uneAnstellung3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uneAnstellung4 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.uneAnstellung5 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.uneAnstellung6 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.uneAnstellung7 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.uneAnstellung8 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.uneAnstellung9 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.uneAnstellung10 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.uneAnstellung11 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.uneAnstellung12 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        CType(Me.txtGJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSollZeit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.uneAnstellung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFerien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFerienVJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneFerienTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneGleitzeitVJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnstellung12, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 399)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 20)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Ferien Std."
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 474)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(142, 20)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Gleitzeit Vorjahr Std."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 424)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Ferien Vorjahr Std."
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(130, 20)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Jahresanstellung in %"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 500)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(175, 20)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Sollzeit (gemäss Arbeitsvertrag)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGJahr
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtGJahr.Appearance = Appearance1
        Me.txtGJahr.BackColor = System.Drawing.SystemColors.Window
        Me.txtGJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtGJahr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGJahr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtGJahr.Location = New System.Drawing.Point(201, 49)
        Me.txtGJahr.MaxLength = 10
        Me.txtGJahr.Name = "txtGJahr"
        Me.txtGJahr.Size = New System.Drawing.Size(64, 19)
        Me.txtGJahr.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Geschäftsjahr"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 449)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Total Ferien Std."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSollZeit
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbSollZeit.Appearance = Appearance2
        Me.cmbSollZeit.BackColor = System.Drawing.SystemColors.Window
        Me.cmbSollZeit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbSollZeit.Location = New System.Drawing.Point(201, 500)
        Me.cmbSollZeit.Name = "cmbSollZeit"
        Me.cmbSollZeit.Size = New System.Drawing.Size(104, 19)
        Me.cmbSollZeit.TabIndex = 18
        Me.cmbSollZeit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 534)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(404, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 289
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSpeichern.Location = New System.Drawing.Point(201, 12)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 19
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(282, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 20
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uneAnstellung
        '
        Me.uneAnstellung.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung.Location = New System.Drawing.Point(201, 74)
        Me.uneAnstellung.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung.Name = "uneAnstellung"
        Me.uneAnstellung.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung.PromptChar = " "c
        Me.uneAnstellung.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung.TabIndex = 1
        Me.uneAnstellung.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneFerien
        '
        Me.uneFerien.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFerien.Location = New System.Drawing.Point(201, 400)
        Me.uneFerien.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneFerien.Name = "uneFerien"
        Me.uneFerien.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFerien.PromptChar = " "c
        Me.uneFerien.Size = New System.Drawing.Size(64, 19)
        Me.uneFerien.TabIndex = 14
        Me.uneFerien.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneFerienVJ
        '
        Me.uneFerienVJ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFerienVJ.Location = New System.Drawing.Point(201, 425)
        Me.uneFerienVJ.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneFerienVJ.Name = "uneFerienVJ"
        Me.uneFerienVJ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFerienVJ.PromptChar = " "c
        Me.uneFerienVJ.Size = New System.Drawing.Size(64, 19)
        Me.uneFerienVJ.TabIndex = 15
        Me.uneFerienVJ.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneFerienTotal
        '
        Me.uneFerienTotal.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFerienTotal.Enabled = False
        Me.uneFerienTotal.Location = New System.Drawing.Point(201, 450)
        Me.uneFerienTotal.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneFerienTotal.Name = "uneFerienTotal"
        Me.uneFerienTotal.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneFerienTotal.PromptChar = " "c
        Me.uneFerienTotal.Size = New System.Drawing.Size(64, 19)
        Me.uneFerienTotal.TabIndex = 16
        Me.uneFerienTotal.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneGleitzeitVJ
        '
        Me.uneGleitzeitVJ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneGleitzeitVJ.Location = New System.Drawing.Point(201, 475)
        Me.uneGleitzeitVJ.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneGleitzeitVJ.Name = "uneGleitzeitVJ"
        Me.uneGleitzeitVJ.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneGleitzeitVJ.PromptChar = " "c
        Me.uneGleitzeitVJ.Size = New System.Drawing.Size(64, 19)
        Me.uneGleitzeitVJ.TabIndex = 17
        Me.uneGleitzeitVJ.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneAnstellung1
        '
        Me.uneAnstellung1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung1.Location = New System.Drawing.Point(114, 101)
        Me.uneAnstellung1.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung1.Name = "uneAnstellung1"
        Me.uneAnstellung1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung1.PromptChar = " "c
        Me.uneAnstellung1.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung1.TabIndex = 2
        Me.uneAnstellung1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 20)
        Me.Label3.TabIndex = 291
        Me.Label3.Text = "Januar"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(30, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 20)
        Me.Label4.TabIndex = 293
        Me.Label4.Text = "Februar"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung2
        '
        Me.uneAnstellung2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung2.Location = New System.Drawing.Point(114, 126)
        Me.uneAnstellung2.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung2.Name = "uneAnstellung2"
        Me.uneAnstellung2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung2.PromptChar = " "c
        Me.uneAnstellung2.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung2.TabIndex = 3
        Me.uneAnstellung2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(30, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 20)
        Me.Label5.TabIndex = 295
        Me.Label5.Text = "März"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung3
        '
        Me.uneAnstellung3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung3.Location = New System.Drawing.Point(114, 151)
        Me.uneAnstellung3.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung3.Name = "uneAnstellung3"
        Me.uneAnstellung3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung3.PromptChar = " "c
        Me.uneAnstellung3.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung3.TabIndex = 4
        Me.uneAnstellung3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(30, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 20)
        Me.Label6.TabIndex = 297
        Me.Label6.Text = "April"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung4
        '
        Me.uneAnstellung4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung4.Location = New System.Drawing.Point(114, 176)
        Me.uneAnstellung4.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung4.Name = "uneAnstellung4"
        Me.uneAnstellung4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung4.PromptChar = " "c
        Me.uneAnstellung4.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung4.TabIndex = 5
        Me.uneAnstellung4.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 200)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 20)
        Me.Label12.TabIndex = 299
        Me.Label12.Text = "Mai"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung5
        '
        Me.uneAnstellung5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung5.Location = New System.Drawing.Point(114, 201)
        Me.uneAnstellung5.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung5.Name = "uneAnstellung5"
        Me.uneAnstellung5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung5.PromptChar = " "c
        Me.uneAnstellung5.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung5.TabIndex = 6
        Me.uneAnstellung5.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(30, 225)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 20)
        Me.Label13.TabIndex = 301
        Me.Label13.Text = "Juni"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung6
        '
        Me.uneAnstellung6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung6.Location = New System.Drawing.Point(114, 226)
        Me.uneAnstellung6.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung6.Name = "uneAnstellung6"
        Me.uneAnstellung6.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung6.PromptChar = " "c
        Me.uneAnstellung6.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung6.TabIndex = 7
        Me.uneAnstellung6.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(30, 250)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 20)
        Me.Label14.TabIndex = 303
        Me.Label14.Text = "Juli"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung7
        '
        Me.uneAnstellung7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung7.Location = New System.Drawing.Point(114, 251)
        Me.uneAnstellung7.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung7.Name = "uneAnstellung7"
        Me.uneAnstellung7.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung7.PromptChar = " "c
        Me.uneAnstellung7.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung7.TabIndex = 8
        Me.uneAnstellung7.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(30, 275)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(78, 20)
        Me.Label15.TabIndex = 305
        Me.Label15.Text = "August"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung8
        '
        Me.uneAnstellung8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung8.Location = New System.Drawing.Point(114, 276)
        Me.uneAnstellung8.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung8.Name = "uneAnstellung8"
        Me.uneAnstellung8.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung8.PromptChar = " "c
        Me.uneAnstellung8.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung8.TabIndex = 9
        Me.uneAnstellung8.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(30, 300)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(78, 20)
        Me.Label16.TabIndex = 307
        Me.Label16.Text = "September"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung9
        '
        Me.uneAnstellung9.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung9.Location = New System.Drawing.Point(114, 301)
        Me.uneAnstellung9.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung9.Name = "uneAnstellung9"
        Me.uneAnstellung9.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung9.PromptChar = " "c
        Me.uneAnstellung9.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung9.TabIndex = 10
        Me.uneAnstellung9.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(30, 325)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(78, 20)
        Me.Label17.TabIndex = 309
        Me.Label17.Text = "Oktober"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung10
        '
        Me.uneAnstellung10.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung10.Location = New System.Drawing.Point(114, 326)
        Me.uneAnstellung10.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung10.Name = "uneAnstellung10"
        Me.uneAnstellung10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung10.PromptChar = " "c
        Me.uneAnstellung10.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung10.TabIndex = 11
        Me.uneAnstellung10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(30, 350)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(78, 20)
        Me.Label18.TabIndex = 311
        Me.Label18.Text = "November"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung11
        '
        Me.uneAnstellung11.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung11.Location = New System.Drawing.Point(114, 351)
        Me.uneAnstellung11.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung11.Name = "uneAnstellung11"
        Me.uneAnstellung11.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung11.PromptChar = " "c
        Me.uneAnstellung11.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung11.TabIndex = 12
        Me.uneAnstellung11.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(30, 375)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 20)
        Me.Label19.TabIndex = 313
        Me.Label19.Text = "Dezember"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneAnstellung12
        '
        Me.uneAnstellung12.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnstellung12.Location = New System.Drawing.Point(114, 376)
        Me.uneAnstellung12.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneAnstellung12.Name = "uneAnstellung12"
        Me.uneAnstellung12.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneAnstellung12.PromptChar = " "c
        Me.uneAnstellung12.Size = New System.Drawing.Size(64, 19)
        Me.uneAnstellung12.TabIndex = 13
        Me.uneAnstellung12.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(184, 104)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(15, 13)
        Me.Label20.TabIndex = 314
        Me.Label20.Text = "%"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(271, 77)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(15, 13)
        Me.Label21.TabIndex = 315
        Me.Label21.Text = "%"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(184, 129)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(15, 13)
        Me.Label22.TabIndex = 316
        Me.Label22.Text = "%"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(184, 154)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(15, 13)
        Me.Label23.TabIndex = 317
        Me.Label23.Text = "%"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(184, 179)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(15, 13)
        Me.Label24.TabIndex = 318
        Me.Label24.Text = "%"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(184, 204)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(15, 13)
        Me.Label25.TabIndex = 319
        Me.Label25.Text = "%"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(184, 229)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(15, 13)
        Me.Label26.TabIndex = 320
        Me.Label26.Text = "%"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(184, 254)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(15, 13)
        Me.Label27.TabIndex = 321
        Me.Label27.Text = "%"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(184, 379)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(15, 13)
        Me.Label28.TabIndex = 322
        Me.Label28.Text = "%"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(184, 354)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(15, 13)
        Me.Label29.TabIndex = 323
        Me.Label29.Text = "%"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(184, 329)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(15, 13)
        Me.Label30.TabIndex = 324
        Me.Label30.Text = "%"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(184, 304)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(15, 13)
        Me.Label31.TabIndex = 325
        Me.Label31.Text = "%"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(184, 279)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(15, 13)
        Me.Label32.TabIndex = 326
        Me.Label32.Text = "%"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMitarbeiterSollIst
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(404, 556)
        Me.Controls.Add(Me.Label32)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.uneAnstellung12)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.uneAnstellung11)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.uneAnstellung10)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.uneAnstellung9)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.uneAnstellung8)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.uneAnstellung7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.uneAnstellung6)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.uneAnstellung5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.uneAnstellung4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.uneAnstellung3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uneAnstellung2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uneAnstellung1)
        Me.Controls.Add(Me.uneGleitzeitVJ)
        Me.Controls.Add(Me.uneFerienTotal)
        Me.Controls.Add(Me.uneFerienVJ)
        Me.Controls.Add(Me.uneFerien)
        Me.Controls.Add(Me.uneAnstellung)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGJahr)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbSollZeit)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(380, 590)
        Me.Name = "frmMitarbeiterSollIst"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mitarbeiter Sollzeiten"
        CType(Me.txtGJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSollZeit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.uneAnstellung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFerien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFerienVJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneFerienTotal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneGleitzeitVJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnstellung12, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbSollZeit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtGJahr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uneAnstellung As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneFerien As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneFerienVJ As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneFerienTotal As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneGleitzeitVJ As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneAnstellung1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung3 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung4 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung5 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung6 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung7 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung8 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung9 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung10 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung11 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents uneAnstellung12 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
End Class
