<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPendenzArten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPendenzArten))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnDel = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.txtSucheArt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnAlle = New System.Windows.Forms.Button()
        Me.lblArt = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.cbFristIntern = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbDauer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbTageVorherAnzeigen = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbProzentErledigt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneAnzeigeTageVorher = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.uneTage = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbAusJahre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cmbPrioritaet = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbPrioritaet = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.uneJahre = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uneMonate = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cbJahr = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbFAllNr = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbWiederholung = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbMonat2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbMonat1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbDatumErfassung = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbDatumErledigt = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbDatumEingang = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton()
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton()
        Me.txtPendenzArt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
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
        CType(Me.txtSucheArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.cbFristIntern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbTageVorherAnzeigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbProzentErledigt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneAnzeigeTageVorher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbAusJahre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPrioritaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbPrioritaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneMonate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbFAllNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbWiederholung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMonat2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMonat1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDatumErfassung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDatumErledigt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbDatumEingang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPendenzArt, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TabControl1.Size = New System.Drawing.Size(867, 539)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtSucheArt)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblArt)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(859, 513)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(491, 7)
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
        Me.btnDel.Location = New System.Drawing.Point(410, 7)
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
        Me.btnNeu.Location = New System.Drawing.Point(248, 7)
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
        Me.btnOK.Location = New System.Drawing.Point(329, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtSucheArt
        '
        Me.txtSucheArt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtSucheArt.Location = New System.Drawing.Point(72, 9)
        Me.txtSucheArt.MaxLength = 30
        Me.txtSucheArt.Name = "txtSucheArt"
        Me.txtSucheArt.Size = New System.Drawing.Size(140, 19)
        Me.txtSucheArt.TabIndex = 0
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(216, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblArt
        '
        Me.lblArt.Location = New System.Drawing.Point(8, 8)
        Me.lblArt.Name = "lblArt"
        Me.lblArt.Size = New System.Drawing.Size(58, 20)
        Me.lblArt.TabIndex = 15
        Me.lblArt.Text = "Art"
        Me.lblArt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cbFristIntern)
        Me.TabPage2.Controls.Add(Me.cbDauer)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.cbTageVorherAnzeigen)
        Me.TabPage2.Controls.Add(Me.cbProzentErledigt)
        Me.TabPage2.Controls.Add(Me.uneAnzeigeTageVorher)
        Me.TabPage2.Controls.Add(Me.uneTage)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.cbAusJahre)
        Me.TabPage2.Controls.Add(Me.cmbPrioritaet)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.cbPrioritaet)
        Me.TabPage2.Controls.Add(Me.uneJahre)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.uneMonate)
        Me.TabPage2.Controls.Add(Me.cbJahr)
        Me.TabPage2.Controls.Add(Me.cbFAllNr)
        Me.TabPage2.Controls.Add(Me.cbWiederholung)
        Me.TabPage2.Controls.Add(Me.cbMonat2)
        Me.TabPage2.Controls.Add(Me.cbMonat1)
        Me.TabPage2.Controls.Add(Me.cbDatumErfassung)
        Me.TabPage2.Controls.Add(Me.cbDatumErledigt)
        Me.TabPage2.Controls.Add(Me.cbDatumEingang)
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.txtPendenzArt)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(859, 513)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'cbFristIntern
        '
        Me.cbFristIntern.Location = New System.Drawing.Point(411, 64)
        Me.cbFristIntern.Name = "cbFristIntern"
        Me.cbFristIntern.Size = New System.Drawing.Size(194, 20)
        Me.cbFristIntern.TabIndex = 18
        Me.cbFristIntern.Text = "Frist intern"
        Me.cbFristIntern.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbDauer
        '
        Me.cbDauer.Location = New System.Drawing.Point(411, 92)
        Me.cbDauer.Name = "cbDauer"
        Me.cbDauer.Size = New System.Drawing.Size(194, 20)
        Me.cbDauer.TabIndex = 19
        Me.cbDauer.Text = "voraussichtliche Dauer"
        Me.cbDauer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(128, 460)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(140, 20)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = "Anzahl Tage"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbTageVorherAnzeigen
        '
        Me.cbTageVorherAnzeigen.Location = New System.Drawing.Point(112, 435)
        Me.cbTageVorherAnzeigen.Name = "cbTageVorherAnzeigen"
        Me.cbTageVorherAnzeigen.Size = New System.Drawing.Size(230, 20)
        Me.cbTageVorherAnzeigen.TabIndex = 15
        Me.cbTageVorherAnzeigen.Text = "Einblenden Anzahl Tage vor Frist"
        Me.cbTageVorherAnzeigen.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbProzentErledigt
        '
        Me.cbProzentErledigt.Location = New System.Drawing.Point(112, 483)
        Me.cbProzentErledigt.Name = "cbProzentErledigt"
        Me.cbProzentErledigt.Size = New System.Drawing.Size(237, 20)
        Me.cbProzentErledigt.TabIndex = 17
        Me.cbProzentErledigt.Text = "Stand der Arbeiten in Prozent "
        Me.cbProzentErledigt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneAnzeigeTageVorher
        '
        Me.uneAnzeigeTageVorher.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneAnzeigeTageVorher.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneAnzeigeTageVorher.Location = New System.Drawing.Point(281, 461)
        Me.uneAnzeigeTageVorher.MaskInput = "{LOC}-nnnn"
        Me.uneAnzeigeTageVorher.Name = "uneAnzeigeTageVorher"
        Me.uneAnzeigeTageVorher.NullText = "0"
        Me.uneAnzeigeTageVorher.PromptChar = " "c
        Me.uneAnzeigeTageVorher.Size = New System.Drawing.Size(68, 19)
        Me.uneAnzeigeTageVorher.TabIndex = 16
        Me.uneAnzeigeTageVorher.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneTage
        '
        Me.uneTage.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneTage.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneTage.Location = New System.Drawing.Point(281, 410)
        Me.uneTage.MaskInput = "{LOC}-nnnn"
        Me.uneTage.Name = "uneTage"
        Me.uneTage.NullText = "0"
        Me.uneTage.PromptChar = " "c
        Me.uneTage.Size = New System.Drawing.Size(68, 19)
        Me.uneTage.TabIndex = 14
        Me.uneTage.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(128, 409)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 20)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Anzahl Tage"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbAusJahre
        '
        Me.cbAusJahre.Location = New System.Drawing.Point(112, 384)
        Me.cbAusJahre.Name = "cbAusJahre"
        Me.cbAusJahre.Size = New System.Drawing.Size(230, 20)
        Me.cbAusJahre.TabIndex = 13
        Me.cbAusJahre.Text = "Ausblenden nach Anzahl Tage erledigt"
        Me.cbAusJahre.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbPrioritaet
        '
        Me.cmbPrioritaet.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.cmbPrioritaet.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbPrioritaet.HasMRUList = True
        Me.cmbPrioritaet.LimitToList = True
        Me.cmbPrioritaet.Location = New System.Drawing.Point(281, 168)
        Me.cmbPrioritaet.MaxLength = 50
        Me.cmbPrioritaet.Name = "cmbPrioritaet"
        Me.cmbPrioritaet.Size = New System.Drawing.Size(68, 19)
        Me.cmbPrioritaet.TabIndex = 5
        Me.cmbPrioritaet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(128, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 20)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "Vorgabe"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbPrioritaet
        '
        Me.cbPrioritaet.Location = New System.Drawing.Point(112, 144)
        Me.cbPrioritaet.Name = "cbPrioritaet"
        Me.cbPrioritaet.Size = New System.Drawing.Size(156, 20)
        Me.cbPrioritaet.TabIndex = 4
        Me.cbPrioritaet.Text = "Priorität (A,B,C,D)"
        Me.cbPrioritaet.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneJahre
        '
        Me.uneJahre.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneJahre.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneJahre.Location = New System.Drawing.Point(281, 303)
        Me.uneJahre.MaskInput = "{LOC}-nnnn"
        Me.uneJahre.Name = "uneJahre"
        Me.uneJahre.NullText = "0"
        Me.uneJahre.PromptChar = " "c
        Me.uneJahre.Size = New System.Drawing.Size(68, 19)
        Me.uneJahre.TabIndex = 10
        Me.uneJahre.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(128, 302)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(178, 20)
        Me.Label3.TabIndex = 60
        Me.Label3.Text = "Erhöhung um Anzahl Jahre"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(128, 277)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(147, 20)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "alle Anzahl Monate"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneMonate
        '
        Me.uneMonate.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.uneMonate.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneMonate.Location = New System.Drawing.Point(281, 278)
        Me.uneMonate.MaskInput = "{LOC}-nnnn"
        Me.uneMonate.Name = "uneMonate"
        Me.uneMonate.NullText = "0"
        Me.uneMonate.PromptChar = " "c
        Me.uneMonate.Size = New System.Drawing.Size(68, 19)
        Me.uneMonate.TabIndex = 9
        Me.uneMonate.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'cbJahr
        '
        Me.cbJahr.Location = New System.Drawing.Point(112, 358)
        Me.cbJahr.Name = "cbJahr"
        Me.cbJahr.Size = New System.Drawing.Size(156, 20)
        Me.cbJahr.TabIndex = 12
        Me.cbJahr.Text = "Jahr"
        Me.cbJahr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbFAllNr
        '
        Me.cbFAllNr.Location = New System.Drawing.Point(112, 332)
        Me.cbFAllNr.Name = "cbFAllNr"
        Me.cbFAllNr.Size = New System.Drawing.Size(156, 20)
        Me.cbFAllNr.TabIndex = 11
        Me.cbFAllNr.Text = "Fall-Nr."
        Me.cbFAllNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbWiederholung
        '
        Me.cbWiederholung.Location = New System.Drawing.Point(112, 254)
        Me.cbWiederholung.Name = "cbWiederholung"
        Me.cbWiederholung.Size = New System.Drawing.Size(112, 20)
        Me.cbWiederholung.TabIndex = 8
        Me.cbWiederholung.Text = "Wiederholung"
        Me.cbWiederholung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbMonat2
        '
        Me.cbMonat2.Location = New System.Drawing.Point(112, 228)
        Me.cbMonat2.Name = "cbMonat2"
        Me.cbMonat2.Size = New System.Drawing.Size(237, 20)
        Me.cbMonat2.TabIndex = 7
        Me.cbMonat2.Text = "Eingang Unterlagen bis (Monat)"
        Me.cbMonat2.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbMonat1
        '
        Me.cbMonat1.Location = New System.Drawing.Point(112, 202)
        Me.cbMonat1.Name = "cbMonat1"
        Me.cbMonat1.Size = New System.Drawing.Size(275, 20)
        Me.cbMonat1.TabIndex = 6
        Me.cbMonat1.Text = "Erfasst bis (Monat)"
        Me.cbMonat1.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbDatumErfassung
        '
        Me.cbDatumErfassung.Location = New System.Drawing.Point(112, 92)
        Me.cbDatumErfassung.Name = "cbDatumErfassung"
        Me.cbDatumErfassung.Size = New System.Drawing.Size(156, 20)
        Me.cbDatumErfassung.TabIndex = 2
        Me.cbDatumErfassung.Text = "Erfassung abgeschlossen"
        Me.cbDatumErfassung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbDatumErledigt
        '
        Me.cbDatumErledigt.Location = New System.Drawing.Point(112, 118)
        Me.cbDatumErledigt.Name = "cbDatumErledigt"
        Me.cbDatumErledigt.Size = New System.Drawing.Size(156, 20)
        Me.cbDatumErledigt.TabIndex = 3
        Me.cbDatumErledigt.Text = "Pendenz erledigt"
        Me.cbDatumErledigt.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbDatumEingang
        '
        Me.cbDatumEingang.Location = New System.Drawing.Point(112, 66)
        Me.cbDatumEingang.Name = "cbDatumEingang"
        Me.cbDatumEingang.Size = New System.Drawing.Size(194, 20)
        Me.cbDatumEingang.TabIndex = 1
        Me.cbDatumEingang.Text = "Eingang Unterlagen komplet"
        Me.cbDatumEingang.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose1.Location = New System.Drawing.Point(274, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 32
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnDelete1.Location = New System.Drawing.Point(193, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 31
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnNeu1.Location = New System.Drawing.Point(112, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 30
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtPendenzArt
        '
        Me.txtPendenzArt.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPendenzArt.Location = New System.Drawing.Point(112, 41)
        Me.txtPendenzArt.MaxLength = 30
        Me.txtPendenzArt.Name = "txtPendenzArt"
        Me.txtPendenzArt.Size = New System.Drawing.Size(156, 19)
        Me.txtPendenzArt.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 20)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "Art"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Optionen"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnLast1
        '
        Me.btnLast1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLast1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLast1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnLast1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_ende
        Me.btnLast1.Location = New System.Drawing.Point(82, 4)
        Me.btnLast1.Name = "btnLast1"
        Me.btnLast1.Size = New System.Drawing.Size(25, 25)
        Me.btnLast1.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.btnLast1, "letzter Datensatz")
        '
        'btnFirst1
        '
        Me.btnFirst1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFirst1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirst1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnFirst1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_anfang
        Me.btnFirst1.Location = New System.Drawing.Point(4, 4)
        Me.btnFirst1.Name = "btnFirst1"
        Me.btnFirst1.Size = New System.Drawing.Size(25, 25)
        Me.btnFirst1.TabIndex = 33
        Me.ToolTip1.SetToolTip(Me.btnFirst1, "erster Datensatz")
        '
        'btnPrev1
        '
        Me.btnPrev1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrev1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrev1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnPrev1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_zurueck
        Me.btnPrev1.Location = New System.Drawing.Point(30, 4)
        Me.btnPrev1.Name = "btnPrev1"
        Me.btnPrev1.Size = New System.Drawing.Size(25, 25)
        Me.btnPrev1.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
        '
        'btnNext1
        '
        Me.btnNext1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNext1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext1.ForeColor = System.Drawing.SystemColors.Control
        Me.btnNext1.Image = My.Resources.branevo_siemi_icons_20px_pfeil_vor
        Me.btnNext1.Location = New System.Drawing.Point(56, 4)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(25, 25)
        Me.btnNext1.TabIndex = 35
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusStrip1.AutoSize = False
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 542)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(853, 22)
        Me.StatusStrip1.TabIndex = 4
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
        'frmPendenzArten
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(853, 564)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "frmPendenzArten"
        Me.Text = "Pendenzarten bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtSucheArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cbFristIntern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbTageVorherAnzeigen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbProzentErledigt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneAnzeigeTageVorher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneTage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbAusJahre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPrioritaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbPrioritaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneMonate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbFAllNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbWiederholung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMonat2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMonat1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDatumErfassung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDatumErledigt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbDatumEingang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPendenzArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnAlle As System.Windows.Forms.Button
    Friend WithEvents btnLast1 As System.Windows.Forms.Button
    Friend WithEvents btnFirst1 As System.Windows.Forms.Button
    Friend WithEvents btnPrev1 As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblArt As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtSucheArt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPendenzArt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnClose1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDelete1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbMonat2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbMonat1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbDatumErfassung As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbDatumErledigt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbDatumEingang As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbWiederholung As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbJahr As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbFAllNr As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uneJahre As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uneMonate As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbPrioritaet As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbAusJahre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmbPrioritaet As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents uneTage As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbProzentErledigt As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbTageVorherAnzeigen As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents uneAnzeigeTageVorher As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cbFristIntern As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbDauer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
