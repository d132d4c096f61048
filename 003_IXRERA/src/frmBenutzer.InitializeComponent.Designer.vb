Partial Class frmBenutzer
    Inherits System.Windows.Forms.Form

    'Windows Form-Designer erforderlich
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBenutzer))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.btnDel = New Infragistics.Win.Misc.UltraButton
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.txtBenutzerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnAlle = New System.Windows.Forms.Button
        Me.lblBenutzer = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnClose1 = New Infragistics.Win.Misc.UltraButton
        Me.btnDelete1 = New Infragistics.Win.Misc.UltraButton
        Me.btnNeu1 = New Infragistics.Win.Misc.UltraButton
        Me.cmbKurzz = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbStatus = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.txtPasswortW = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtPasswort = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtBenutzer = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnLast1 = New System.Windows.Forms.Button
        Me.btnFirst1 = New System.Windows.Forms.Button
        Me.btnPrev1 = New System.Windows.Forms.Button
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnDefault = New Infragistics.Win.Misc.UltraButton
        Me.btnClose2 = New Infragistics.Win.Misc.UltraButton
        Me.btnSave2 = New Infragistics.Win.Misc.UltraButton
        Me.DataGridStatus = New System.Windows.Forms.DataGridView
        Me.MenuId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Hauptmenu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Untermenu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Untermenu2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Admin = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User1 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User2 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User3 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User4 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User5 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User6 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User7 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User8 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.User9 = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.DsAdressen = New IXRERA.dsAdressen
        Me.DsAdressenBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.txtBenutzerName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.cmbKurzz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswortW, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.DsAdressen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsAdressenBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1004, 496)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnClose)
        Me.TabPage1.Controls.Add(Me.btnDel)
        Me.TabPage1.Controls.Add(Me.btnNeu)
        Me.TabPage1.Controls.Add(Me.btnOK)
        Me.TabPage1.Controls.Add(Me.txtBenutzerName)
        Me.TabPage1.Controls.Add(Me.btnAlle)
        Me.TabPage1.Controls.Add(Me.lblBenutzer)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(996, 470)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Übersicht"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(593, 7)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnDel.Location = New System.Drawing.Point(512, 7)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 11
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnNeu.Location = New System.Drawing.Point(350, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 3
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnOK.Location = New System.Drawing.Point(431, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "&Wählen"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtBenutzerName
        '
        Me.txtBenutzerName.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBenutzerName.Location = New System.Drawing.Point(58, 9)
        Me.txtBenutzerName.MaxLength = 50
        Me.txtBenutzerName.Name = "txtBenutzerName"
        Me.txtBenutzerName.Size = New System.Drawing.Size(256, 19)
        Me.txtBenutzerName.TabIndex = 7
        '
        'btnAlle
        '
        Me.btnAlle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAlle.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAlle.Image = CType(resources.GetObject("btnAlle.Image"), System.Drawing.Image)
        Me.btnAlle.Location = New System.Drawing.Point(318, 6)
        Me.btnAlle.Name = "btnAlle"
        Me.btnAlle.Size = New System.Drawing.Size(25, 25)
        Me.btnAlle.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnAlle, "Auswahl löschen")
        '
        'lblBenutzer
        '
        Me.lblBenutzer.Location = New System.Drawing.Point(8, 8)
        Me.lblBenutzer.Name = "lblBenutzer"
        Me.lblBenutzer.Size = New System.Drawing.Size(54, 20)
        Me.lblBenutzer.TabIndex = 2
        Me.lblBenutzer.Text = "Benutzer"
        Me.lblBenutzer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.Controls.Add(Me.btnClose1)
        Me.TabPage2.Controls.Add(Me.btnDelete1)
        Me.TabPage2.Controls.Add(Me.btnNeu1)
        Me.TabPage2.Controls.Add(Me.cmbKurzz)
        Me.TabPage2.Controls.Add(Me.cmbStatus)
        Me.TabPage2.Controls.Add(Me.txtPasswortW)
        Me.TabPage2.Controls.Add(Me.txtPasswort)
        Me.TabPage2.Controls.Add(Me.txtBenutzer)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.btnLast1)
        Me.TabPage2.Controls.Add(Me.btnFirst1)
        Me.TabPage2.Controls.Add(Me.btnPrev1)
        Me.TabPage2.Controls.Add(Me.btnNext1)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(996, 470)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Detail"
        '
        'btnClose1
        '
        Me.btnClose1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose1.Location = New System.Drawing.Point(298, 7)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Size = New System.Drawing.Size(75, 23)
        Me.btnClose1.TabIndex = 8
        Me.btnClose1.Text = "&Schliessen"
        Me.btnClose1.UseAppStyling = False
        Me.btnClose1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDelete1
        '
        Me.btnDelete1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnDelete1.Location = New System.Drawing.Point(217, 7)
        Me.btnDelete1.Name = "btnDelete1"
        Me.btnDelete1.Size = New System.Drawing.Size(75, 23)
        Me.btnDelete1.TabIndex = 7
        Me.btnDelete1.Text = "&Löschen"
        Me.btnDelete1.UseAppStyling = False
        Me.btnDelete1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu1
        '
        Me.btnNeu1.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnNeu1.Location = New System.Drawing.Point(136, 7)
        Me.btnNeu1.Name = "btnNeu1"
        Me.btnNeu1.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu1.TabIndex = 6
        Me.btnNeu1.Text = "&Neu"
        Me.btnNeu1.UseAppStyling = False
        Me.btnNeu1.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbKurzz
        '
        Me.cmbKurzz.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbKurzz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbKurzz.LimitToList = True
        Me.cmbKurzz.Location = New System.Drawing.Point(136, 145)
        Me.cmbKurzz.MaxLength = 6
        Me.cmbKurzz.Name = "cmbKurzz"
        Me.cmbKurzz.Size = New System.Drawing.Size(119, 19)
        Me.cmbKurzz.TabIndex = 5
        Me.cmbKurzz.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbStatus
        '
        Me.cmbStatus.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbStatus.LimitToList = True
        Me.cmbStatus.Location = New System.Drawing.Point(136, 121)
        Me.cmbStatus.MaxLength = 30
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(119, 19)
        Me.cmbStatus.TabIndex = 4
        Me.cmbStatus.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtPasswortW
        '
        Me.txtPasswortW.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPasswortW.Location = New System.Drawing.Point(136, 97)
        Me.txtPasswortW.MaxLength = 100
        Me.txtPasswortW.Name = "txtPasswortW"
        Me.txtPasswortW.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswortW.Size = New System.Drawing.Size(242, 19)
        Me.txtPasswortW.TabIndex = 3
        '
        'txtPasswort
        '
        Me.txtPasswort.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtPasswort.Location = New System.Drawing.Point(136, 73)
        Me.txtPasswort.MaxLength = 100
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(242, 19)
        Me.txtPasswort.TabIndex = 2
        '
        'txtBenutzer
        '
        Me.txtBenutzer.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtBenutzer.Location = New System.Drawing.Point(136, 49)
        Me.txtBenutzer.MaxLength = 50
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.Size = New System.Drawing.Size(242, 19)
        Me.txtBenutzer.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Mitarbeiter"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 20)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Status"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Passwort wiederholen"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Passwort"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnLast1.TabIndex = 12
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
        Me.btnFirst1.TabIndex = 9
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
        Me.btnPrev1.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnPrev1, "vorheriger Datensatz")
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
        Me.btnNext1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnNext1, "nächster Datensatz")
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnDefault)
        Me.TabPage3.Controls.Add(Me.btnClose2)
        Me.TabPage3.Controls.Add(Me.btnSave2)
        Me.TabPage3.Controls.Add(Me.DataGridStatus)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(996, 470)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Zugriffsrechte"
        '
        'btnDefault
        '
        Me.btnDefault.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnDefault.Location = New System.Drawing.Point(171, 6)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(75, 23)
        Me.btnDefault.TabIndex = 10
        Me.btnDefault.Text = "&Default"
        Me.btnDefault.UseAppStyling = False
        Me.btnDefault.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnClose2
        '
        Me.btnClose2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnClose2.Location = New System.Drawing.Point(90, 6)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Size = New System.Drawing.Size(75, 23)
        Me.btnClose2.TabIndex = 2
        Me.btnClose2.Text = "Schliess&en"
        Me.btnClose2.UseAppStyling = False
        Me.btnClose2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnSave2
        '
        Me.btnSave2.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsXPCommandButton
        Me.btnSave2.Location = New System.Drawing.Point(9, 6)
        Me.btnSave2.Name = "btnSave2"
        Me.btnSave2.Size = New System.Drawing.Size(75, 23)
        Me.btnSave2.TabIndex = 1
        Me.btnSave2.Text = "&Speichern"
        Me.btnSave2.UseAppStyling = False
        Me.btnSave2.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'DataGridStatus
        '
        Me.DataGridStatus.AllowUserToAddRows = False
        Me.DataGridStatus.AllowUserToDeleteRows = False
        Me.DataGridStatus.AllowUserToResizeRows = False
        Me.DataGridStatus.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridStatus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridStatus.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MenuId, Me.Hauptmenu, Me.Untermenu, Me.Untermenu2, Me.Admin, Me.User1, Me.User2, Me.User3, Me.User4, Me.User5, Me.User6, Me.User7, Me.User8, Me.User9})
        Me.DataGridStatus.Location = New System.Drawing.Point(9, 35)
        Me.DataGridStatus.MultiSelect = False
        Me.DataGridStatus.Name = "DataGridStatus"
        Me.DataGridStatus.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        Me.DataGridStatus.RowHeadersVisible = False
        Me.DataGridStatus.Size = New System.Drawing.Size(979, 432)
        Me.DataGridStatus.TabIndex = 0
        '
        'MenuId
        '
        Me.MenuId.HeaderText = "MenuId"
        Me.MenuId.Name = "MenuId"
        Me.MenuId.ReadOnly = True
        Me.MenuId.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.MenuId.Visible = False
        '
        'Hauptmenu
        '
        Me.Hauptmenu.FillWeight = 150.0!
        Me.Hauptmenu.HeaderText = "Hauptmenü"
        Me.Hauptmenu.Name = "Hauptmenu"
        Me.Hauptmenu.ReadOnly = True
        Me.Hauptmenu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Hauptmenu.Width = 150
        '
        'Untermenu
        '
        Me.Untermenu.FillWeight = 150.0!
        Me.Untermenu.HeaderText = "Untermenü"
        Me.Untermenu.Name = "Untermenu"
        Me.Untermenu.ReadOnly = True
        Me.Untermenu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Untermenu.Width = 150
        '
        'Untermenu2
        '
        Me.Untermenu2.FillWeight = 150.0!
        Me.Untermenu2.HeaderText = "Untermenü 2"
        Me.Untermenu2.Name = "Untermenu2"
        Me.Untermenu2.Width = 150
        '
        'Admin
        '
        Me.Admin.FillWeight = 50.0!
        Me.Admin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Admin.HeaderText = "Admin"
        Me.Admin.Name = "Admin"
        Me.Admin.ReadOnly = True
        Me.Admin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Admin.Width = 50
        '
        'User1
        '
        Me.User1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User1.HeaderText = "User1"
        Me.User1.Name = "User1"
        Me.User1.Width = 50
        '
        'User2
        '
        Me.User2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User2.HeaderText = "User2"
        Me.User2.Name = "User2"
        Me.User2.Width = 50
        '
        'User3
        '
        Me.User3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User3.HeaderText = "User3"
        Me.User3.Name = "User3"
        Me.User3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.User3.Width = 50
        '
        'User4
        '
        Me.User4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User4.HeaderText = "User4"
        Me.User4.Name = "User4"
        Me.User4.Width = 50
        '
        'User5
        '
        Me.User5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User5.HeaderText = "User5"
        Me.User5.Name = "User5"
        Me.User5.Width = 50
        '
        'User6
        '
        Me.User6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User6.HeaderText = "User6"
        Me.User6.Name = "User6"
        Me.User6.Width = 50
        '
        'User7
        '
        Me.User7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User7.HeaderText = "User7"
        Me.User7.Name = "User7"
        Me.User7.Width = 50
        '
        'User8
        '
        Me.User8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User8.HeaderText = "User8"
        Me.User8.Name = "User8"
        Me.User8.Width = 50
        '
        'User9
        '
        Me.User9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.User9.HeaderText = "User9"
        Me.User9.Name = "User9"
        Me.User9.Width = 50
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 499)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1004, 22)
        Me.StatusStrip1.TabIndex = 281
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        '
        'DsAdressen
        '
        Me.DsAdressen.DataSetName = "dsAdressen"
        Me.DsAdressen.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsAdressen.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DsAdressenBindingSource
        '
        Me.DsAdressenBindingSource.DataSource = Me.DsAdressen
        Me.DsAdressenBindingSource.Position = 0
        '
        'frmBenutzer
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1004, 521)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 360)
        Me.Name = "frmBenutzer"
        Me.Text = "Benutzer bearbeiten"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.txtBenutzerName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.cmbKurzz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswortW, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.DataGridStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.DsAdressen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsAdressenBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
