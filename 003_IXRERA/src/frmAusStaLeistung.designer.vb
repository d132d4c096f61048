<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusStaLeistung
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbUeber As System.Windows.Forms.RadioButton
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbGesperrt As System.Windows.Forms.CheckBox
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonLst As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents rbStdAnsaetze As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusStaLeistung))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbStdAnsaetze = New System.Windows.Forms.RadioButton()
        Me.rbUeber = New System.Windows.Forms.RadioButton()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbGesperrt = New System.Windows.Forms.CheckBox()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbStdAnsaetze)
        Me.GroupBox1.Controls.Add(Me.rbUeber)
        Me.GroupBox1.Controls.Add(Me.rbDetail)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(156, 93)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Liste"
        '
        'rbStdAnsaetze
        '
        Me.rbStdAnsaetze.AutoSize = True
        Me.rbStdAnsaetze.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbStdAnsaetze.Location = New System.Drawing.Point(8, 52)
        Me.rbStdAnsaetze.Name = "rbStdAnsaetze"
        Me.rbStdAnsaetze.Size = New System.Drawing.Size(101, 17)
        Me.rbStdAnsaetze.TabIndex = 42
        Me.rbStdAnsaetze.Text = "Stundenansätze"
        '
        'rbUeber
        '
        Me.rbUeber.AutoSize = True
        Me.rbUeber.Checked = True
        Me.rbUeber.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbUeber.Location = New System.Drawing.Point(8, 16)
        Me.rbUeber.Name = "rbUeber"
        Me.rbUeber.Size = New System.Drawing.Size(69, 17)
        Me.rbUeber.TabIndex = 31
        Me.rbUeber.TabStop = True
        Me.rbUeber.Text = "Übersicht"
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(8, 34)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(51, 17)
        Me.rbDetail.TabIndex = 41
        Me.rbDetail.Text = "Detail"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 176)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "bis Leistungscode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 151)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "von Leistungscode"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbGesperrt
        '
        Me.cbGesperrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGesperrt.Location = New System.Drawing.Point(274, 49)
        Me.cbGesperrt.Name = "cbGesperrt"
        Me.cbGesperrt.Size = New System.Drawing.Size(216, 24)
        Me.cbGesperrt.TabIndex = 5
        Me.cbGesperrt.Text = "ohne gesperrte Leistungen"
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 234)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 5
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 201)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 202)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 2
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisLst
        '
        Me.cmbBisLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestWithTextPrepended
        Me.cmbBisLst.HasMRUList = True
        Me.cmbBisLst.LimitToList = True
        Me.cmbBisLst.Location = New System.Drawing.Point(112, 177)
        Me.cmbBisLst.MaxLength = 50
        Me.cmbBisLst.Name = "cmbBisLst"
        Me.cmbBisLst.Nullable = False
        Me.cmbBisLst.Size = New System.Drawing.Size(256, 19)
        Me.cmbBisLst.TabIndex = 1
        Me.cmbBisLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonLst
        '
        Me.cmbVonLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestWithTextPrepended
        Me.cmbVonLst.HasMRUList = True
        Me.cmbVonLst.LimitToList = True
        Me.cmbVonLst.Location = New System.Drawing.Point(112, 152)
        Me.cmbVonLst.MaxLength = 50
        Me.cmbVonLst.Name = "cmbVonLst"
        Me.cmbVonLst.Nullable = False
        Me.cmbVonLst.Size = New System.Drawing.Size(256, 19)
        Me.cmbVonLst.TabIndex = 0
        Me.cmbVonLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 7
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmAusStaLeistung
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(687, 284)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbBisLst)
        Me.Controls.Add(Me.cmbVonLst)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.cbGesperrt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusStaLeistung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Stammdaten - Leistungen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
