Partial Class frmAusFakUe
    Inherits System.Windows.Forms.Form

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    '         Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    '         Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusFakUe))
        Me.btnAdrGru = New System.Windows.Forms.Button
        Me.btnProGru = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblProGru = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblBisProNr = New System.Windows.Forms.Label
        Me.lblVonProNr = New System.Windows.Forms.Label
        Me.lblBisPro = New System.Windows.Forms.Label
        Me.lblvonPro = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbFaellig = New System.Windows.Forms.RadioButton
        Me.rbZahlungen = New System.Windows.Forms.RadioButton
        Me.rbVereinnahmt = New System.Windows.Forms.RadioButton
        Me.rbAlle = New System.Windows.Forms.RadioButton
        Me.rbBezahlt = New System.Windows.Forms.RadioButton
        Me.rbOffen = New System.Windows.Forms.RadioButton
        Me.rbVereinbart = New System.Windows.Forms.RadioButton
        Me.cbohneSpZa = New System.Windows.Forms.CheckBox
        Me.cbKomm = New System.Windows.Forms.CheckBox
        Me.cbNurProNr = New System.Windows.Forms.CheckBox
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand
        Me.lblAbteilung = New System.Windows.Forms.Label
        Me.gbSort = New System.Windows.Forms.GroupBox
        Me.rbSortSaldo = New System.Windows.Forms.RadioButton
        Me.rbSortFakDat = New System.Windows.Forms.RadioButton
        Me.rbSortPro = New System.Windows.Forms.RadioButton
        Me.rbSortFakNr = New System.Windows.Forms.RadioButton
        Me.lbBetragVon = New System.Windows.Forms.Label
        Me.lbBetragBis = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblStichDatum = New System.Windows.Forms.Label
        Me.cbDirekt = New System.Windows.Forms.CheckBox
        Me.cbGruProjekte = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.dtpStichDatum = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.uneVonBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.uneBisBetrag = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton
        Me.btnOK = New Infragistics.Win.Misc.UltraButton
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.cbMWSTLst = New System.Windows.Forms.CheckBox
        Me.lbBanken = New System.Windows.Forms.Label
        Me.cmbBanken = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.GroupBox2.SuspendLayout()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSort.SuspendLayout()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStichDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneVonBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneBisBetrag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(372, 445)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe hinzufügen")
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(372, 346)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Projektgruppe hinzufügen")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 442)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 201
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProGru
        '
        Me.lblProGru.Location = New System.Drawing.Point(8, 346)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(104, 20)
        Me.lblProGru.TabIndex = 200
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(221, 271)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 20)
        Me.Label11.TabIndex = 217
        Me.Label11.Text = "bis"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 271)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 216
        Me.Label10.Text = "Zeitbereich"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(490, 248)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(128, 20)
        Me.lblBisProNr.TabIndex = 215
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(490, 224)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(128, 20)
        Me.lblVonProNr.TabIndex = 214
        Me.lblVonProNr.Text = "von Projekt Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisPro
        '
        Me.lblBisPro.Location = New System.Drawing.Point(8, 248)
        Me.lblBisPro.Name = "lblBisPro"
        Me.lblBisPro.Size = New System.Drawing.Size(104, 20)
        Me.lblBisPro.TabIndex = 213
        Me.lblBisPro.Text = "bis Projekt"
        Me.lblBisPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvonPro
        '
        Me.lblvonPro.Location = New System.Drawing.Point(8, 224)
        Me.lblvonPro.Name = "lblvonPro"
        Me.lblvonPro.Size = New System.Drawing.Size(104, 20)
        Me.lblvonPro.TabIndex = 212
        Me.lblvonPro.Text = "von Projekt"
        Me.lblvonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbFaellig)
        Me.GroupBox2.Controls.Add(Me.rbZahlungen)
        Me.GroupBox2.Controls.Add(Me.rbVereinnahmt)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBezahlt)
        Me.GroupBox2.Controls.Add(Me.rbOffen)
        Me.GroupBox2.Controls.Add(Me.rbVereinbart)
        Me.GroupBox2.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(256, 168)
        Me.GroupBox2.TabIndex = 16
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Liste"
        '
        'rbFaellig
        '
        Me.rbFaellig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFaellig.Location = New System.Drawing.Point(16, 36)
        Me.rbFaellig.Name = "rbFaellig"
        Me.rbFaellig.Size = New System.Drawing.Size(232, 24)
        Me.rbFaellig.TabIndex = 102
        Me.rbFaellig.Text = "unausgeglichene Fakturen (Fälligkeiten)"
        '
        'rbZahlungen
        '
        Me.rbZahlungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbZahlungen.Location = New System.Drawing.Point(16, 96)
        Me.rbZahlungen.Name = "rbZahlungen"
        Me.rbZahlungen.Size = New System.Drawing.Size(184, 24)
        Me.rbZahlungen.TabIndex = 105
        Me.rbZahlungen.Text = "alle Zahlungen"
        '
        'rbVereinnahmt
        '
        Me.rbVereinnahmt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVereinnahmt.Location = New System.Drawing.Point(16, 116)
        Me.rbVereinnahmt.Name = "rbVereinnahmt"
        Me.rbVereinnahmt.Size = New System.Drawing.Size(200, 24)
        Me.rbVereinnahmt.TabIndex = 106
        Me.rbVereinnahmt.Text = "MWST-Abrechnung vereinnahmt"
        '
        'rbAlle
        '
        Me.rbAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlle.Location = New System.Drawing.Point(16, 76)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(184, 24)
        Me.rbAlle.TabIndex = 104
        Me.rbAlle.Text = "alle Fakturen"
        '
        'rbBezahlt
        '
        Me.rbBezahlt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbBezahlt.Location = New System.Drawing.Point(16, 56)
        Me.rbBezahlt.Name = "rbBezahlt"
        Me.rbBezahlt.Size = New System.Drawing.Size(168, 24)
        Me.rbBezahlt.TabIndex = 103
        Me.rbBezahlt.Text = "ausgeglichene Fakturen"
        '
        'rbOffen
        '
        Me.rbOffen.Checked = True
        Me.rbOffen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffen.Location = New System.Drawing.Point(16, 16)
        Me.rbOffen.Name = "rbOffen"
        Me.rbOffen.Size = New System.Drawing.Size(168, 24)
        Me.rbOffen.TabIndex = 101
        Me.rbOffen.TabStop = True
        Me.rbOffen.Text = "unausgeglichene Fakturen"
        '
        'rbVereinbart
        '
        Me.rbVereinbart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVereinbart.Location = New System.Drawing.Point(16, 136)
        Me.rbVereinbart.Name = "rbVereinbart"
        Me.rbVereinbart.Size = New System.Drawing.Size(184, 24)
        Me.rbVereinbart.TabIndex = 107
        Me.rbVereinbart.Text = "MWST-Abrechnung vereinbart"
        '
        'cbohneSpZa
        '
        Me.cbohneSpZa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbohneSpZa.Location = New System.Drawing.Point(536, 68)
        Me.cbohneSpZa.Name = "cbohneSpZa"
        Me.cbohneSpZa.Size = New System.Drawing.Size(176, 24)
        Me.cbohneSpZa.TabIndex = 19
        Me.cbohneSpZa.Text = "ohne spätere Zahlungen"
        '
        'cbKomm
        '
        Me.cbKomm.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbKomm.Location = New System.Drawing.Point(536, 48)
        Me.cbKomm.Name = "cbKomm"
        Me.cbKomm.Size = New System.Drawing.Size(176, 24)
        Me.cbKomm.TabIndex = 18
        Me.cbKomm.Text = "mit Kommentar"
        '
        'cbNurProNr
        '
        Me.cbNurProNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNurProNr.Location = New System.Drawing.Point(536, 88)
        Me.cbNurProNr.Name = "cbNurProNr"
        Me.cbNurProNr.Size = New System.Drawing.Size(176, 24)
        Me.cbNurProNr.TabIndex = 20
        Me.cbNurProNr.Text = "nur mit Projekt-Nr."
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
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
        Me.SqlConnection1.ConnectionString = "workstation id=ARBEITSPLATZ1;packet size=4096;user id=siemi;data source=dbserver.example;pe" & _
            "rsist security info=False;initial catalog=SIEMI_Mandant"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = resources.GetString("SqlInsertCommand1.CommandText")
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer")})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = resources.GetString("SqlUpdateCommand1.CommandText")
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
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
        'SqlDataAdapter2
        '
        Me.SqlDataAdapter2.DeleteCommand = Me.SqlDeleteCommand2
        Me.SqlDataAdapter2.InsertCommand = Me.SqlInsertCommand2
        Me.SqlDataAdapter2.SelectCommand = Me.SqlSelectCommand2
        Me.SqlDataAdapter2.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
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
        Me.SqlInsertCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer")})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte"
        Me.SqlSelectCommand2.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = resources.GetString("SqlUpdateCommand2.CommandText")
        Me.SqlUpdateCommand2.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'lblAbteilung
        '
        Me.lblAbteilung.Location = New System.Drawing.Point(8, 295)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Size = New System.Drawing.Size(104, 20)
        Me.lblAbteilung.TabIndex = 219
        Me.lblAbteilung.Text = "Abteilung"
        Me.lblAbteilung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbSort
        '
        Me.gbSort.Controls.Add(Me.rbSortSaldo)
        Me.gbSort.Controls.Add(Me.rbSortFakDat)
        Me.gbSort.Controls.Add(Me.rbSortPro)
        Me.gbSort.Controls.Add(Me.rbSortFakNr)
        Me.gbSort.Location = New System.Drawing.Point(376, 40)
        Me.gbSort.Name = "gbSort"
        Me.gbSort.Size = New System.Drawing.Size(152, 112)
        Me.gbSort.TabIndex = 17
        Me.gbSort.TabStop = False
        Me.gbSort.Text = "Sortierung"
        '
        'rbSortSaldo
        '
        Me.rbSortSaldo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortSaldo.Location = New System.Drawing.Point(16, 36)
        Me.rbSortSaldo.Name = "rbSortSaldo"
        Me.rbSortSaldo.Size = New System.Drawing.Size(128, 24)
        Me.rbSortSaldo.TabIndex = 132
        Me.rbSortSaldo.Text = "Saldo"
        '
        'rbSortFakDat
        '
        Me.rbSortFakDat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortFakDat.Location = New System.Drawing.Point(16, 76)
        Me.rbSortFakDat.Name = "rbSortFakDat"
        Me.rbSortFakDat.Size = New System.Drawing.Size(128, 24)
        Me.rbSortFakDat.TabIndex = 135
        Me.rbSortFakDat.Text = "Fakturadatum"
        '
        'rbSortPro
        '
        Me.rbSortPro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortPro.Location = New System.Drawing.Point(16, 56)
        Me.rbSortPro.Name = "rbSortPro"
        Me.rbSortPro.Size = New System.Drawing.Size(128, 24)
        Me.rbSortPro.TabIndex = 133
        Me.rbSortPro.Text = "Projekt"
        '
        'rbSortFakNr
        '
        Me.rbSortFakNr.Checked = True
        Me.rbSortFakNr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortFakNr.Location = New System.Drawing.Point(16, 16)
        Me.rbSortFakNr.Name = "rbSortFakNr"
        Me.rbSortFakNr.Size = New System.Drawing.Size(128, 24)
        Me.rbSortFakNr.TabIndex = 131
        Me.rbSortFakNr.TabStop = True
        Me.rbSortFakNr.Text = "Fakturanummer"
        '
        'lbBetragVon
        '
        Me.lbBetragVon.Location = New System.Drawing.Point(416, 346)
        Me.lbBetragVon.Name = "lbBetragVon"
        Me.lbBetragVon.Size = New System.Drawing.Size(82, 20)
        Me.lbBetragVon.TabIndex = 222
        Me.lbBetragVon.Text = "Betrag von"
        Me.lbBetragVon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbBetragBis
        '
        Me.lbBetragBis.Location = New System.Drawing.Point(585, 346)
        Me.lbBetragBis.Name = "lbBetragBis"
        Me.lbBetragBis.Size = New System.Drawing.Size(27, 20)
        Me.lbBetragBis.TabIndex = 224
        Me.lbBetragBis.Text = "bis"
        Me.lbBetragBis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStichDatum
        '
        Me.lblStichDatum.Location = New System.Drawing.Point(487, 271)
        Me.lblStichDatum.Name = "lblStichDatum"
        Me.lblStichDatum.Size = New System.Drawing.Size(128, 20)
        Me.lblStichDatum.TabIndex = 226
        Me.lblStichDatum.Text = "Stichdatum Fälligkeiten"
        Me.lblStichDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 570)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 15
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'cbGruProjekte
        '
        Me.cbGruProjekte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGruProjekte.Location = New System.Drawing.Point(536, 108)
        Me.cbGruProjekte.Name = "cbGruProjekte"
        Me.cbGruProjekte.Size = New System.Drawing.Size(184, 24)
        Me.cbGruProjekte.TabIndex = 21
        Me.cbGruProjekte.Text = "pro Projekt"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 542)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 229
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisProNr.DataMember = "mProjekte"
        Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
        Me.cmbBisProNr.DisplayMember = "ProjekteNummer"
        Me.cmbBisProNr.HasMRUList = True
        Me.cmbBisProNr.LimitToList = True
        Me.cmbBisProNr.Location = New System.Drawing.Point(618, 249)
        Me.cmbBisProNr.MaxLength = 50
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbBisProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisProNr.TabIndex = 3
        Me.cmbBisProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisProNr.ValueMember = "ProjekteId"
        '
        'cmbVonProNr
        '
        Me.cmbVonProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonProNr.DataMember = "mProjekte"
        Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
        Me.cmbVonProNr.DisplayMember = "ProjekteNummer"
        Me.cmbVonProNr.HasMRUList = True
        Me.cmbVonProNr.LimitToList = True
        Me.cmbVonProNr.Location = New System.Drawing.Point(618, 225)
        Me.cmbVonProNr.MaxLength = 50
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbVonProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonProNr.TabIndex = 2
        Me.cmbVonProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonProNr.ValueMember = "ProjekteId"
        '
        'cmbBisPro
        '
        Me.cmbBisPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(112, 249)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisPro.TabIndex = 1
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisPro.ValueMember = "ProjekteId"
        '
        'cmbVonPro
        '
        Me.cmbVonPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(112, 225)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 0
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(274, 272)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 5
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(112, 272)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 4
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpStichDatum
        '
        Me.dtpStichDatum.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpStichDatum.Location = New System.Drawing.Point(618, 272)
        Me.dtpStichDatum.Name = "dtpStichDatum"
        Me.dtpStichDatum.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpStichDatum.Size = New System.Drawing.Size(92, 19)
        Me.dtpStichDatum.TabIndex = 6
        Me.dtpStichDatum.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 296)
        Me.cmbAbteilung.MaxLength = 10
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Size = New System.Drawing.Size(92, 19)
        Me.cmbAbteilung.TabIndex = 8
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 543)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(370, 19)
        Me.ComboInstalledPrinters.TabIndex = 14
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneVonBetrag
        '
        Me.uneVonBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneVonBetrag.Location = New System.Drawing.Point(504, 347)
        Me.uneVonBetrag.MaskInput = "{LOC}-nn,nnn"
        Me.uneVonBetrag.Name = "uneVonBetrag"
        Me.uneVonBetrag.NullText = "0"
        Me.uneVonBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneVonBetrag.Size = New System.Drawing.Size(75, 19)
        Me.uneVonBetrag.TabIndex = 11
        Me.uneVonBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'uneBisBetrag
        '
        Me.uneBisBetrag.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneBisBetrag.Location = New System.Drawing.Point(618, 347)
        Me.uneBisBetrag.MaskInput = "{LOC}-nn,nnn"
        Me.uneBisBetrag.Name = "uneBisBetrag"
        Me.uneBisBetrag.NullText = "0"
        Me.uneBisBetrag.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneBisBetrag.Size = New System.Drawing.Size(75, 19)
        Me.uneBisBetrag.TabIndex = 12
        Me.uneBisBetrag.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(112, 445)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(254, 93)
        Me.lbAdressgruppen.TabIndex = 231
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(112, 346)
        Me.lbProjektgruppen.Name = "lbProjektgruppen"
        Me.lbProjektgruppen.Size = New System.Drawing.Size(254, 93)
        Me.lbProjektgruppen.TabIndex = 230
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 31
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.VisualStudio2005Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cbMWSTLst
        '
        Me.cbMWSTLst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMWSTLst.Location = New System.Drawing.Point(536, 128)
        Me.cbMWSTLst.Name = "cbMWSTLst"
        Me.cbMWSTLst.Size = New System.Drawing.Size(184, 24)
        Me.cbMWSTLst.TabIndex = 22
        Me.cbMWSTLst.Text = "MWST pro Leistung"
        '
        'lbBanken
        '
        Me.lbBanken.Location = New System.Drawing.Point(8, 320)
        Me.lbBanken.Name = "lbBanken"
        Me.lbBanken.Size = New System.Drawing.Size(98, 20)
        Me.lbBanken.TabIndex = 232
        Me.lbBanken.Text = "Geldkonto"
        Me.lbBanken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBanken
        '
        Me.cmbBanken.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBanken.LimitToList = True
        Me.cmbBanken.Location = New System.Drawing.Point(112, 321)
        Me.cmbBanken.MaxLength = 10
        Me.cmbBanken.Name = "cmbBanken"
        Me.cmbBanken.Size = New System.Drawing.Size(254, 19)
        Me.cmbBanken.TabIndex = 9
        Me.cmbBanken.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmAusFakUe
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(768, 604)
        Me.Controls.Add(Me.cmbBanken)
        Me.Controls.Add(Me.lbBanken)
        Me.Controls.Add(Me.cbMWSTLst)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.uneBisBetrag)
        Me.Controls.Add(Me.uneVonBetrag)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.dtpStichDatum)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbGruProjekte)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.lblStichDatum)
        Me.Controls.Add(Me.lbBetragBis)
        Me.Controls.Add(Me.lbBetragVon)
        Me.Controls.Add(Me.gbSort)
        Me.Controls.Add(Me.lblAbteilung)
        Me.Controls.Add(Me.cbNurProNr)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cbohneSpZa)
        Me.Controls.Add(Me.cbKomm)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.lblBisPro)
        Me.Controls.Add(Me.lblvonPro)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblProGru)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 530)
        Me.Name = "frmAusFakUe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Übersicht Fakturen"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSort.ResumeLayout(False)
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStichDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneVonBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneBisBetrag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBanken, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
