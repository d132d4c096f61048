Partial Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusArbPro1))
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblBisProNr = New System.Windows.Forms.Label()
        Me.lblvonProNr = New System.Windows.Forms.Label()
        Me.lblbPro = New System.Windows.Forms.Label()
        Me.lblvonPro = New System.Windows.Forms.Label()
        Me.cbmitGruppen = New System.Windows.Forms.CheckBox()
        Me.cbFakDat = New System.Windows.Forms.CheckBox()
        Me.lblAbteilung = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbFakturierte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbBudget = New System.Windows.Forms.RadioButton()
        Me.lblProGru = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonLst = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbkomprimiert = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 248)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(104, 20)
        Me.lblRapZusatz.TabIndex = 175
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 224)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(104, 20)
        Me.Label10.TabIndex = 173
        Me.Label10.Text = "Zeitbereich"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(502, 200)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(112, 20)
        Me.lblBisProNr.TabIndex = 172
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvonProNr
        '
        Me.lblvonProNr.Location = New System.Drawing.Point(502, 176)
        Me.lblvonProNr.Name = "lblvonProNr"
        Me.lblvonProNr.Size = New System.Drawing.Size(112, 20)
        Me.lblvonProNr.TabIndex = 171
        Me.lblvonProNr.Text = "von Projekt Nr."
        Me.lblvonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbPro
        '
        Me.lblbPro.Location = New System.Drawing.Point(8, 200)
        Me.lblbPro.Name = "lblbPro"
        Me.lblbPro.Size = New System.Drawing.Size(96, 20)
        Me.lblbPro.TabIndex = 170
        Me.lblbPro.Text = "bis Projekt"
        Me.lblbPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvonPro
        '
        Me.lblvonPro.Location = New System.Drawing.Point(8, 176)
        Me.lblvonPro.Name = "lblvonPro"
        Me.lblvonPro.Size = New System.Drawing.Size(96, 20)
        Me.lblvonPro.TabIndex = 169
        Me.lblvonPro.Text = "von Projekt"
        Me.lblvonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbmitGruppen
        '
        Me.cbmitGruppen.AutoSize = True
        Me.cbmitGruppen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbmitGruppen.Location = New System.Drawing.Point(336, 72)
        Me.cbmitGruppen.Name = "cbmitGruppen"
        Me.cbmitGruppen.Size = New System.Drawing.Size(106, 17)
        Me.cbmitGruppen.TabIndex = 20
        Me.cbmitGruppen.Text = "mit Gruppentotale"
        '
        'cbFakDat
        '
        Me.cbFakDat.AutoSize = True
        Me.cbFakDat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFakDat.Location = New System.Drawing.Point(336, 48)
        Me.cbFakDat.Name = "cbFakDat"
        Me.cbFakDat.Size = New System.Drawing.Size(115, 17)
        Me.cbFakDat.TabIndex = 19
        Me.cbFakDat.Text = "nach Fakturadatum"
        '
        'lblAbteilung
        '
        Me.lblAbteilung.Location = New System.Drawing.Point(8, 372)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Size = New System.Drawing.Size(115, 20)
        Me.lblAbteilung.TabIndex = 187
        Me.lblAbteilung.Text = "Abteilung"
        Me.lblAbteilung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 347)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 186
        Me.Label7.Text = "bis Leistungscode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 322)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 20)
        Me.Label6.TabIndex = 185
        Me.Label6.Text = "von Leistungscode"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 296)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 184
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 272)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 183
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbFakturierte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbBudget)
        Me.GroupBox2.Location = New System.Drawing.Point(120, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(208, 128)
        Me.GroupBox2.TabIndex = 18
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
        Me.rbAlle.Location = New System.Drawing.Point(16, 16)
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
        'lblProGru
        '
        Me.lblProGru.Location = New System.Drawing.Point(8, 398)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(104, 20)
        Me.lblProGru.TabIndex = 189
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 499)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 190
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(120, 398)
        Me.lbProjektgruppen.Name = "lbProjektgruppen"
        Me.lbProjektgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbProjektgruppen.TabIndex = 12
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(382, 398)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Projektgruppe hinzufügen")
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(120, 499)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressgruppen.TabIndex = 14
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(382, 499)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe hinzufügen")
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
        Me.SqlConnection1.ConnectionString = "workstation id=ws01.example;packet size=4096;user id=siemi;data source=dbserver.e" &
    "xample;persist security info=False;initial catalog=SIEMI_Mandant"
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
        'DsBisProjekt1
        '
        Me.DsBisProjekt1.DataSetName = "dsBisProjekt"
        Me.DsBisProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsBisProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(120, 625)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 17
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 599)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 197
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(201, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 31
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(120, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbBisProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisProNr.DataMember = "mProjekte"
        Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
        Me.cmbBisProNr.DisplayMember = "ProjekteNummer"
        Me.cmbBisProNr.HasMRUList = True
        Me.cmbBisProNr.LimitToList = True
        Me.cmbBisProNr.Location = New System.Drawing.Point(617, 201)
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
        Me.cmbVonProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVonProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonProNr.DataMember = "mProjekte"
        Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
        Me.cmbVonProNr.DisplayMember = "ProjekteNummer"
        Me.cmbVonProNr.HasMRUList = True
        Me.cmbVonProNr.LimitToList = True
        Me.cmbVonProNr.Location = New System.Drawing.Point(617, 177)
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
        Me.cmbBisPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbBisPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.HasMRUList = True
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(120, 201)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Nullable = False
        Me.cmbBisPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisPro.TabIndex = 1
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisPro.ValueMember = "ProjekteId"
        '
        'cmbVonPro
        '
        Me.cmbVonPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVonPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.HasMRUList = True
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(120, 177)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Nullable = False
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 0
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(282, 225)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 5
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(120, 225)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 4
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(239, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 206
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(120, 600)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(400, 19)
        Me.ComboInstalledPrinters.TabIndex = 16
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVonMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(120, 273)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 7
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbBisMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(120, 298)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 8
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapZusatz.Location = New System.Drawing.Point(120, 249)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 6
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(120, 373)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 11
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisLst
        '
        Me.cmbBisLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbBisLst.HasMRUList = True
        Me.cmbBisLst.LimitToList = True
        Me.cmbBisLst.Location = New System.Drawing.Point(120, 348)
        Me.cmbBisLst.MaxLength = 50
        Me.cmbBisLst.Name = "cmbBisLst"
        Me.cmbBisLst.Nullable = False
        Me.cmbBisLst.Size = New System.Drawing.Size(256, 19)
        Me.cmbBisLst.TabIndex = 10
        Me.cmbBisLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonLst
        '
        Me.cmbVonLst.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.cmbVonLst.HasMRUList = True
        Me.cmbVonLst.LimitToList = True
        Me.cmbVonLst.Location = New System.Drawing.Point(120, 323)
        Me.cmbVonLst.MaxLength = 50
        Me.cmbVonLst.Name = "cmbVonLst"
        Me.cmbVonLst.Nullable = False
        Me.cmbVonLst.Size = New System.Drawing.Size(256, 19)
        Me.cmbVonLst.TabIndex = 9
        Me.cmbVonLst.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbkomprimiert
        '
        Me.cbkomprimiert.AutoSize = True
        Me.cbkomprimiert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbkomprimiert.Location = New System.Drawing.Point(336, 96)
        Me.cbkomprimiert.Name = "cbkomprimiert"
        Me.cbkomprimiert.Size = New System.Drawing.Size(76, 17)
        Me.cbkomprimiert.TabIndex = 21
        Me.cbkomprimiert.Text = "komprimiert"
        '
        'frmAusArbPro1
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(756, 662)
        Me.Controls.Add(Me.cbkomprimiert)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.cmbBisLst)
        Me.Controls.Add(Me.cmbVonLst)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblProGru)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cbmitGruppen)
        Me.Controls.Add(Me.cbFakDat)
        Me.Controls.Add(Me.lblAbteilung)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblvonProNr)
        Me.Controls.Add(Me.lblbPro)
        Me.Controls.Add(Me.lblvonPro)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusArbPro1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Arbeitsstatistik - Projekte"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisLst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonLst, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
