<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusStaAdrEti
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

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVorlage As System.Windows.Forms.Label
    Friend WithEvents lblAdressen As System.Windows.Forms.Label
    Friend WithEvents ItemsGridEti As System.Windows.Forms.DataGrid
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVorlage As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAlle As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnMarkierte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusStaAdrEti))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVorlage = New System.Windows.Forms.Label()
        Me.lblAdressen = New System.Windows.Forms.Label()
        Me.ItemsGridEti = New System.Windows.Forms.DataGrid()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVorlage = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnAlle = New Infragistics.Win.Misc.UltraButton()
        Me.btnMarkierte = New Infragistics.Win.Misc.UltraButton()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        CType(Me.ItemsGridEti, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVorlage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 233
        Me.Label2.Text = "Anzahl Adressen"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVorlage
        '
        Me.lblVorlage.Location = New System.Drawing.Point(8, 72)
        Me.lblVorlage.Name = "lblVorlage"
        Me.lblVorlage.Size = New System.Drawing.Size(96, 20)
        Me.lblVorlage.TabIndex = 237
        Me.lblVorlage.Text = "Vorlage"
        Me.lblVorlage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAdressen
        '
        Me.lblAdressen.Location = New System.Drawing.Point(8, 144)
        Me.lblAdressen.Name = "lblAdressen"
        Me.lblAdressen.Size = New System.Drawing.Size(96, 20)
        Me.lblAdressen.TabIndex = 239
        Me.lblAdressen.Text = "Adressen"
        Me.lblAdressen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ItemsGridEti
        '
        Me.ItemsGridEti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemsGridEti.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ItemsGridEti.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.ItemsGridEti.CaptionVisible = False
        Me.ItemsGridEti.DataMember = ""
        Me.ItemsGridEti.FlatMode = True
        Me.ItemsGridEti.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ItemsGridEti.Location = New System.Drawing.Point(120, 152)
        Me.ItemsGridEti.Margin = New System.Windows.Forms.Padding(0)
        Me.ItemsGridEti.Name = "ItemsGridEti"
        Me.ItemsGridEti.Size = New System.Drawing.Size(752, 528)
        Me.ItemsGridEti.TabIndex = 6
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(120, 122)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 5
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 98)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 20)
        Me.Label1.TabIndex = 242
        Me.Label1.Text = "Drucker"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(120, 99)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(343, 19)
        Me.ComboInstalledPrinters.TabIndex = 4
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVorlage
        '
        Me.cmbVorlage.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVorlage.HasMRUList = True
        Me.cmbVorlage.LimitToList = True
        Me.cmbVorlage.Location = New System.Drawing.Point(120, 73)
        Me.cmbVorlage.MaxLength = 50
        Me.cmbVorlage.Name = "cmbVorlage"
        Me.cmbVorlage.Nullable = False
        Me.cmbVorlage.Size = New System.Drawing.Size(209, 19)
        Me.cmbVorlage.TabIndex = 3
        Me.cmbVorlage.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(201, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 8
        Me.btnQuit.Text = "&Schliessen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(120, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAlle
        '
        Me.btnAlle.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnAlle.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAlle.Location = New System.Drawing.Point(201, 45)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(128, 23)
        Me.btnAlle.TabIndex = 1
        Me.btnAlle.Text = "A&lle Adressen"
        Me.btnAlle.UseAppStyling = False
        Me.btnAlle.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnMarkierte
        '
        Me.btnMarkierte.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnMarkierte.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMarkierte.Location = New System.Drawing.Point(335, 45)
        Me.btnMarkierte.Name = "btnMarkierte"
        Me.btnMarkierte.Size = New System.Drawing.Size(128, 23)
        Me.btnMarkierte.TabIndex = 2
        Me.btnMarkierte.Text = "&Markierte Adressen"
        Me.btnMarkierte.UseAppStyling = False
        Me.btnMarkierte.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'uneAnzahl
        '
        Me.uneAnzahl.Location = New System.Drawing.Point(120, 46)
        Me.uneAnzahl.MaskInput = "nnn"
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(42, 21)
        Me.uneAnzahl.TabIndex = 0
        Me.uneAnzahl.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'frmAusStaAdrEti
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(880, 698)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.btnMarkierte)
        Me.Controls.Add(Me.btnAlle)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cmbVorlage)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.ItemsGridEti)
        Me.Controls.Add(Me.lblAdressen)
        Me.Controls.Add(Me.lblVorlage)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusStaAdrEti"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Stammdaten - Adressen - Etiketten"
        CType(Me.ItemsGridEti, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVorlage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
