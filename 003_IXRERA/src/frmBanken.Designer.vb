<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBanken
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBanken))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance("txtFelder", 29930891)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtSucheBankenNr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblBankenNr = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIBAN = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblIBAN = New System.Windows.Forms.Label()
        Me.cbDefault = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.txtKundenOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKundenPLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKundenStrasse = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKundenName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankPLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankNummer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtESR1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtESR = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBank = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKonto = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblBankCode = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Bank = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnLast1 = New System.Windows.Forms.Button()
        Me.btnFirst1 = New System.Windows.Forms.Button()
        Me.btnPrev1 = New System.Windows.Forms.Button()
        Me.btnNext1 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtSucheBankenNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.txtIBAN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKundenOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKundenPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKundenStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKundenName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtESR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtESR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKonto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(842, 444)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtSucheBankenNr)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblBankenNr)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(834, 418)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(457, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDel.Location = New System.Drawing.Point(376, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 4
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu.Location = New System.Drawing.Point(214, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 2
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.Location = New System.Drawing.Point(295, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheBankenNr
        '
        Me.txtSucheBankenNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheBankenNr.Location = New System.Drawing.Point(77, 9)
        Me.txtSucheBankenNr.MaxLength = 20
        Me.txtSucheBankenNr.Name = "txtSucheBankenNr"
        Me.txtSucheBankenNr.Size = New System.Drawing.Size(101, 19)
        Me.txtSucheBankenNr.TabIndex = 0
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(182, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblBankenNr
        '
        Me.lblBankenNr.Location = New System.Drawing.Point(8, 8)
        Me.lblBankenNr.Name = "lblBankenNr"
        Me.lblBankenNr.Size = New System.Drawing.Size(72, 20)
        Me.lblBankenNr.TabIndex = 15
        Me.lblBankenNr.Text = "Banken-Nr."
        Me.lblBankenNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.txtIBAN)
        Me.TabPage2.Controls.Add(Me.lblIBAN)
        Me.TabPage2.Controls.Add(Me.cbDefault)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.txtKundenOrt)
        Me.TabPage2.Controls.Add(Me.txtKundenPLZ)
        Me.TabPage2.Controls.Add(Me.txtKundenStrasse)
        Me.TabPage2.Controls.Add(Me.txtKundenName)
        Me.TabPage2.Controls.Add(Me.txtBankOrt)
        Me.TabPage2.Controls.Add(Me.txtBankPLZ)
        Me.TabPage2.Controls.Add(Me.txtBankNummer)
        Me.TabPage2.Controls.Add(Me.txtESR1)
        Me.TabPage2.Controls.Add(Me.txtESR)
        Me.TabPage2.Controls.Add(Me.txtBank)
        Me.TabPage2.Controls.Add(Me.txtKonto)
        Me.TabPage2.Controls.Add(Me.lblBankCode)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Bank)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(834, 418)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 111)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 4105
        Me.Label1.Text = "IBAN"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIBAN
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.BackColorDisabled = System.Drawing.Color.LightGray
        Appearance1.ForeColorDisabled = System.Drawing.Color.Black
        Me.txtIBAN.Appearance = Appearance1
        Appearance2.BackColor = System.Drawing.Color.LightYellow
        Appearance2.BackColorDisabled = System.Drawing.Color.LightGray
        Me.txtIBAN.Appearances.Add(Appearance2)
        Me.txtIBAN.AutoSize = False
        Me.txtIBAN.BackColor = System.Drawing.Color.White
        Me.txtIBAN.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.txtIBAN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtIBAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIBAN.Location = New System.Drawing.Point(120, 115)
        Me.txtIBAN.MaxLength = 42
        Me.txtIBAN.Name = "txtIBAN"
        Me.txtIBAN.Size = New System.Drawing.Size(240, 19)
        Me.txtIBAN.TabIndex = 2
        '
        'lblIBAN
        '
        Me.lblIBAN.AutoSize = True
        Me.lblIBAN.BackColor = System.Drawing.Color.White
        Me.lblIBAN.ForeColor = System.Drawing.Color.Red
        Me.lblIBAN.Location = New System.Drawing.Point(375, 118)
        Me.lblIBAN.Name = "lblIBAN"
        Me.lblIBAN.Size = New System.Drawing.Size(272, 13)
        Me.lblIBAN.TabIndex = 4103
        Me.lblIBAN.Text = "Fehler in IBAN-Nr.! (UU** **** **** **** **** **** **** **** **)"
        '
        'cbDefault
        '
        Me.cbDefault.Location = New System.Drawing.Point(120, 357)
        Me.cbDefault.Name = "cbDefault"
        Me.cbDefault.Size = New System.Drawing.Size(120, 20)
        Me.cbDefault.TabIndex = 12
        Me.cbDefault.Text = "Standard"
        Me.cbDefault.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose1.Location = New System.Drawing.Point(282, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 22
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDelete1.Location = New System.Drawing.Point(201, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 21
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu1.Location = New System.Drawing.Point(120, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 20
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtKundenOrt
        '
        Me.txtKundenOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKundenOrt.Location = New System.Drawing.Point(120, 332)
        Me.txtKundenOrt.MaxLength = 40
        Me.txtKundenOrt.Name = "txtKundenOrt"
        Me.txtKundenOrt.Size = New System.Drawing.Size(144, 19)
        Me.txtKundenOrt.TabIndex = 11
        '
        'txtKundenPLZ
        '
        Me.txtKundenPLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKundenPLZ.Location = New System.Drawing.Point(120, 308)
        Me.txtKundenPLZ.MaxLength = 10
        Me.txtKundenPLZ.Name = "txtKundenPLZ"
        Me.txtKundenPLZ.Size = New System.Drawing.Size(47, 19)
        Me.txtKundenPLZ.TabIndex = 10
        '
        'txtKundenStrasse
        '
        Me.txtKundenStrasse.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKundenStrasse.Location = New System.Drawing.Point(120, 285)
        Me.txtKundenStrasse.MaxLength = 30
        Me.txtKundenStrasse.Name = "txtKundenStrasse"
        Me.txtKundenStrasse.Size = New System.Drawing.Size(144, 19)
        Me.txtKundenStrasse.TabIndex = 9
        '
        'txtKundenName
        '
        Me.txtKundenName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKundenName.Location = New System.Drawing.Point(120, 260)
        Me.txtKundenName.MaxLength = 50
        Me.txtKundenName.Name = "txtKundenName"
        Me.txtKundenName.Size = New System.Drawing.Size(240, 19)
        Me.txtKundenName.TabIndex = 8
        '
        'txtBankOrt
        '
        Me.txtBankOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBankOrt.Location = New System.Drawing.Point(120, 236)
        Me.txtBankOrt.MaxLength = 40
        Me.txtBankOrt.Name = "txtBankOrt"
        Me.txtBankOrt.Size = New System.Drawing.Size(144, 19)
        Me.txtBankOrt.TabIndex = 7
        '
        'txtBankPLZ
        '
        Me.txtBankPLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBankPLZ.Location = New System.Drawing.Point(120, 212)
        Me.txtBankPLZ.MaxLength = 10
        Me.txtBankPLZ.Name = "txtBankPLZ"
        Me.txtBankPLZ.Size = New System.Drawing.Size(47, 19)
        Me.txtBankPLZ.TabIndex = 6
        '
        'txtBankNummer
        '
        Me.txtBankNummer.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBankNummer.Location = New System.Drawing.Point(120, 65)
        Me.txtBankNummer.MaxLength = 20
        Me.txtBankNummer.Name = "txtBankNummer"
        Me.txtBankNummer.Size = New System.Drawing.Size(96, 19)
        Me.txtBankNummer.TabIndex = 0
        '
        'txtESR1
        '
        Me.txtESR1.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtESR1.Location = New System.Drawing.Point(120, 164)
        Me.txtESR1.MaxLength = 12
        Me.txtESR1.Name = "txtESR1"
        Me.txtESR1.Size = New System.Drawing.Size(96, 19)
        Me.txtESR1.TabIndex = 4
        '
        'txtESR
        '
        Me.txtESR.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtESR.Location = New System.Drawing.Point(120, 140)
        Me.txtESR.MaxLength = 20
        Me.txtESR.Name = "txtESR"
        Me.txtESR.Size = New System.Drawing.Size(96, 19)
        Me.txtESR.TabIndex = 3
        '
        'txtBank
        '
        Me.txtBank.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBank.Location = New System.Drawing.Point(120, 90)
        Me.txtBank.MaxLength = 50
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(240, 19)
        Me.txtBank.TabIndex = 1
        '
        'txtKonto
        '
        Me.txtKonto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKonto.Location = New System.Drawing.Point(120, 187)
        Me.txtKonto.MaxLength = 20
        Me.txtKonto.Name = "txtKonto"
        Me.txtKonto.Size = New System.Drawing.Size(101, 19)
        Me.txtKonto.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtKonto, "z.B. 01-530-4 für GKB")
        '
        'lblBankCode
        '
        Me.lblBankCode.Location = New System.Drawing.Point(120, 40)
        Me.lblBankCode.Name = "lblBankCode"
        Me.lblBankCode.Size = New System.Drawing.Size(80, 20)
        Me.lblBankCode.TabIndex = 58
        Me.lblBankCode.Text = "1"
        Me.lblBankCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Fibu-Konto"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 20)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Bank-Nr."
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 331)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 20)
        Me.Label11.TabIndex = 52
        Me.Label11.Text = "Firma Ort"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 307)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 20)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Firma PLZ"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 283)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 48
        Me.Label9.Text = "Firma Strasse"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 259)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 20)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "Firma Name"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 235)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "Bank Ort"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 211)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 20)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "Bank PLZ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 20)
        Me.Label5.TabIndex = 40
        Me.Label5.Text = "ESR1"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 20)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "ESR Teilnehmer-Nr."
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Bank
        '
        Me.Bank.Location = New System.Drawing.Point(8, 89)
        Me.Bank.Name = "Bank"
        Me.Bank.Size = New System.Drawing.Size(80, 20)
        Me.Bank.TabIndex = 36
        Me.Bank.Text = "Bank Name"
        Me.Bank.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 20)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "Postkonto Bank"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 24
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger  Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster  Datensatz")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 447)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(842, 22)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(0, 17)
        '
        'frmBanken
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(842, 469)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(850, 500)
        Me.Name = "frmBanken"
        Me.Text = "Banken bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheBankenNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.txtIBAN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKundenOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKundenPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKundenStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKundenName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtESR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtESR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKonto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents lblBankenNr As System.Windows.Forms.Label
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Bank As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtSucheBankenNr As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKonto As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankNummer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtESR1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtESR As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBank As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKundenOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKundenPLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKundenStrasse As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKundenName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankPLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbDefault As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtIBAN As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblIBAN As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblBankCode As System.Windows.Forms.Label
End Class
