<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenImport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenImport))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.DataSet1 = New System.Data.DataSet()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.gbListe = New System.Windows.Forms.GroupBox()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.rbAdresse = New System.Windows.Forms.RadioButton()
        Me.gbFormat = New System.Windows.Forms.GroupBox()
        Me.rbExcel = New System.Windows.Forms.RadioButton()
        Me.rbAscii = New System.Windows.Forms.RadioButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtFileName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnDatei = New System.Windows.Forms.Button()
        Me.cbMutieren = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbListe.SuspendLayout()
        Me.gbFormat.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Datei"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataSet1
        '
        Me.DataSet1.DataSetName = "NewDataSet"
        Me.DataSet1.Locale = New System.Globalization.CultureInfo("de-CH")
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(372, 144)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 1
        Me.btnAdrGru.Text = "Adressgruppe setzen"
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(112, 144)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressgruppen.TabIndex = 238
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 144)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 237
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbListe
        '
        Me.gbListe.Controls.Add(Me.rbDetail)
        Me.gbListe.Controls.Add(Me.rbAdresse)
        Me.gbListe.Location = New System.Drawing.Point(112, 40)
        Me.gbListe.Name = "gbListe"
        Me.gbListe.Size = New System.Drawing.Size(104, 72)
        Me.gbListe.TabIndex = 2
        Me.gbListe.TabStop = False
        Me.gbListe.Text = "Liste"
        '
        'rbDetail
        '
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(16, 36)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(80, 24)
        Me.rbDetail.TabIndex = 91
        Me.rbDetail.Text = "Detailliste"
        '
        'rbAdresse
        '
        Me.rbAdresse.Checked = True
        Me.rbAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAdresse.Location = New System.Drawing.Point(16, 16)
        Me.rbAdresse.Name = "rbAdresse"
        Me.rbAdresse.Size = New System.Drawing.Size(80, 24)
        Me.rbAdresse.TabIndex = 81
        Me.rbAdresse.TabStop = True
        Me.rbAdresse.Text = "Adressliste"
        '
        'gbFormat
        '
        Me.gbFormat.Controls.Add(Me.rbExcel)
        Me.gbFormat.Controls.Add(Me.rbAscii)
        Me.gbFormat.Location = New System.Drawing.Point(224, 40)
        Me.gbFormat.Name = "gbFormat"
        Me.gbFormat.Size = New System.Drawing.Size(104, 72)
        Me.gbFormat.TabIndex = 3
        Me.gbFormat.TabStop = False
        Me.gbFormat.Text = "Format"
        '
        'rbExcel
        '
        Me.rbExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbExcel.Location = New System.Drawing.Point(16, 36)
        Me.rbExcel.Name = "rbExcel"
        Me.rbExcel.Size = New System.Drawing.Size(56, 24)
        Me.rbExcel.TabIndex = 131
        Me.rbExcel.Text = "Excel"
        Me.rbExcel.Visible = False
        '
        'rbAscii
        '
        Me.rbAscii.Checked = True
        Me.rbAscii.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAscii.Location = New System.Drawing.Point(16, 16)
        Me.rbAscii.Name = "rbAscii"
        Me.rbAscii.Size = New System.Drawing.Size(56, 24)
        Me.rbAscii.TabIndex = 141
        Me.rbAscii.TabStop = True
        Me.rbAscii.Text = "CSV"
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 5
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtFileName.Enabled = False
        Me.txtFileName.Location = New System.Drawing.Point(112, 117)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(589, 19)
        Me.txtFileName.TabIndex = 263
        '
        'btnDatei
        '
        Me.btnDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDatei.Image = My.Resources.branevo_siemi_icons_20px_ordner
        Me.btnDatei.Location = New System.Drawing.Point(703, 113)
        Me.btnDatei.Name = "btnDatei"
        Me.btnDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnDatei.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnDatei, "Datei wählen")
        '
        'cbMutieren
        '
        Me.cbMutieren.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMutieren.Location = New System.Drawing.Point(334, 56)
        Me.cbMutieren.Name = "cbMutieren"
        Me.cbMutieren.Size = New System.Drawing.Size(212, 24)
        Me.cbMutieren.TabIndex = 4
        Me.cbMutieren.Text = "vorhandene Adressen anpassen"
        '
        'frmAdressenImport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(734, 262)
        Me.Controls.Add(Me.cbMutieren)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.btnDatei)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbListe)
        Me.Controls.Add(Me.gbFormat)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(750, 300)
        Me.Name = "frmAdressenImport"
        Me.Text = "Adressen importieren"
        CType(Me.DataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbListe.ResumeLayout(False)
        Me.gbFormat.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataSet1 As System.Data.DataSet
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents gbListe As System.Windows.Forms.GroupBox
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbAdresse As System.Windows.Forms.RadioButton
    Friend WithEvents gbFormat As System.Windows.Forms.GroupBox
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFileName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnDatei As System.Windows.Forms.Button
    Friend WithEvents cbMutieren As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rbExcel As System.Windows.Forms.RadioButton
End Class
