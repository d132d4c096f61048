Partial Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusRapMit1))
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblVonPro = New System.Windows.Forms.Label()
        Me.lblBisPro = New System.Windows.Forms.Label()
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt()
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt()
        Me.lblVonProNr = New System.Windows.Forms.Label()
        Me.lblBisProNr = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbIstzeitenvergleich = New System.Windows.Forms.RadioButton()
        Me.rbTagesübersicht = New System.Windows.Forms.RadioButton()
        Me.rbMitZeit = New System.Windows.Forms.RadioButton()
        Me.rbMitBetrProTag = New System.Windows.Forms.RadioButton()
        Me.rbMitBetr = New System.Windows.Forms.RadioButton()
        Me.rbohneBetrProTag = New System.Windows.Forms.RadioButton()
        Me.rbOhneBetr = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.Zeitbereich = New System.Windows.Forms.GroupBox()
        Me.cbVisum1 = New System.Windows.Forms.CheckBox()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.uneRapNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.rbZeitbereich = New System.Windows.Forms.RadioButton()
        Me.rbRapNr = New System.Windows.Forms.RadioButton()
        Me.lblBis = New System.Windows.Forms.Label()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbErfassung = New System.Windows.Forms.RadioButton()
        Me.rbRapDat = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbNurNichtAbgegeben = New System.Windows.Forms.CheckBox()
        Me.cbDetailQuer = New System.Windows.Forms.CheckBox()
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.lblProGru = New System.Windows.Forms.Label()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Zeitbereich.SuspendLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 296)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 14
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 320)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonPro
        '
        Me.lblVonPro.Location = New System.Drawing.Point(8, 344)
        Me.lblVonPro.Name = "lblVonPro"
        Me.lblVonPro.Size = New System.Drawing.Size(96, 20)
        Me.lblVonPro.TabIndex = 18
        Me.lblVonPro.Text = "von Projekt"
        Me.lblVonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisPro
        '
        Me.lblBisPro.Location = New System.Drawing.Point(8, 368)
        Me.lblBisPro.Name = "lblBisPro"
        Me.lblBisPro.Size = New System.Drawing.Size(96, 20)
        Me.lblBisPro.TabIndex = 19
        Me.lblBisPro.Text = "bis Projekt"
        Me.lblBisPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsVonProjekt1
        '
        Me.DsVonProjekt1.DataSetName = "dsVonProjekt"
        Me.DsVonProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsVonProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DsBisProjekt1
        '
        Me.DsBisProjekt1.DataSetName = "dsBisProjekt"
        Me.DsBisProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsBisProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(501, 344)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(97, 20)
        Me.lblVonProNr.TabIndex = 24
        Me.lblVonProNr.Text = "von Projekt Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(501, 369)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(97, 20)
        Me.lblBisProNr.TabIndex = 25
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 392)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "von Leistungscode"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 417)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "bis Leistungscode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 442)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Abteilung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbIstzeitenvergleich)
        Me.GroupBox1.Controls.Add(Me.rbTagesübersicht)
        Me.GroupBox1.Controls.Add(Me.rbMitZeit)
        Me.GroupBox1.Controls.Add(Me.rbMitBetrProTag)
        Me.GroupBox1.Controls.Add(Me.rbMitBetr)
        Me.GroupBox1.Controls.Add(Me.rbohneBetrProTag)
        Me.GroupBox1.Controls.Add(Me.rbOhneBetr)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 165)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Liste"
        '
        'rbIstzeitenvergleich
        '
        Me.rbIstzeitenvergleich.AutoSize = True
        Me.rbIstzeitenvergleich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbIstzeitenvergleich.Location = New System.Drawing.Point(16, 138)
        Me.rbIstzeitenvergleich.Name = "rbIstzeitenvergleich"
        Me.rbIstzeitenvergleich.Size = New System.Drawing.Size(106, 17)
        Me.rbIstzeitenvergleich.TabIndex = 6
        Me.rbIstzeitenvergleich.Text = "Istzeitenvergleich"
        '
        'rbTagesübersicht
        '
        Me.rbTagesübersicht.AutoSize = True
        Me.rbTagesübersicht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbTagesübersicht.Location = New System.Drawing.Point(16, 118)
        Me.rbTagesübersicht.Name = "rbTagesübersicht"
        Me.rbTagesübersicht.Size = New System.Drawing.Size(97, 17)
        Me.rbTagesübersicht.TabIndex = 5
        Me.rbTagesübersicht.Text = "Tagesübersicht"
        '
        'rbMitZeit
        '
        Me.rbMitZeit.AutoSize = True
        Me.rbMitZeit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMitZeit.Location = New System.Drawing.Point(16, 98)
        Me.rbMitZeit.Name = "rbMitZeit"
        Me.rbMitZeit.Size = New System.Drawing.Size(135, 17)
        Me.rbMitZeit.TabIndex = 4
        Me.rbMitZeit.Text = "Rapporte mit Arbeitszeit"
        '
        'rbMitBetrProTag
        '
        Me.rbMitBetrProTag.AutoSize = True
        Me.rbMitBetrProTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMitBetrProTag.Location = New System.Drawing.Point(16, 78)
        Me.rbMitBetrProTag.Name = "rbMitBetrProTag"
        Me.rbMitBetrProTag.Size = New System.Drawing.Size(132, 17)
        Me.rbMitBetrProTag.TabIndex = 3
        Me.rbMitBetrProTag.Text = "Rapporte mit CHF/Tag"
        '
        'rbMitBetr
        '
        Me.rbMitBetr.AutoSize = True
        Me.rbMitBetr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMitBetr.Location = New System.Drawing.Point(16, 58)
        Me.rbMitBetr.Name = "rbMitBetr"
        Me.rbMitBetr.Size = New System.Drawing.Size(108, 17)
        Me.rbMitBetr.TabIndex = 2
        Me.rbMitBetr.Text = "Rapporte mit CHF"
        '
        'rbohneBetrProTag
        '
        Me.rbohneBetrProTag.AutoSize = True
        Me.rbohneBetrProTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbohneBetrProTag.Location = New System.Drawing.Point(16, 38)
        Me.rbohneBetrProTag.Name = "rbohneBetrProTag"
        Me.rbohneBetrProTag.Size = New System.Drawing.Size(159, 17)
        Me.rbohneBetrProTag.TabIndex = 1
        Me.rbohneBetrProTag.Text = "Rapporte ohne CHF pro Tag"
        '
        'rbOhneBetr
        '
        Me.rbOhneBetr.AutoSize = True
        Me.rbOhneBetr.Checked = True
        Me.rbOhneBetr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOhneBetr.Location = New System.Drawing.Point(16, 18)
        Me.rbOhneBetr.Name = "rbOhneBetr"
        Me.rbOhneBetr.Size = New System.Drawing.Size(119, 17)
        Me.rbOhneBetr.TabIndex = 0
        Me.rbOhneBetr.TabStop = True
        Me.rbOhneBetr.Text = "Rapporte ohne CHF"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbFakturierte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBudget)
        Me.GroupBox2.Location = New System.Drawing.Point(317, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(205, 122)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Leistungen"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.AutoSize = True
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(16, 76)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(70, 17)
        Me.rbAufgaben.TabIndex = 3
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbFakturierte
        '
        Me.rbFakturierte.AutoSize = True
        Me.rbFakturierte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFakturierte.Location = New System.Drawing.Point(16, 56)
        Me.rbFakturierte.Name = "rbFakturierte"
        Me.rbFakturierte.Size = New System.Drawing.Size(173, 17)
        Me.rbFakturierte.TabIndex = 2
        Me.rbFakturierte.Text = "fakturierte Leistungen Rapporte"
        '
        'rbOffene
        '
        Me.rbOffene.AutoSize = True
        Me.rbOffene.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffene.Location = New System.Drawing.Point(16, 36)
        Me.rbOffene.Name = "rbOffene"
        Me.rbOffene.Size = New System.Drawing.Size(156, 17)
        Me.rbOffene.TabIndex = 1
        Me.rbOffene.Text = "offene Leistungen Rapporte"
        '
        'rbAlle
        '
        Me.rbAlle.AutoSize = True
        Me.rbAlle.Checked = True
        Me.rbAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlle.Location = New System.Drawing.Point(16, 18)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(142, 17)
        Me.rbAlle.TabIndex = 0
        Me.rbAlle.TabStop = True
        Me.rbAlle.Text = "alle Leistungen Rapporte"
        '
        'rbBudget
        '
        Me.rbBudget.AutoSize = True
        Me.rbBudget.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBudget.Location = New System.Drawing.Point(16, 96)
        Me.rbBudget.Name = "rbBudget"
        Me.rbBudget.Size = New System.Drawing.Size(58, 17)
        Me.rbBudget.TabIndex = 4
        Me.rbBudget.Text = "Budget"
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer"), New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = resources.GetString("SqlDeleteCommand1.CommandText")
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=WORKSTATION1;packet size=4096;user id=siemi;data source=dbserver.e" &
    "xample;persist security info=False;initial catalog=SIEMI_Beispiel"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = resources.GetString("SqlInsertCommand1.CommandText")
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId")})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = resources.GetString("SqlUpdateCommand1.CommandText")
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'SqlDataAdapter2
        '
        Me.SqlDataAdapter2.DeleteCommand = Me.SqlDeleteCommand2
        Me.SqlDataAdapter2.InsertCommand = Me.SqlInsertCommand2
        Me.SqlDataAdapter2.SelectCommand = Me.SqlSelectCommand2
        Me.SqlDataAdapter2.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer"), New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId")})})
        Me.SqlDataAdapter2.UpdateCommand = Me.SqlUpdateCommand2
        '
        'SqlDeleteCommand2
        '
        Me.SqlDeleteCommand2.CommandText = resources.GetString("SqlDeleteCommand2.CommandText")
        Me.SqlDeleteCommand2.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlInsertCommand2
        '
        Me.SqlInsertCommand2.CommandText = resources.GetString("SqlInsertCommand2.CommandText")
        Me.SqlInsertCommand2.Connection = Me.SqlConnection1
        Me.SqlInsertCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId")})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte"
        Me.SqlSelectCommand2.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = resources.GetString("SqlUpdateCommand2.CommandText")
        Me.SqlUpdateCommand2.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'Zeitbereich
        '
        Me.Zeitbereich.Controls.Add(Me.cbVisum1)
        Me.Zeitbereich.Controls.Add(Me.dtpBisDat)
        Me.Zeitbereich.Controls.Add(Me.dtpVonDat)
        Me.Zeitbereich.Controls.Add(Me.uneRapNr)
        Me.Zeitbereich.Controls.Add(Me.rbZeitbereich)
        Me.Zeitbereich.Controls.Add(Me.rbRapNr)
        Me.Zeitbereich.Controls.Add(Me.lblBis)
        Me.Zeitbereich.Location = New System.Drawing.Point(112, 211)
        Me.Zeitbereich.Name = "Zeitbereich"
        Me.Zeitbereich.Size = New System.Drawing.Size(660, 80)
        Me.Zeitbereich.TabIndex = 16
        Me.Zeitbereich.TabStop = False
        Me.Zeitbereich.Text = "Zeitbereich"
        '
        'cbVisum1
        '
        Me.cbVisum1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVisum1.Location = New System.Drawing.Point(328, 48)
        Me.cbVisum1.Name = "cbVisum1"
        Me.cbVisum1.Size = New System.Drawing.Size(326, 24)
        Me.cbVisum1.TabIndex = 5
        Me.cbVisum1.Text = "Rapport abgegeben"
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(230, 51)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(88, 19)
        Me.dtpBisDat.TabIndex = 4
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(104, 51)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(88, 19)
        Me.dtpVonDat.TabIndex = 3
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneRapNr
        '
        Me.uneRapNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Raised
        Me.uneRapNr.Location = New System.Drawing.Point(104, 26)
        Me.uneRapNr.MaskInput = "{LOC}nnnnnnnn"
        Me.uneRapNr.Name = "uneRapNr"
        Me.uneRapNr.NullText = "0"
        Me.uneRapNr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneRapNr.Size = New System.Drawing.Size(88, 19)
        Me.uneRapNr.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.uneRapNr.TabIndex = 1
        Me.uneRapNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        Me.uneRapNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'rbZeitbereich
        '
        Me.rbZeitbereich.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbZeitbereich.Location = New System.Drawing.Point(8, 48)
        Me.rbZeitbereich.Name = "rbZeitbereich"
        Me.rbZeitbereich.Size = New System.Drawing.Size(90, 24)
        Me.rbZeitbereich.TabIndex = 2
        Me.rbZeitbereich.Text = "Datum von"
        '
        'rbRapNr
        '
        Me.rbRapNr.Checked = True
        Me.rbRapNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbRapNr.Location = New System.Drawing.Point(8, 23)
        Me.rbRapNr.Name = "rbRapNr"
        Me.rbRapNr.Size = New System.Drawing.Size(88, 24)
        Me.rbRapNr.TabIndex = 0
        Me.rbRapNr.TabStop = True
        Me.rbRapNr.Text = "Rapport-Nr."
        '
        'lblBis
        '
        Me.lblBis.Location = New System.Drawing.Point(200, 50)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(24, 20)
        Me.lblBis.TabIndex = 137
        Me.lblBis.Text = "bis"
        Me.lblBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 592)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 13
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbErfassung)
        Me.GroupBox3.Controls.Add(Me.rbRapDat)
        Me.GroupBox3.Location = New System.Drawing.Point(540, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(232, 63)
        Me.GroupBox3.TabIndex = 17
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Sortierung"
        '
        'rbErfassung
        '
        Me.rbErfassung.AutoSize = True
        Me.rbErfassung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbErfassung.Location = New System.Drawing.Point(16, 36)
        Me.rbErfassung.Name = "rbErfassung"
        Me.rbErfassung.Size = New System.Drawing.Size(183, 17)
        Me.rbErfassung.TabIndex = 1
        Me.rbErfassung.Text = "Rapportdatum, gemäss Erfassung"
        '
        'rbRapDat
        '
        Me.rbRapDat.AutoSize = True
        Me.rbRapDat.Checked = True
        Me.rbRapDat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbRapDat.Location = New System.Drawing.Point(16, 18)
        Me.rbRapDat.Name = "rbRapDat"
        Me.rbRapDat.Size = New System.Drawing.Size(176, 17)
        Me.rbRapDat.TabIndex = 0
        Me.rbRapDat.TabStop = True
        Me.rbRapDat.Text = "Rapportdatum, Projekt, Leistung"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 567)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 33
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
        Me.btnQuit.TabIndex = 21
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
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbVonMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(112, 297)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbBisMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(112, 321)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 2
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbBisProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisProNr.DataMember = "mProjekte"
        Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
        Me.cmbBisProNr.DisplayMember = "ProjekteNummer"
        Me.cmbBisProNr.HasMRUList = True
        Me.cmbBisProNr.LimitToList = True
        Me.cmbBisProNr.Location = New System.Drawing.Point(606, 369)
        Me.cmbBisProNr.MaxLength = 50
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbBisProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisProNr.TabIndex = 6
        Me.cmbBisProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisProNr.ValueMember = "ProjekteId"
        '
        'cmbVonProNr
        '
        Me.cmbVonProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbVonProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonProNr.DataMember = "mProjekte"
        Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
        Me.cmbVonProNr.DisplayMember = "ProjekteNummer"
        Me.cmbVonProNr.HasMRUList = True
        Me.cmbVonProNr.LimitToList = True
        Me.cmbVonProNr.Location = New System.Drawing.Point(606, 344)
        Me.cmbVonProNr.MaxLength = 50
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbVonProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonProNr.TabIndex = 5
        Me.cmbVonProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonProNr.ValueMember = "ProjekteId"
        '
        'cmbBisPro
        '
        Me.cmbBisPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbBisPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.HasMRUList = True
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(112, 369)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Nullable = False
        Me.cmbBisPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisPro.TabIndex = 4
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisPro.ValueMember = "ProjekteId"
        '
        'cmbVonPro
        '
        Me.cmbVonPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbVonPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.HasMRUList = True
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(112, 345)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Nullable = False
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 3
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'cmbBisLst
        '
        Me.cmbBisLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbBisLst.HasMRUList = True
        Me.cmbBisLst.LimitToList = True
        Me.cmbBisLst.Location = New System.Drawing.Point(112, 418)
        Me.cmbBisLst.MaxLength = 50
        Me.cmbBisLst.Name = "cmbBisLst"
        Me.cmbBisLst.Nullable = False
        Me.cmbBisLst.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisLst.TabIndex = 8
        Me.cmbBisLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonLst
        '
        Me.cmbVonLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbVonLst.HasMRUList = True
        Me.cmbVonLst.LimitToList = True
        Me.cmbVonLst.Location = New System.Drawing.Point(112, 393)
        Me.cmbVonLst.MaxLength = 50
        Me.cmbVonLst.Name = "cmbVonLst"
        Me.cmbVonLst.Nullable = False
        Me.cmbVonLst.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonLst.TabIndex = 7
        Me.cmbVonLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 567)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(370, 19)
        Me.ComboInstalledPrinters.TabIndex = 12
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.None
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 443)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 9
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbNurNichtAbgegeben
        '
        Me.cbNurNichtAbgegeben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNurNichtAbgegeben.Location = New System.Drawing.Point(333, 166)
        Me.cbNurNichtAbgegeben.Name = "cbNurNichtAbgegeben"
        Me.cbNurNichtAbgegeben.Size = New System.Drawing.Size(189, 24)
        Me.cbNurNichtAbgegeben.TabIndex = 16
        Me.cbNurNichtAbgegeben.Text = "nur nicht abgegebene Rapporte"
        '
        'cbDetailQuer
        '
        Me.cbDetailQuer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDetailQuer.Location = New System.Drawing.Point(556, 109)
        Me.cbDetailQuer.Name = "cbDetailQuer"
        Me.cbDetailQuer.Size = New System.Drawing.Size(189, 24)
        Me.cbDetailQuer.TabIndex = 18
        Me.cbDetailQuer.Text = "Detailliste (Querformat)"
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(112, 468)
        Me.lbProjektgruppen.Name = "lbProjektgruppen"
        Me.lbProjektgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbProjektgruppen.TabIndex = 10
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(376, 468)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 11
        '
        'lblProGru
        '
        Me.lblProGru.Location = New System.Drawing.Point(8, 465)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(104, 20)
        Me.lblProGru.TabIndex = 195
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmAusRapMit1
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(791, 621)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.lblProGru)
        Me.Controls.Add(Me.cbDetailQuer)
        Me.Controls.Add(Me.cbNurNichtAbgegeben)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.cmbBisLst)
        Me.Controls.Add(Me.cmbVonLst)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.Zeitbereich)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.lblBisPro)
        Me.Controls.Add(Me.lblVonPro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(790, 550)
        Me.Name = "frmAusRapMit1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Rapporte - Mitarbeiter"
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Zeitbereich.ResumeLayout(False)
        Me.Zeitbereich.PerformLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneRapNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
