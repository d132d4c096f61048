<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSollzeit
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSollzeit))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.txtCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneMonat1 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat2 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat3 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat4 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat5 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat6 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat7 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat8 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat9 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat10 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat11 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneMonat12 = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneTotal = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cbSollZeitGesperrt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonat12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTotal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.cbSollZeitGesperrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Code"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Januar"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 20)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Februar"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 136)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 20)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "März"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 20)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "April"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 208)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 20)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Juni"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 20)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Mai"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 232)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 20)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Juli"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 256)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 20)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "August"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(16, 280)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 20)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "September"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 304)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 20)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Oktober"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(16, 328)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 20)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "November"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 352)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 20)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Dezember"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 376)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 20)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "Total"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSpeichern.Location = New System.Drawing.Point(120, 12)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 15
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(201, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 16
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtCode
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCode.Appearance = Appearance1
        Me.txtCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtCode.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtCode.Location = New System.Drawing.Point(120, 57)
        Me.txtCode.MaxLength = 10
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(75, 19)
        Me.txtCode.TabIndex = 0
        '
        'uneMonat1
        '
        Me.uneMonat1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat1.Location = New System.Drawing.Point(120, 87)
        Me.uneMonat1.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat1.Name = "uneMonat1"
        Me.uneMonat1.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat1.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat1.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat1.TabIndex = 1
        Me.uneMonat1.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat2
        '
        Me.uneMonat2.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat2.Location = New System.Drawing.Point(120, 112)
        Me.uneMonat2.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat2.Name = "uneMonat2"
        Me.uneMonat2.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat2.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat2.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat2.TabIndex = 2
        Me.uneMonat2.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat3
        '
        Me.uneMonat3.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat3.Location = New System.Drawing.Point(120, 136)
        Me.uneMonat3.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat3.Name = "uneMonat3"
        Me.uneMonat3.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat3.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat3.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat3.TabIndex = 3
        Me.uneMonat3.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat4
        '
        Me.uneMonat4.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat4.Location = New System.Drawing.Point(120, 161)
        Me.uneMonat4.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat4.Name = "uneMonat4"
        Me.uneMonat4.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat4.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat4.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat4.TabIndex = 4
        Me.uneMonat4.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat5
        '
        Me.uneMonat5.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat5.Location = New System.Drawing.Point(120, 185)
        Me.uneMonat5.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat5.Name = "uneMonat5"
        Me.uneMonat5.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat5.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat5.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat5.TabIndex = 5
        Me.uneMonat5.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat6
        '
        Me.uneMonat6.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat6.Location = New System.Drawing.Point(120, 209)
        Me.uneMonat6.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat6.Name = "uneMonat6"
        Me.uneMonat6.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat6.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat6.TabIndex = 6
        Me.uneMonat6.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat7
        '
        Me.uneMonat7.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat7.Location = New System.Drawing.Point(120, 233)
        Me.uneMonat7.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat7.Name = "uneMonat7"
        Me.uneMonat7.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat7.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat7.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat7.TabIndex = 7
        Me.uneMonat7.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat8
        '
        Me.uneMonat8.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat8.Location = New System.Drawing.Point(120, 257)
        Me.uneMonat8.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat8.Name = "uneMonat8"
        Me.uneMonat8.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat8.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat8.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat8.TabIndex = 8
        Me.uneMonat8.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat9
        '
        Me.uneMonat9.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat9.Location = New System.Drawing.Point(120, 281)
        Me.uneMonat9.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat9.Name = "uneMonat9"
        Me.uneMonat9.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat9.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat9.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat9.TabIndex = 9
        Me.uneMonat9.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat10
        '
        Me.uneMonat10.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat10.Location = New System.Drawing.Point(120, 305)
        Me.uneMonat10.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat10.Name = "uneMonat10"
        Me.uneMonat10.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat10.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat10.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat10.TabIndex = 10
        Me.uneMonat10.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat11
        '
        Me.uneMonat11.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat11.Location = New System.Drawing.Point(120, 329)
        Me.uneMonat11.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat11.Name = "uneMonat11"
        Me.uneMonat11.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat11.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat11.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat11.TabIndex = 11
        Me.uneMonat11.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneMonat12
        '
        Me.uneMonat12.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonat12.Location = New System.Drawing.Point(120, 353)
        Me.uneMonat12.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneMonat12.Name = "uneMonat12"
        Me.uneMonat12.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneMonat12.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneMonat12.Size = New System.Drawing.Size(75, 19)
        Me.uneMonat12.TabIndex = 12
        Me.uneMonat12.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneTotal
        '
        Me.uneTotal.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneTotal.Enabled = False
        Me.uneTotal.Location = New System.Drawing.Point(120, 377)
        Me.uneTotal.MaskInput = "{LOC}-nnn,nnn.nn"
        Me.uneTotal.Name = "uneTotal"
        Me.uneTotal.NumericType = Infragistics.Win.UltraWinEditors.NumericType.[Double]
        Me.uneTotal.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneTotal.Size = New System.Drawing.Size(75, 19)
        Me.uneTotal.TabIndex = 13
        Me.uneTotal.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 456)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(384, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 290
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
        'cbSollZeitGesperrt
        '
        Me.cbSollZeitGesperrt.Location = New System.Drawing.Point(201, 56)
        Me.cbSollZeitGesperrt.Name = "cbSollZeitGesperrt"
        Me.cbSollZeitGesperrt.Size = New System.Drawing.Size(120, 20)
        Me.cbSollZeitGesperrt.TabIndex = 14
        Me.cbSollZeitGesperrt.Text = "Soll-Zeit sperren"
        Me.cbSollZeitGesperrt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmSollzeit
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(384, 478)
        Me.Controls.Add(Me.cbSollZeitGesperrt)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.uneTotal)
        Me.Controls.Add(Me.uneMonat12)
        Me.Controls.Add(Me.uneMonat11)
        Me.Controls.Add(Me.uneMonat10)
        Me.Controls.Add(Me.uneMonat9)
        Me.Controls.Add(Me.uneMonat8)
        Me.Controls.Add(Me.uneMonat7)
        Me.Controls.Add(Me.uneMonat6)
        Me.Controls.Add(Me.uneMonat5)
        Me.Controls.Add(Me.uneMonat4)
        Me.Controls.Add(Me.uneMonat3)
        Me.Controls.Add(Me.uneMonat2)
        Me.Controls.Add(Me.uneMonat1)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSollzeit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Soll-Zeiten bearbeiten"
        CType(Me.txtCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonat12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.cbSollZeitGesperrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbSollZeitGesperrt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneMonat1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat3 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat4 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat5 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat6 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat7 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat8 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat9 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat10 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat11 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneMonat12 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneTotal As Infragistics.Win.UltraWinEditors.UltraNumericEditor
End Class
