<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFirmaBearbeitenName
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
    Friend WithEvents uneGRJU As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents uneGRNA As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents unePlaetzeJU As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtFirma As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSchluessel As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbSpez As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbFristen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnSpeichern As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents unePlaetzeNA As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbBnA As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbVST As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbPendenzen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbOption4 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFirmaBearbeitenName))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uneGRJU = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneGRNA = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.unePlaetzeJU = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.unePlaetzeNA = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtFirma = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSchluessel = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbSpez = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbFristen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnSpeichern = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.cbBnA = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbVST = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbPendenzen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbOption4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtKeyCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.uneAnzahl = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        CType(Me.uneGRJU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneGRNA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePlaetzeJU, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.unePlaetzeNA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchluessel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbSpez, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFristen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbBnA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbVST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPendenzen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbOption4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeyCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 20)
        Me.Label1.TabIndex = 47
        Me.Label1.Text = "Neuer Firma Name"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(249, 20)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "Neuer Lizenzschlüssel"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneGRJU
        '
        Me.uneGRJU.Location = New System.Drawing.Point(267, 104)
        Me.uneGRJU.MaxValue = 9999
        Me.uneGRJU.MinValue = 0
        Me.uneGRJU.Name = "uneGRJU"
        Me.uneGRJU.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneGRJU.Size = New System.Drawing.Size(53, 21)
        Me.uneGRJU.TabIndex = 5
        '
        'uneGRNA
        '
        Me.uneGRNA.Location = New System.Drawing.Point(267, 76)
        Me.uneGRNA.MaxValue = 9999
        Me.uneGRNA.MinValue = 0
        Me.uneGRNA.Name = "uneGRNA"
        Me.uneGRNA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneGRNA.Size = New System.Drawing.Size(53, 21)
        Me.uneGRNA.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(210, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Anzahl STE TAX SOFTware nat. Personen"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(336, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 56
        Me.Label4.Text = "Anz. Arbeitsplätze"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(249, 20)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Anzahl Mitarbeiter SIEMI"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(336, 108)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 63
        Me.Label6.Text = "Anz. Arbeitsplätze"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(206, 13)
        Me.Label7.TabIndex = 62
        Me.Label7.Text = "Anzahl STE TAX SOFTware jur. Personen"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'unePlaetzeJU
        '
        Me.unePlaetzeJU.Location = New System.Drawing.Point(443, 104)
        Me.unePlaetzeJU.MaxValue = 9999
        Me.unePlaetzeJU.MinValue = 0
        Me.unePlaetzeJU.Name = "unePlaetzeJU"
        Me.unePlaetzeJU.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.unePlaetzeJU.Size = New System.Drawing.Size(53, 21)
        Me.unePlaetzeJU.TabIndex = 6
        Me.unePlaetzeJU.Value = 1
        '
        'unePlaetzeNA
        '
        Me.unePlaetzeNA.Location = New System.Drawing.Point(443, 76)
        Me.unePlaetzeNA.MaxValue = 9999
        Me.unePlaetzeNA.MinValue = 0
        Me.unePlaetzeNA.Name = "unePlaetzeNA"
        Me.unePlaetzeNA.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.unePlaetzeNA.Size = New System.Drawing.Size(53, 21)
        Me.unePlaetzeNA.TabIndex = 2
        Me.unePlaetzeNA.Value = 1
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(267, 48)
        Me.txtFirma.MaxLength = 50
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(437, 21)
        Me.txtFirma.TabIndex = 0
        '
        'txtSchluessel
        '
        Me.txtSchluessel.Location = New System.Drawing.Point(267, 164)
        Me.txtSchluessel.MaxLength = 100
        Me.txtSchluessel.Name = "txtSchluessel"
        Me.txtSchluessel.Size = New System.Drawing.Size(437, 21)
        Me.txtSchluessel.TabIndex = 13
        '
        'cbSpez
        '
        Me.cbSpez.Location = New System.Drawing.Point(511, 105)
        Me.cbSpez.Name = "cbSpez"
        Me.cbSpez.Size = New System.Drawing.Size(111, 20)
        Me.cbSpez.TabIndex = 7
        Me.cbSpez.Text = "Spezialformulare"
        Me.cbSpez.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbFristen
        '
        Me.cbFristen.Location = New System.Drawing.Point(511, 77)
        Me.cbFristen.Name = "cbFristen"
        Me.cbFristen.Size = New System.Drawing.Size(111, 20)
        Me.cbFristen.TabIndex = 3
        Me.cbFristen.Text = "Fristenkontrolle"
        Me.cbFristen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnSpeichern
        '
        Me.btnSpeichern.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnSpeichern.Location = New System.Drawing.Point(267, 8)
        Me.btnSpeichern.Name = "btnSpeichern"
        Me.btnSpeichern.Size = New System.Drawing.Size(75, 23)
        Me.btnSpeichern.TabIndex = 14
        Me.btnSpeichern.Text = "&Speichern"
        Me.btnSpeichern.UseAppStyling = False
        Me.btnSpeichern.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(348, 8)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 15
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cbBnA
        '
        Me.cbBnA.Location = New System.Drawing.Point(652, 105)
        Me.cbBnA.Name = "cbBnA"
        Me.cbBnA.Size = New System.Drawing.Size(111, 20)
        Me.cbBnA.TabIndex = 8
        Me.cbBnA.Text = "Formular BnA"
        Me.cbBnA.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbVST
        '
        Me.cbVST.Location = New System.Drawing.Point(652, 77)
        Me.cbVST.Name = "cbVST"
        Me.cbVST.Size = New System.Drawing.Size(111, 20)
        Me.cbVST.TabIndex = 4
        Me.cbVST.Text = "Formulare VST"
        Me.cbVST.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbPendenzen
        '
        Me.cbPendenzen.Location = New System.Drawing.Point(511, 135)
        Me.cbPendenzen.Name = "cbPendenzen"
        Me.cbPendenzen.Size = New System.Drawing.Size(143, 20)
        Me.cbPendenzen.TabIndex = 11
        Me.cbPendenzen.Text = "Pendenzenverwaltung"
        Me.cbPendenzen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbOption4
        '
        Me.cbOption4.Location = New System.Drawing.Point(652, 135)
        Me.cbOption4.Name = "cbOption4"
        Me.cbOption4.Size = New System.Drawing.Size(111, 20)
        Me.cbOption4.TabIndex = 12
        Me.cbOption4.Text = "Taxware"
        Me.cbOption4.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtKeyCode
        '
        Me.txtKeyCode.Location = New System.Drawing.Point(339, 133)
        Me.txtKeyCode.MaxLength = 100
        Me.txtKeyCode.Name = "txtKeyCode"
        Me.txtKeyCode.Size = New System.Drawing.Size(103, 21)
        Me.txtKeyCode.TabIndex = 9
        '
        'uneAnzahl
        '
        Me.uneAnzahl.Enabled = False
        Me.uneAnzahl.Location = New System.Drawing.Point(267, 133)
        Me.uneAnzahl.MaxValue = 9999
        Me.uneAnzahl.MinValue = 0
        Me.uneAnzahl.Name = "uneAnzahl"
        Me.uneAnzahl.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneAnzahl.Size = New System.Drawing.Size(53, 21)
        Me.uneAnzahl.TabIndex = 64
        '
        'frmFirmaBearbeitenName
        '
        Me.AcceptButton = Me.btnSpeichern
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(768, 212)
        Me.Controls.Add(Me.uneAnzahl)
        Me.Controls.Add(Me.txtKeyCode)
        Me.Controls.Add(Me.cbOption4)
        Me.Controls.Add(Me.cbPendenzen)
        Me.Controls.Add(Me.cbBnA)
        Me.Controls.Add(Me.cbVST)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnSpeichern)
        Me.Controls.Add(Me.cbSpez)
        Me.Controls.Add(Me.cbFristen)
        Me.Controls.Add(Me.txtSchluessel)
        Me.Controls.Add(Me.txtFirma)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.unePlaetzeJU)
        Me.Controls.Add(Me.unePlaetzeNA)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uneGRJU)
        Me.Controls.Add(Me.uneGRNA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFirmaBearbeitenName"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Firma bearbeiten - Lizenzangaben ändern"
        CType(Me.uneGRJU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneGRNA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePlaetzeJU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.unePlaetzeNA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchluessel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbSpez, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFristen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbBnA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbVST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPendenzen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbOption4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeyCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtKeyCode As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents uneAnzahl As Infragistics.Win.UltraWinEditors.UltraNumericEditor
End Class
