#Region "Imports"
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO.Directory
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinEditors
#End Region

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form
#Region "windows Form Designer generated code "
    'WINDOWS FORM DESIGNER
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        'Das Designer kann mit einem Windows Form Designer modifiziert
        'werden.  Verwenden Sie nicht den Code-Editor zur Bearbeitung.
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOutlookSync))
        Me.lblba = New System.Windows.Forms.Label()
        Me.lblvA = New System.Windows.Forms.Label()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.lblAdrGru = New System.Windows.Forms.Label()
        Me.btnAdresse = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbImport = New System.Windows.Forms.RadioButton()
        Me.rbExport = New System.Windows.Forms.RadioButton()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.DsVonAdressen1 = New IXRERA.DsVonAdressen()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.DsBisAdressen1 = New IXRERA.DsBisAdressen()
        Me.lblOrdner = New System.Windows.Forms.Label()
        Me.lblUO = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbTermine = New System.Windows.Forms.RadioButton()
        Me.rbAufgaben = New System.Windows.Forms.RadioButton()
        Me.rbVerteilerliste = New System.Windows.Forms.RadioButton()
        Me.rbKontakte = New System.Windows.Forms.RadioButton()
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.lblprogru = New System.Windows.Forms.Label()
        Me.lblabt = New System.Windows.Forms.Label()
        Me.lblbispronr = New System.Windows.Forms.Label()
        Me.lblvonpronr = New System.Windows.Forms.Label()
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt()
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt()
        Me.lblBisProjekt = New System.Windows.Forms.Label()
        Me.lblVonProjekt = New System.Windows.Forms.Label()
        Me.lblkurzz2 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.lblbis = New System.Windows.Forms.Label()
        Me.lblrappjahr = New System.Windows.Forms.Label()
        Me.lblzeit = New System.Windows.Forms.Label()
        Me.cbErinnerung = New System.Windows.Forms.CheckBox()
        Me.SqlDataAdapter3 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand3 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand4 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter4 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlCommand5 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand6 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand7 = New System.Data.SqlClient.SqlCommand()
        Me.SqlCommand8 = New System.Data.SqlClient.SqlCommand()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblErrMinuten = New System.Windows.Forms.Label()
        Me.cbmitGeburi = New System.Windows.Forms.CheckBox()
        Me.cbmitFax = New System.Windows.Forms.CheckBox()
        Me.txtOrdner = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbSubfolder = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtJahr = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbBisAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbErinnerungsZeit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.uneErrMinuten = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.cbMitGesp = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DsVonAdressen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisAdressen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSubfolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbErinnerungsZeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneErrMinuten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblba
        '
        Me.lblba.Location = New System.Drawing.Point(8, 232)
        Me.lblba.Name = "lblba"
        Me.lblba.Size = New System.Drawing.Size(104, 20)
        Me.lblba.TabIndex = 154
        Me.lblba.Text = "bis Adresse"
        Me.lblba.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvA
        '
        Me.lblvA.Location = New System.Drawing.Point(8, 208)
        Me.lblvA.Name = "lblvA"
        Me.lblvA.Size = New System.Drawing.Size(104, 20)
        Me.lblvA.TabIndex = 153
        Me.lblvA.Text = "von Adresse"
        Me.lblvA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(136, 267)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(320, 119)
        Me.lbAdressgruppen.TabIndex = 159
        '
        'lblAdrGru
        '
        Me.lblAdrGru.Location = New System.Drawing.Point(8, 267)
        Me.lblAdrGru.Name = "lblAdrGru"
        Me.lblAdrGru.Size = New System.Drawing.Size(96, 20)
        Me.lblAdrGru.TabIndex = 158
        Me.lblAdrGru.Text = "Adressgruppen"
        Me.lblAdrGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdresse
        '
        Me.btnAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdresse.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdresse.Image = CType(resources.GetObject("btnAdresse.Image"), System.Drawing.Image)
        Me.btnAdresse.Location = New System.Drawing.Point(460, 265)
        Me.btnAdresse.Name = "btnAdresse"
        Me.btnAdresse.Size = New System.Drawing.Size(25, 25)
        Me.btnAdresse.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnAdresse, "Adressgruppe hinzufügen")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbImport)
        Me.GroupBox1.Controls.Add(Me.rbExport)
        Me.GroupBox1.Location = New System.Drawing.Point(136, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 48)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Export / Import"
        '
        'rbImport
        '
        Me.rbImport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbImport.Location = New System.Drawing.Point(160, 16)
        Me.rbImport.Name = "rbImport"
        Me.rbImport.Size = New System.Drawing.Size(120, 24)
        Me.rbImport.TabIndex = 2
        Me.rbImport.Text = "Import von Outlook"
        '
        'rbExport
        '
        Me.rbExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbExport.Location = New System.Drawing.Point(8, 16)
        Me.rbExport.Name = "rbExport"
        Me.rbExport.Size = New System.Drawing.Size(136, 24)
        Me.rbExport.TabIndex = 1
        Me.rbExport.Text = "Export nach Outlook"
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mAdressen", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("AdressenId", "AdressenId"), New System.Data.Common.DataColumnMapping("Suchschluessel", "Suchschluessel")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluess" &
    "el = @Original_Suchschluessel)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=workstation.example;packet size=4096;user id=appuser;data source=dbserver.example" &
    ";persist security info=False;initial catalog=SIEMI_Mandant"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO mAdressen(Suchschluessel) VALUES (@Suchschluessel); SELECT AdressenI" &
    "d, Suchschluessel FROM mAdressen WHERE (AdressenId = @@IDENTITY)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel")})
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT AdressenId, Suchschluessel FROM mAdressen"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = resources.GetString("SqlUpdateCommand1.CommandText")
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel"), New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@AdressenId", System.Data.SqlDbType.Int, 4, "AdressenId")})
        '
        'DsVonAdressen1
        '
        Me.DsVonAdressen1.DataSetName = "DsVonAdressen"
        Me.DsVonAdressen1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsVonAdressen1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'SqlDataAdapter2
        '
        Me.SqlDataAdapter2.DeleteCommand = Me.SqlDeleteCommand2
        Me.SqlDataAdapter2.InsertCommand = Me.SqlInsertCommand2
        Me.SqlDataAdapter2.SelectCommand = Me.SqlSelectCommand2
        Me.SqlDataAdapter2.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mAdressen", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("AdressenId", "AdressenId"), New System.Data.Common.DataColumnMapping("Suchschluessel", "Suchschluessel")})})
        Me.SqlDataAdapter2.UpdateCommand = Me.SqlUpdateCommand2
        '
        'SqlDeleteCommand2
        '
        Me.SqlDeleteCommand2.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluess" &
    "el = @Original_Suchschluessel)"
        Me.SqlDeleteCommand2.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlInsertCommand2
        '
        Me.SqlInsertCommand2.CommandText = "INSERT INTO mAdressen(Suchschluessel) VALUES (@Suchschluessel); SELECT AdressenI" &
    "d, Suchschluessel FROM mAdressen WHERE (AdressenId = @@IDENTITY)"
        Me.SqlInsertCommand2.Connection = Me.SqlConnection1
        Me.SqlInsertCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel")})
        '
        'SqlSelectCommand2
        '
        Me.SqlSelectCommand2.CommandText = "SELECT AdressenId, Suchschluessel FROM mAdressen"
        Me.SqlSelectCommand2.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = resources.GetString("SqlUpdateCommand2.CommandText")
        Me.SqlUpdateCommand2.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel"), New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@AdressenId", System.Data.SqlDbType.Int, 4, "AdressenId")})
        '
        'DsBisAdressen1
        '
        Me.DsBisAdressen1.DataSetName = "DsBisAdressen"
        Me.DsBisAdressen1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsBisAdressen1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblOrdner
        '
        Me.lblOrdner.Location = New System.Drawing.Point(480, 10)
        Me.lblOrdner.Name = "lblOrdner"
        Me.lblOrdner.Size = New System.Drawing.Size(72, 20)
        Me.lblOrdner.TabIndex = 163
        Me.lblOrdner.Text = "Ordnername:"
        Me.lblOrdner.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUO
        '
        Me.lblUO.Location = New System.Drawing.Point(8, 112)
        Me.lblUO.Name = "lblUO"
        Me.lblUO.Size = New System.Drawing.Size(128, 20)
        Me.lblUO.TabIndex = 165
        Me.lblUO.Text = "Export in Unterordner"
        Me.lblUO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbTermine)
        Me.GroupBox2.Controls.Add(Me.rbAufgaben)
        Me.GroupBox2.Controls.Add(Me.rbVerteilerliste)
        Me.GroupBox2.Controls.Add(Me.rbKontakte)
        Me.GroupBox2.Location = New System.Drawing.Point(136, 144)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(320, 48)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Kontakte / Verteilerliste / Aufgaben / Termine"
        '
        'rbTermine
        '
        Me.rbTermine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbTermine.Location = New System.Drawing.Point(240, 16)
        Me.rbTermine.Name = "rbTermine"
        Me.rbTermine.Size = New System.Drawing.Size(72, 24)
        Me.rbTermine.TabIndex = 6
        Me.rbTermine.Text = "Termine"
        '
        'rbAufgaben
        '
        Me.rbAufgaben.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAufgaben.Location = New System.Drawing.Point(168, 16)
        Me.rbAufgaben.Name = "rbAufgaben"
        Me.rbAufgaben.Size = New System.Drawing.Size(72, 24)
        Me.rbAufgaben.TabIndex = 5
        Me.rbAufgaben.Text = "Aufgaben"
        '
        'rbVerteilerliste
        '
        Me.rbVerteilerliste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVerteilerliste.Location = New System.Drawing.Point(80, 16)
        Me.rbVerteilerliste.Name = "rbVerteilerliste"
        Me.rbVerteilerliste.Size = New System.Drawing.Size(88, 24)
        Me.rbVerteilerliste.TabIndex = 4
        Me.rbVerteilerliste.Text = "Verteilerliste"
        '
        'rbKontakte
        '
        Me.rbKontakte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbKontakte.Location = New System.Drawing.Point(8, 16)
        Me.rbKontakte.Name = "rbKontakte"
        Me.rbKontakte.Size = New System.Drawing.Size(72, 24)
        Me.rbKontakte.TabIndex = 3
        Me.rbKontakte.Text = "Kontakte"
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(136, 392)
        Me.lbProjektgruppen.Name = "lbProjektgruppen"
        Me.lbProjektgruppen.Size = New System.Drawing.Size(320, 132)
        Me.lbProjektgruppen.TabIndex = 197
        '
        'btnProGru
        '
        Me.btnProGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnProGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnProGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnProGru.Image = CType(resources.GetObject("btnProGru.Image"), System.Drawing.Image)
        Me.btnProGru.Location = New System.Drawing.Point(460, 392)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Projektgruppe hinzufügen")
        '
        'lblprogru
        '
        Me.lblprogru.Location = New System.Drawing.Point(8, 392)
        Me.lblprogru.Name = "lblprogru"
        Me.lblprogru.Size = New System.Drawing.Size(104, 20)
        Me.lblprogru.TabIndex = 195
        Me.lblprogru.Text = "Projektgruppen"
        Me.lblprogru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblabt
        '
        Me.lblabt.Location = New System.Drawing.Point(8, 368)
        Me.lblabt.Name = "lblabt"
        Me.lblabt.Size = New System.Drawing.Size(104, 20)
        Me.lblabt.TabIndex = 218
        Me.lblabt.Text = "Abteilung"
        Me.lblabt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbispronr
        '
        Me.lblbispronr.Location = New System.Drawing.Point(480, 231)
        Me.lblbispronr.Name = "lblbispronr"
        Me.lblbispronr.Size = New System.Drawing.Size(98, 20)
        Me.lblbispronr.TabIndex = 215
        Me.lblbispronr.Text = "bis Projekt Nr."
        Me.lblbispronr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblvonpronr
        '
        Me.lblvonpronr.Location = New System.Drawing.Point(480, 208)
        Me.lblvonpronr.Name = "lblvonpronr"
        Me.lblvonpronr.Size = New System.Drawing.Size(98, 20)
        Me.lblvonpronr.TabIndex = 214
        Me.lblvonpronr.Text = "von Projekt Nr."
        Me.lblvonpronr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsBisProjekt1
        '
        Me.DsBisProjekt1.DataSetName = "dsBisProjekt"
        Me.DsBisProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsBisProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DsVonProjekt1
        '
        Me.DsVonProjekt1.DataSetName = "dsVonProjekt"
        Me.DsVonProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsVonProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblBisProjekt
        '
        Me.lblBisProjekt.Location = New System.Drawing.Point(8, 232)
        Me.lblBisProjekt.Name = "lblBisProjekt"
        Me.lblBisProjekt.Size = New System.Drawing.Size(96, 20)
        Me.lblBisProjekt.TabIndex = 213
        Me.lblBisProjekt.Text = "bis Projekt"
        Me.lblBisProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProjekt
        '
        Me.lblVonProjekt.Location = New System.Drawing.Point(8, 208)
        Me.lblVonProjekt.Name = "lblVonProjekt"
        Me.lblVonProjekt.Size = New System.Drawing.Size(96, 20)
        Me.lblVonProjekt.TabIndex = 212
        Me.lblVonProjekt.Text = "von Projekt"
        Me.lblVonProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblkurzz2
        '
        Me.lblkurzz2.Location = New System.Drawing.Point(8, 344)
        Me.lblkurzz2.Name = "lblkurzz2"
        Me.lblkurzz2.Size = New System.Drawing.Size(96, 20)
        Me.lblkurzz2.TabIndex = 211
        Me.lblkurzz2.Text = "bis Mitarbeiter"
        Me.lblkurzz2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 320)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 210
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbis
        '
        Me.lblbis.Location = New System.Drawing.Point(232, 272)
        Me.lblbis.Name = "lblbis"
        Me.lblbis.Size = New System.Drawing.Size(24, 20)
        Me.lblbis.TabIndex = 220
        Me.lblbis.Text = "bis"
        Me.lblbis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblrappjahr
        '
        Me.lblrappjahr.Location = New System.Drawing.Point(8, 296)
        Me.lblrappjahr.Name = "lblrappjahr"
        Me.lblrappjahr.Size = New System.Drawing.Size(104, 20)
        Me.lblrappjahr.TabIndex = 221
        Me.lblrappjahr.Text = "Rapport Jahr"
        Me.lblrappjahr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblzeit
        '
        Me.lblzeit.Location = New System.Drawing.Point(8, 270)
        Me.lblzeit.Name = "lblzeit"
        Me.lblzeit.Size = New System.Drawing.Size(104, 20)
        Me.lblzeit.TabIndex = 219
        Me.lblzeit.Text = "Zeitbereich"
        Me.lblzeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbErinnerung
        '
        Me.cbErinnerung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbErinnerung.Location = New System.Drawing.Point(352, 272)
        Me.cbErinnerung.Name = "cbErinnerung"
        Me.cbErinnerung.Size = New System.Drawing.Size(120, 20)
        Me.cbErinnerung.TabIndex = 10
        Me.cbErinnerung.Text = "mit Erinnerung um "
        '
        'SqlDataAdapter3
        '
        Me.SqlDataAdapter3.DeleteCommand = Me.SqlCommand1
        Me.SqlDataAdapter3.InsertCommand = Me.SqlCommand2
        Me.SqlDataAdapter3.SelectCommand = Me.SqlCommand3
        Me.SqlDataAdapter3.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
        Me.SqlDataAdapter3.UpdateCommand = Me.SqlCommand4
        '
        'SqlCommand1
        '
        Me.SqlCommand1.CommandText = resources.GetString("SqlCommand1.CommandText")
        Me.SqlCommand1.Connection = Me.SqlConnection1
        Me.SqlCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlCommand2
        '
        Me.SqlCommand2.CommandText = resources.GetString("SqlCommand2.CommandText")
        Me.SqlCommand2.Connection = Me.SqlConnection1
        Me.SqlCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer")})
        '
        'SqlCommand3
        '
        Me.SqlCommand3.CommandText = "SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte"
        Me.SqlCommand3.Connection = Me.SqlConnection1
        '
        'SqlCommand4
        '
        Me.SqlCommand4.CommandText = resources.GetString("SqlCommand4.CommandText")
        Me.SqlCommand4.Connection = Me.SqlConnection1
        Me.SqlCommand4.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'SqlDataAdapter4
        '
        Me.SqlDataAdapter4.DeleteCommand = Me.SqlCommand5
        Me.SqlDataAdapter4.InsertCommand = Me.SqlCommand6
        Me.SqlDataAdapter4.SelectCommand = Me.SqlCommand7
        Me.SqlDataAdapter4.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "mProjekte", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProjekteId", "ProjekteId"), New System.Data.Common.DataColumnMapping("FirmaId", "FirmaId"), New System.Data.Common.DataColumnMapping("ProjekteCode", "ProjekteCode"), New System.Data.Common.DataColumnMapping("ProjekteNummer", "ProjekteNummer")})})
        Me.SqlDataAdapter4.UpdateCommand = Me.SqlCommand8
        '
        'SqlCommand5
        '
        Me.SqlCommand5.CommandText = resources.GetString("SqlCommand5.CommandText")
        Me.SqlCommand5.Connection = Me.SqlConnection1
        Me.SqlCommand5.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlCommand6
        '
        Me.SqlCommand6.CommandText = resources.GetString("SqlCommand6.CommandText")
        Me.SqlCommand6.Connection = Me.SqlConnection1
        Me.SqlCommand6.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer")})
        '
        'SqlCommand7
        '
        Me.SqlCommand7.CommandText = "SELECT ProjekteId, FirmaId, ProjekteCode, ProjekteNummer FROM mProjekte"
        Me.SqlCommand7.Connection = Me.SqlConnection1
        '
        'SqlCommand8
        '
        Me.SqlCommand8.CommandText = resources.GetString("SqlCommand8.CommandText")
        Me.SqlCommand8.Connection = Me.SqlConnection1
        Me.SqlCommand8.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@FirmaId", System.Data.SqlDbType.Int, 4, "FirmaId"), New System.Data.SqlClient.SqlParameter("@ProjekteCode", System.Data.SqlDbType.VarChar, 50, "ProjekteCode"), New System.Data.SqlClient.SqlParameter("@ProjekteNummer", System.Data.SqlDbType.VarChar, 10, "ProjekteNummer"), New System.Data.SqlClient.SqlParameter("@Original_ProjekteId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_FirmaId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "FirmaId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteCode", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteCode", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_ProjekteNummer", System.Data.SqlDbType.VarChar, 10, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProjekteNummer", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@ProjekteId", System.Data.SqlDbType.Int, 4, "ProjekteId")})
        '
        'lblErrMinuten
        '
        Me.lblErrMinuten.Location = New System.Drawing.Point(576, 272)
        Me.lblErrMinuten.Name = "lblErrMinuten"
        Me.lblErrMinuten.Size = New System.Drawing.Size(128, 20)
        Me.lblErrMinuten.TabIndex = 12
        Me.lblErrMinuten.Text = "Minuten davor"
        Me.lblErrMinuten.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbmitGeburi
        '
        Me.cbmitGeburi.AutoSize = True
        Me.cbmitGeburi.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbmitGeburi.Location = New System.Drawing.Point(472, 296)
        Me.cbmitGeburi.Name = "cbmitGeburi"
        Me.cbmitGeburi.Size = New System.Drawing.Size(91, 17)
        Me.cbmitGeburi.TabIndex = 10
        Me.cbmitGeburi.Text = "mit Geburtstag"
        '
        'cbmitFax
        '
        Me.cbmitFax.AutoSize = True
        Me.cbmitFax.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbmitFax.Location = New System.Drawing.Point(472, 318)
        Me.cbmitFax.Name = "cbmitFax"
        Me.cbmitFax.Size = New System.Drawing.Size(56, 17)
        Me.cbmitFax.TabIndex = 11
        Me.cbmitFax.Text = "mit Fax"
        '
        'txtOrdner
        '
        Me.txtOrdner.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtOrdner.Location = New System.Drawing.Point(584, 9)
        Me.txtOrdner.MaxLength = 30
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Size = New System.Drawing.Size(160, 19)
        Me.txtOrdner.TabIndex = 0
        '
        'cmbSubfolder
        '
        Me.cmbSubfolder.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbSubfolder.HasMRUList = True
        Me.cmbSubfolder.LimitToList = True
        Me.cmbSubfolder.Location = New System.Drawing.Point(136, 111)
        Me.cmbSubfolder.MaxLength = 50
        Me.cmbSubfolder.Name = "cmbSubfolder"
        Me.cmbSubfolder.Nullable = False
        Me.cmbSubfolder.Size = New System.Drawing.Size(400, 19)
        Me.cmbSubfolder.TabIndex = 2
        Me.cmbSubfolder.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnNeu.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNeu.Location = New System.Drawing.Point(296, 7)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(176, 23)
        Me.btnNeu.TabIndex = 22
        Me.btnNeu.Text = "&Neuer Outlook-Ordner erstellen"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVista
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(217, 7)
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
        Me.btnOK.Location = New System.Drawing.Point(136, 7)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbBisProNr
        '
        Me.cmbBisProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisProNr.DataMember = "mProjekte"
        Me.cmbBisProNr.DataSource = Me.DsBisProjekt1
        Me.cmbBisProNr.DisplayMember = "ProjekteNummer"
        Me.cmbBisProNr.HasMRUList = True
        Me.cmbBisProNr.LimitToList = True
        Me.cmbBisProNr.Location = New System.Drawing.Point(584, 233)
        Me.cmbBisProNr.MaxLength = 50
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbBisProNr.TabIndex = 7
        Me.cmbBisProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisProNr.ValueMember = "ProjekteNummer"
        '
        'cmbVonProNr
        '
        Me.cmbVonProNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonProNr.DataMember = "mProjekte"
        Me.cmbVonProNr.DataSource = Me.DsBisProjekt1
        Me.cmbVonProNr.DisplayMember = "ProjekteNummer"
        Me.cmbVonProNr.HasMRUList = True
        Me.cmbVonProNr.LimitToList = True
        Me.cmbVonProNr.Location = New System.Drawing.Point(584, 209)
        Me.cmbVonProNr.MaxLength = 50
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbVonProNr.TabIndex = 6
        Me.cmbVonProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonProNr.ValueMember = "ProjekteNummer"
        '
        'cmbBisPro
        '
        Me.cmbBisPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(136, 233)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Size = New System.Drawing.Size(254, 19)
        Me.cmbBisPro.TabIndex = 5
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonPro
        '
        Me.cmbVonPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(136, 209)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Size = New System.Drawing.Size(254, 19)
        Me.cmbVonPro.TabIndex = 4
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = ""
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpBisDat.Location = New System.Drawing.Point(254, 273)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 9
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Standard
        Me.dtpVonDat.Location = New System.Drawing.Point(136, 273)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 8
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(136, 369)
        Me.cmbAbteilung.MaxLength = 10
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Size = New System.Drawing.Size(92, 19)
        Me.cmbAbteilung.TabIndex = 15
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(136, 321)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(92, 19)
        Me.cmbVonMit.TabIndex = 13
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(136, 346)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(92, 19)
        Me.cmbBisMit.TabIndex = 14
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtJahr
        '
        Me.txtJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtJahr.Location = New System.Drawing.Point(136, 296)
        Me.txtJahr.MaxLength = 2
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.Size = New System.Drawing.Size(36, 19)
        Me.txtJahr.TabIndex = 12
        '
        'cmbBisAdr
        '
        Me.cmbBisAdr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisAdr.DataMember = "mAdressen"
        Me.cmbBisAdr.DisplayMember = "Suchschluessel"
        Me.cmbBisAdr.HasMRUList = True
        Me.cmbBisAdr.LimitToList = True
        Me.cmbBisAdr.Location = New System.Drawing.Point(136, 234)
        Me.cmbBisAdr.MaxLength = 50
        Me.cmbBisAdr.Name = "cmbBisAdr"
        Me.cmbBisAdr.Nullable = False
        Me.cmbBisAdr.Size = New System.Drawing.Size(256, 19)
        Me.cmbBisAdr.TabIndex = 5
        Me.cmbBisAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonAdr
        '
        Me.cmbVonAdr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonAdr.DataMember = "mAdressen"
        Me.cmbVonAdr.DisplayMember = "Suchschluessel"
        Me.cmbVonAdr.HasMRUList = True
        Me.cmbVonAdr.LimitToList = True
        Me.cmbVonAdr.Location = New System.Drawing.Point(136, 209)
        Me.cmbVonAdr.MaxLength = 50
        Me.cmbVonAdr.Name = "cmbVonAdr"
        Me.cmbVonAdr.Nullable = False
        Me.cmbVonAdr.Size = New System.Drawing.Size(256, 19)
        Me.cmbVonAdr.TabIndex = 4
        Me.cmbVonAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonAdr.ValueMember = ""
        '
        'cmbErinnerungsZeit
        '
        Me.cmbErinnerungsZeit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbErinnerungsZeit.LimitToList = True
        Me.cmbErinnerungsZeit.Location = New System.Drawing.Point(483, 271)
        Me.cmbErinnerungsZeit.MaxLength = 5
        Me.cmbErinnerungsZeit.Name = "cmbErinnerungsZeit"
        Me.cmbErinnerungsZeit.Size = New System.Drawing.Size(92, 19)
        Me.cmbErinnerungsZeit.TabIndex = 11
        Me.cmbErinnerungsZeit.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'uneErrMinuten
        '
        Me.uneErrMinuten.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneErrMinuten.Location = New System.Drawing.Point(483, 271)
        Me.uneErrMinuten.MaskInput = "{LOC}-nn,nnn"
        Me.uneErrMinuten.Name = "uneErrMinuten"
        Me.uneErrMinuten.NullText = "0"
        Me.uneErrMinuten.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.uneErrMinuten.Size = New System.Drawing.Size(75, 19)
        Me.uneErrMinuten.TabIndex = 11
        Me.uneErrMinuten.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'cbMitGesp
        '
        Me.cbMitGesp.AutoSize = True
        Me.cbMitGesp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitGesp.Location = New System.Drawing.Point(472, 340)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(136, 17)
        Me.cbMitGesp.TabIndex = 12
        Me.cbMitGesp.Text = "inkl. gesperrte Adressen"
        '
        'frmOutlookSync
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(764, 537)
        Me.Controls.Add(Me.cbMitGesp)
        Me.Controls.Add(Me.uneErrMinuten)
        Me.Controls.Add(Me.cmbErinnerungsZeit)
        Me.Controls.Add(Me.cmbBisAdr)
        Me.Controls.Add(Me.cmbVonAdr)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.txtJahr)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.txtOrdner)
        Me.Controls.Add(Me.cmbSubfolder)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbmitFax)
        Me.Controls.Add(Me.cbmitGeburi)
        Me.Controls.Add(Me.lblErrMinuten)
        Me.Controls.Add(Me.cbErinnerung)
        Me.Controls.Add(Me.lblabt)
        Me.Controls.Add(Me.lblbispronr)
        Me.Controls.Add(Me.lblvonpronr)
        Me.Controls.Add(Me.lblBisProjekt)
        Me.Controls.Add(Me.lblVonProjekt)
        Me.Controls.Add(Me.lblkurzz2)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.lblbis)
        Me.Controls.Add(Me.lblrappjahr)
        Me.Controls.Add(Me.lblzeit)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.lblprogru)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblUO)
        Me.Controls.Add(Me.lblOrdner)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.lblAdrGru)
        Me.Controls.Add(Me.btnAdresse)
        Me.Controls.Add(Me.lblvA)
        Me.Controls.Add(Me.lblba)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(780, 575)
        Me.Name = "frmOutlookSync"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Outlook Synchronisation"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DsVonAdressen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisAdressen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSubfolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbErinnerungsZeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneErrMinuten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
