<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusFakUeOffeneLeistungen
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusFakUeOffeneLeistungen))
        Me.lblBisProNr = New System.Windows.Forms.Label()
        Me.lblBisPro = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbMitLimiten = New System.Windows.Forms.CheckBox()
        Me.cbInklSp = New System.Windows.Forms.CheckBox()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblProGru = New System.Windows.Forms.Label()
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
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt()
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblVonProNr = New System.Windows.Forms.Label()
        Me.lblVonPro = New System.Windows.Forms.Label()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbSortDatAeLst = New System.Windows.Forms.RadioButton()
        Me.rbSortTotal = New System.Windows.Forms.RadioButton()
        Me.rbSortHonorar = New System.Windows.Forms.RadioButton()
        Me.rbSortPro = New System.Windows.Forms.RadioButton()
        Me.cmbZust = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbMitDatum = New System.Windows.Forms.CheckBox()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbZust, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(493, 199)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(103, 20)
        Me.lblBisProNr.TabIndex = 172
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBisPro
        '
        Me.lblBisPro.Location = New System.Drawing.Point(8, 199)
        Me.lblBisPro.Name = "lblBisPro"
        Me.lblBisPro.Size = New System.Drawing.Size(96, 20)
        Me.lblBisPro.TabIndex = 170
        Me.lblBisPro.Text = "bis Projekt"
        Me.lblBisPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(226, 224)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 174
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 224)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 20)
        Me.Label14.TabIndex = 173
        Me.Label14.Text = "Zeitbereich"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMitLimiten
        '
        Me.cbMitLimiten.AutoSize = True
        Me.cbMitLimiten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitLimiten.Location = New System.Drawing.Point(379, 66)
        Me.cbMitLimiten.Name = "cbMitLimiten"
        Me.cbMitLimiten.Size = New System.Drawing.Size(72, 17)
        Me.cbMitLimiten.TabIndex = 15
        Me.cbMitLimiten.Text = "mit Limiten"
        '
        'cbInklSp
        '
        Me.cbInklSp.AutoSize = True
        Me.cbInklSp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbInklSp.Location = New System.Drawing.Point(379, 112)
        Me.cbInklSp.Name = "cbInklSp"
        Me.cbInklSp.Size = New System.Drawing.Size(201, 17)
        Me.cbInklSp.TabIndex = 17
        Me.cbInklSp.Text = "inklusive später fakturierte Leistungen"
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(374, 399)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe hinzufügen")
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(112, 399)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressgruppen.TabIndex = 10
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(112, 300)
        Me.lbProjektgruppen.Name = "lbProjektgruppen"
        Me.lbProjektgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbProjektgruppen.TabIndex = 8
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(374, 300)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Projektgruppe hinzufügen")
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 399)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(78, 13)
        Me.Label13.TabIndex = 198
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProGru
        '
        Me.lblProGru.AutoSize = True
        Me.lblProGru.Location = New System.Drawing.Point(8, 300)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(79, 13)
        Me.lblProGru.TabIndex = 197
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.SqlConnection1.ConnectionString = "workstation id=WORKSTATION1;packet size=4096;user id=appuser;data source=dbserver.example;persist security info=False;initial catalog=AppData"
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
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 274)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 204
        Me.Label8.Text = "Abteilung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 523)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 13
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 497)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 207
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(193, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 19
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 18
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpBisDat.Location = New System.Drawing.Point(274, 225)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 5
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = CType(1, Infragistics.Win.AlphaBlendMode)
        Me.dtpVonDat.Location = New System.Drawing.Point(112, 225)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 4
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbBisProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisProNr.DataMember = "mProjekte"
        Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
        Me.cmbBisProNr.DisplayMember = "ProjekteNummer"
        Me.cmbBisProNr.HasMRUList = True
        Me.cmbBisProNr.LimitToList = True
        Me.cmbBisProNr.Location = New System.Drawing.Point(595, 200)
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
        Me.cmbVonProNr.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbVonProNr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonProNr.DataMember = "mProjekte"
        Me.cmbVonProNr.DataSource = Me.DsVonProjekt1
        Me.cmbVonProNr.DisplayMember = "ProjekteNummer"
        Me.cmbVonProNr.HasMRUList = True
        Me.cmbVonProNr.LimitToList = True
        Me.cmbVonProNr.Location = New System.Drawing.Point(595, 176)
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
        Me.cmbBisPro.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbBisPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.HasMRUList = True
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(112, 200)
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
        Me.cmbVonPro.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbVonPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.HasMRUList = True
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(112, 176)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 0
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(493, 175)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(103, 20)
        Me.lblVonProNr.TabIndex = 229
        Me.lblVonProNr.Text = "von Projekt Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonPro
        '
        Me.lblVonPro.Location = New System.Drawing.Point(8, 175)
        Me.lblVonPro.Name = "lblVonPro"
        Me.lblVonPro.Size = New System.Drawing.Size(104, 20)
        Me.lblVonPro.TabIndex = 228
        Me.lblVonPro.Text = "von Projekt"
        Me.lblVonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 275)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 7
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 498)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(370, 19)
        Me.ComboInstalledPrinters.TabIndex = 12
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtRapZusatz.Location = New System.Drawing.Point(112, 250)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 6
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 249)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(104, 20)
        Me.lblRapZusatz.TabIndex = 233
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbSortDatAeLst)
        Me.GroupBox1.Controls.Add(Me.rbSortTotal)
        Me.GroupBox1.Controls.Add(Me.rbSortHonorar)
        Me.GroupBox1.Controls.Add(Me.rbSortPro)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 102)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Sortierung"
        '
        'rbSortDatAeLst
        '
        Me.rbSortDatAeLst.AutoSize = True
        Me.rbSortDatAeLst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortDatAeLst.Location = New System.Drawing.Point(16, 76)
        Me.rbSortDatAeLst.Name = "rbSortDatAeLst"
        Me.rbSortDatAeLst.Size = New System.Drawing.Size(132, 17)
        Me.rbSortDatAeLst.TabIndex = 4
        Me.rbSortDatAeLst.Text = "Datum älteste Leistung"
        '
        'rbSortTotal
        '
        Me.rbSortTotal.AutoSize = True
        Me.rbSortTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortTotal.Location = New System.Drawing.Point(16, 56)
        Me.rbSortTotal.Name = "rbSortTotal"
        Me.rbSortTotal.Size = New System.Drawing.Size(48, 17)
        Me.rbSortTotal.TabIndex = 3
        Me.rbSortTotal.Text = "Total"
        '
        'rbSortHonorar
        '
        Me.rbSortHonorar.AutoSize = True
        Me.rbSortHonorar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortHonorar.Location = New System.Drawing.Point(16, 36)
        Me.rbSortHonorar.Name = "rbSortHonorar"
        Me.rbSortHonorar.Size = New System.Drawing.Size(51, 17)
        Me.rbSortHonorar.TabIndex = 2
        Me.rbSortHonorar.Text = "Saldo"
        '
        'rbSortPro
        '
        Me.rbSortPro.AutoSize = True
        Me.rbSortPro.Checked = True
        Me.rbSortPro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortPro.Location = New System.Drawing.Point(16, 16)
        Me.rbSortPro.Name = "rbSortPro"
        Me.rbSortPro.Size = New System.Drawing.Size(57, 17)
        Me.rbSortPro.TabIndex = 0
        Me.rbSortPro.TabStop = True
        Me.rbSortPro.Text = "Projekt"
        '
        'cmbZust
        '
        Me.cmbZust.AutoCompleteMode = CType(4, Infragistics.Win.AutoCompleteMode)
        Me.cmbZust.HasMRUList = True
        Me.cmbZust.LimitToList = True
        Me.cmbZust.Location = New System.Drawing.Point(595, 275)
        Me.cmbZust.MaxLength = 50
        Me.cmbZust.Name = "cmbZust"
        Me.cmbZust.Nullable = False
        Me.cmbZust.Size = New System.Drawing.Size(120, 19)
        Me.cmbZust.TabIndex = 8
        Me.cmbZust.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(493, 274)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 20)
        Me.Label4.TabIndex = 246
        Me.Label4.Text = "Zuständig"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMitDatum
        '
        Me.cbMitDatum.AutoSize = True
        Me.cbMitDatum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitDatum.Location = New System.Drawing.Point(379, 89)
        Me.cbMitDatum.Name = "cbMitDatum"
        Me.cbMitDatum.Size = New System.Drawing.Size(186, 17)
        Me.cbMitDatum.TabIndex = 16
        Me.cbMitDatum.Text = "mit Datum ältester offener Leistung"
        '
        'frmAusFakUeOffeneLeistungen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(753, 567)
        Me.Controls.Add(Me.cbMitDatum)
        Me.Controls.Add(Me.cmbZust)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.lblVonPro)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblProGru)
        Me.Controls.Add(Me.cbInklSp)
        Me.Controls.Add(Me.cbMitLimiten)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblBisPro)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAusFakUeOffeneLeistungen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Übersicht offene Leistungen"
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbZust, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsVonProjekt1 As IXRERA.dsVonProjekt
    Friend WithEvents DsBisProjekt1 As IXRERA.dsBisProjekt
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbMitLimiten As System.Windows.Forms.CheckBox
    Friend WithEvents cbInklSp As System.Windows.Forms.CheckBox
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblBisPro As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblProGru As System.Windows.Forms.Label
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblVonPro As System.Windows.Forms.Label
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSortTotal As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortHonorar As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortPro As System.Windows.Forms.RadioButton
    Friend WithEvents cmbZust As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbMitDatum As System.Windows.Forms.CheckBox
    Friend WithEvents rbSortDatAeLst As System.Windows.Forms.RadioButton
End Class
