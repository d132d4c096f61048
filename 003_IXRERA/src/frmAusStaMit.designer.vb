<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusStaMit
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusStaMit))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbUeber = New System.Windows.Forms.RadioButton()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.cbGesperrt = New System.Windows.Forms.CheckBox()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung2 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung3 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung4 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung5 = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Abteilungen"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 145)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 120)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 35
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbUeber)
        Me.GroupBox1.Controls.Add(Me.rbDetail)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(96, 70)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Liste"
        '
        'rbUeber
        '
        Me.rbUeber.AutoSize = True
        Me.rbUeber.Checked = True
        Me.rbUeber.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbUeber.Location = New System.Drawing.Point(8, 16)
        Me.rbUeber.Name = "rbUeber"
        Me.rbUeber.Size = New System.Drawing.Size(69, 17)
        Me.rbUeber.TabIndex = 81
        Me.rbUeber.TabStop = True
        Me.rbUeber.Text = "Übersicht"
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(8, 40)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(51, 17)
        Me.rbDetail.TabIndex = 91
        Me.rbDetail.Text = "Detail"
        '
        'cbGesperrt
        '
        Me.cbGesperrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGesperrt.Location = New System.Drawing.Point(214, 49)
        Me.cbGesperrt.Name = "cbGesperrt"
        Me.cbGesperrt.Size = New System.Drawing.Size(216, 24)
        Me.cbGesperrt.TabIndex = 10
        Me.cbGesperrt.Text = "ohne gesperrte Mitarbeiter"
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 226)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 8
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 47
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 201)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 7
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(112, 121)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(112, 146)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 1
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 171)
        Me.cmbAbteilung.MaxLength = 6
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 2
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung2
        '
        Me.cmbAbteilung2.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung2.HasMRUList = True
        Me.cmbAbteilung2.LimitToList = True
        Me.cmbAbteilung2.Location = New System.Drawing.Point(214, 171)
        Me.cmbAbteilung2.MaxLength = 6
        Me.cmbAbteilung2.Name = "cmbAbteilung2"
        Me.cmbAbteilung2.Nullable = False
        Me.cmbAbteilung2.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung2.TabIndex = 3
        Me.cmbAbteilung2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung3
        '
        Me.cmbAbteilung3.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung3.HasMRUList = True
        Me.cmbAbteilung3.LimitToList = True
        Me.cmbAbteilung3.Location = New System.Drawing.Point(316, 171)
        Me.cmbAbteilung3.MaxLength = 6
        Me.cmbAbteilung3.Name = "cmbAbteilung3"
        Me.cmbAbteilung3.Nullable = False
        Me.cmbAbteilung3.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung3.TabIndex = 4
        Me.cmbAbteilung3.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung4
        '
        Me.cmbAbteilung4.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung4.HasMRUList = True
        Me.cmbAbteilung4.LimitToList = True
        Me.cmbAbteilung4.Location = New System.Drawing.Point(418, 171)
        Me.cmbAbteilung4.MaxLength = 6
        Me.cmbAbteilung4.Name = "cmbAbteilung4"
        Me.cmbAbteilung4.Nullable = False
        Me.cmbAbteilung4.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung4.TabIndex = 5
        Me.cmbAbteilung4.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung5
        '
        Me.cmbAbteilung5.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung5.HasMRUList = True
        Me.cmbAbteilung5.LimitToList = True
        Me.cmbAbteilung5.Location = New System.Drawing.Point(520, 171)
        Me.cmbAbteilung5.MaxLength = 6
        Me.cmbAbteilung5.Name = "cmbAbteilung5"
        Me.cmbAbteilung5.Nullable = False
        Me.cmbAbteilung5.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung5.TabIndex = 6
        Me.cmbAbteilung5.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmAusStaMit
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(664, 274)
        Me.Controls.Add(Me.cmbAbteilung5)
        Me.Controls.Add(Me.cmbAbteilung4)
        Me.Controls.Add(Me.cmbAbteilung3)
        Me.Controls.Add(Me.cmbAbteilung2)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.cbGesperrt)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusStaMit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertung - Stammdaten - Mitarbeiter"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents lblKurzz As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
	Friend WithEvents rbUeber As System.Windows.Forms.RadioButton
	Friend WithEvents cbGesperrt As System.Windows.Forms.CheckBox
	Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung2 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung3 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung4 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbAbteilung5 As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
#End Region
End Class
