<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusFakMahn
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

    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbKommentar As System.Windows.Forms.CheckBox
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents uneZahlungsziel As Infragistics.Win.UltraWinEditors.UltraNumericEditor

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusFakMahn))
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbKommentar = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbDirekt = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.uneZahlungsziel = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneZahlungsziel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(98, 20)
        Me.Label14.TabIndex = 175
        Me.Label14.Text = "Datum"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbKommentar
        '
        Me.cbKommentar.AutoSize = True
        Me.cbKommentar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbKommentar.Location = New System.Drawing.Point(112, 103)
        Me.cbKommentar.Name = "cbKommentar"
        Me.cbKommentar.Size = New System.Drawing.Size(92, 17)
        Me.cbKommentar.TabIndex = 2
        Me.cbKommentar.Text = "mit Kommentar"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 248
        Me.Label5.Text = "Zahlungsziel"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.AutoSize = True
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 150)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(108, 17)
        Me.cbDirekt.TabIndex = 4
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 251
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 253
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 252
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(112, 53)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 0
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneZahlungsziel
        '
        Me.uneZahlungsziel.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.uneZahlungsziel.Location = New System.Drawing.Point(112, 78)
        Me.uneZahlungsziel.MaskInput = "{LOC}-nn,nnn"
        Me.uneZahlungsziel.Name = "uneZahlungsziel"
        Me.uneZahlungsziel.NullText = "0"
        Me.uneZahlungsziel.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneZahlungsziel.Size = New System.Drawing.Size(54, 19)
        Me.uneZahlungsziel.TabIndex = 1
        Me.uneZahlungsziel.TabNavigation = CType(0, Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation)
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = CType(3, Infragistics.Win.AutoCompleteMode)
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 125)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 3
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(172, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 254
        Me.Label1.Text = "Tage"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAusFakMahn
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(672, 188)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.uneZahlungsziel)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbKommentar)
        Me.Controls.Add(Me.Label14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusFakMahn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Fakturen - Mahnliste"
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneZahlungsziel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
