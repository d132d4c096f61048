<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenZahlungenESR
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbBanken As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtFileName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbVorschau As System.Windows.Forms.CheckBox
    Friend WithEvents cbSortDat As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents rbFormat As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnDatei As System.Windows.Forms.Button
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenZahlungenESR))
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnDatei = New System.Windows.Forms.Button()
        Me.cmbBanken = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtFileName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbVorschau = New System.Windows.Forms.CheckBox()
        Me.cbSortDat = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbFormat = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rbFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 277
        Me.Label1.Text = "Geldkonto"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 82)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 278
        Me.Label2.Text = "Datei"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(185, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2010Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(104, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDatei
        '
        Me.btnDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDatei.Image = CType(resources.GetObject("btnDatei.Image"), System.Drawing.Image)
        Me.btnDatei.Location = New System.Drawing.Point(742, 80)
        Me.btnDatei.Name = "btnDatei"
        Me.btnDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnDatei.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnDatei, "ESR Datei wählen")
        '
        'cmbBanken
        '
        Me.cmbBanken.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBanken.HasMRUList = True
        Me.cmbBanken.LimitToList = True
        Me.cmbBanken.Location = New System.Drawing.Point(104, 58)
        Me.cmbBanken.MaxLength = 200
        Me.cmbBanken.Name = "cmbBanken"
        Me.cmbBanken.Nullable = False
        Me.cmbBanken.Size = New System.Drawing.Size(632, 19)
        Me.cmbBanken.TabIndex = 0
        Me.cmbBanken.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtFileName
        '
        Me.txtFileName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtFileName.Enabled = False
        Me.txtFileName.Location = New System.Drawing.Point(104, 83)
        Me.txtFileName.MaxLength = 200
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(632, 19)
        Me.txtFileName.TabIndex = 1
        '
        'cbVorschau
        '
        Me.cbVorschau.AutoSize = True
        Me.cbVorschau.Location = New System.Drawing.Point(280, 17)
        Me.cbVorschau.Name = "cbVorschau"
        Me.cbVorschau.Size = New System.Drawing.Size(71, 17)
        Me.cbVorschau.TabIndex = 5
        Me.cbVorschau.Text = "Vorschau"
        Me.cbVorschau.UseVisualStyleBackColor = True
        '
        'cbSortDat
        '
        Me.cbSortDat.AutoSize = True
        Me.cbSortDat.Location = New System.Drawing.Point(375, 17)
        Me.cbSortDat.Name = "cbSortDat"
        Me.cbSortDat.Size = New System.Drawing.Size(177, 17)
        Me.cbSortDat.TabIndex = 6
        Me.cbSortDat.Text = "Sortierung nach Eingangsdatum"
        Me.cbSortDat.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 20)
        Me.Label3.TabIndex = 279
        Me.Label3.Text = "Format"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbFormat
        '
        Me.rbFormat.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.rbFormat.CheckedIndex = 0
        Me.rbFormat.ItemOrigin = New System.Drawing.Point(10, 5)
        ValueListItem1.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem1.DataValue = CType(False, Object)
        ValueListItem1.DisplayText = "V.11 (BESR/VESR)"
        ValueListItem2.DataValue = CType(False, Object)
        ValueListItem2.DisplayText = "camt.054 (ISO-20022)"
        Me.rbFormat.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.rbFormat.ItemSpacingHorizontal = 5
        Me.rbFormat.ItemSpacingVertical = 5
        Me.rbFormat.Location = New System.Drawing.Point(94, 109)
        Me.rbFormat.Name = "rbFormat"
        Me.rbFormat.Size = New System.Drawing.Size(372, 28)
        Me.rbFormat.TabIndex = 280
        Me.rbFormat.Text = "V.11 (BESR/VESR)"
        Me.rbFormat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmFakturenZahlungenESR
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(793, 170)
        Me.Controls.Add(Me.rbFormat)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cbSortDat)
        Me.Controls.Add(Me.cbVorschau)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.cmbBanken)
        Me.Controls.Add(Me.btnDatei)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFakturenZahlungenESR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Zahlungen - ESR Datei einlesen"
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rbFormat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
