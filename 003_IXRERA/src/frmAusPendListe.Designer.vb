<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusPendListe
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusPendListe))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbNurDel = New System.Windows.Forms.RadioButton()
        Me.rbAlleDel = New System.Windows.Forms.RadioButton()
        Me.rbAlle = New System.Windows.Forms.RadioButton()
        Me.rbErledigte = New System.Windows.Forms.RadioButton()
        Me.rbOffene = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.rbUebersicht = New System.Windows.Forms.RadioButton()
        Me.lblBisProNr = New System.Windows.Forms.Label()
        Me.lblVonProNr = New System.Windows.Forms.Label()
        Me.lblbPro = New System.Windows.Forms.Label()
        Me.lblVonPro = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKurzz = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.DsBisProjekt1 = New dsBisProjekt()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.DsVonProjekt1 = New dsVonProjekt()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbVonMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisMit = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbProjekte = New System.Windows.Forms.RadioButton()
        Me.rbMitarbeiter = New System.Windows.Forms.RadioButton()
        Me.rbKeine = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uneFallNr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lbFallNr = New System.Windows.Forms.Label()
        Me.uneJahr = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbSortPrioritaet = New System.Windows.Forms.RadioButton()
        Me.rbSortFrist = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rbFrist = New System.Windows.Forms.RadioButton()
        Me.rbMutiert = New System.Windows.Forms.RadioButton()
        Me.rbErfassung = New System.Windows.Forms.RadioButton()
        Me.cmbArt = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rbAlleEArten = New System.Windows.Forms.RadioButton()
        Me.rbWiedPend = New System.Windows.Forms.RadioButton()
        Me.rbNeuPend = New System.Windows.Forms.RadioButton()
        Me.cbUmbruch = New System.Windows.Forms.CheckBox()
        Me.cmbVerantwortlicher = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbMitBemerkungen = New System.Windows.Forms.CheckBox()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.lblAbteilung = New System.Windows.Forms.Label()
        Me.cbMitBeschreibung = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.uneFallNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.cmbArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.cmbVerantwortlicher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbNurDel)
        Me.GroupBox2.Controls.Add(Me.rbAlleDel)
        Me.GroupBox2.Controls.Add(Me.rbAlle)
        Me.GroupBox2.Controls.Add(Me.rbErledigte)
        Me.GroupBox2.Controls.Add(Me.rbOffene)
        Me.GroupBox2.Location = New System.Drawing.Point(289, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(194, 152)
        Me.GroupBox2.TabIndex = 22
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Art"
        '
        'rbNurDel
        '
        Me.rbNurDel.AutoSize = True
        Me.rbNurDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNurDel.Location = New System.Drawing.Point(16, 105)
        Me.rbNurDel.Name = "rbNurDel"
        Me.rbNurDel.Size = New System.Drawing.Size(145, 17)
        Me.rbNurDel.TabIndex = 173
        Me.rbNurDel.Text = "nur gelöschte Pendenzen"
        '
        'rbAlleDel
        '
        Me.rbAlleDel.AutoSize = True
        Me.rbAlleDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlleDel.Location = New System.Drawing.Point(16, 82)
        Me.rbAlleDel.Name = "rbAlleDel"
        Me.rbAlleDel.Size = New System.Drawing.Size(168, 17)
        Me.rbAlleDel.TabIndex = 172
        Me.rbAlleDel.Text = "alle inkl. gelöschte Pendenzen"
        '
        'rbAlle
        '
        Me.rbAlle.AutoSize = True
        Me.rbAlle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlle.Location = New System.Drawing.Point(16, 60)
        Me.rbAlle.Name = "rbAlle"
        Me.rbAlle.Size = New System.Drawing.Size(97, 17)
        Me.rbAlle.TabIndex = 171
        Me.rbAlle.Text = "alle Pendenzen"
        '
        'rbErledigte
        '
        Me.rbErledigte.AutoSize = True
        Me.rbErledigte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbErledigte.Location = New System.Drawing.Point(16, 38)
        Me.rbErledigte.Name = "rbErledigte"
        Me.rbErledigte.Size = New System.Drawing.Size(121, 17)
        Me.rbErledigte.TabIndex = 161
        Me.rbErledigte.Text = "erledigte Pendenzen"
        '
        'rbOffene
        '
        Me.rbOffene.AutoSize = True
        Me.rbOffene.Checked = True
        Me.rbOffene.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbOffene.Location = New System.Drawing.Point(16, 16)
        Me.rbOffene.Name = "rbOffene"
        Me.rbOffene.Size = New System.Drawing.Size(111, 17)
        Me.rbOffene.TabIndex = 151
        Me.rbOffene.TabStop = True
        Me.rbOffene.Text = "offene Pendenzen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbDetail)
        Me.GroupBox1.Controls.Add(Me.rbUebersicht)
        Me.GroupBox1.Location = New System.Drawing.Point(115, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(168, 65)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Liste"
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(16, 38)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(51, 17)
        Me.rbDetail.TabIndex = 141
        Me.rbDetail.Text = "Detail"
        '
        'rbUebersicht
        '
        Me.rbUebersicht.AutoSize = True
        Me.rbUebersicht.Checked = True
        Me.rbUebersicht.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbUebersicht.Location = New System.Drawing.Point(16, 16)
        Me.rbUebersicht.Name = "rbUebersicht"
        Me.rbUebersicht.Size = New System.Drawing.Size(69, 17)
        Me.rbUebersicht.TabIndex = 131
        Me.rbUebersicht.TabStop = True
        Me.rbUebersicht.Text = "Übersicht"
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(502, 274)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(96, 20)
        Me.lblBisProNr.TabIndex = 186
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(502, 250)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(96, 20)
        Me.lblVonProNr.TabIndex = 185
        Me.lblVonProNr.Text = "von Projekt Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbPro
        '
        Me.lblbPro.Location = New System.Drawing.Point(8, 274)
        Me.lblbPro.Name = "lblbPro"
        Me.lblbPro.Size = New System.Drawing.Size(96, 20)
        Me.lblbPro.TabIndex = 184
        Me.lblbPro.Text = "bis Projekt"
        Me.lblbPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonPro
        '
        Me.lblVonPro.Location = New System.Drawing.Point(8, 250)
        Me.lblVonPro.Name = "lblVonPro"
        Me.lblVonPro.Size = New System.Drawing.Size(96, 20)
        Me.lblVonPro.TabIndex = 183
        Me.lblVonPro.Text = "von Projekt"
        Me.lblVonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 225)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 182
        Me.Label1.Text = "bis Mitarbeiter"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKurzz
        '
        Me.lblKurzz.Location = New System.Drawing.Point(8, 201)
        Me.lblKurzz.Name = "lblKurzz"
        Me.lblKurzz.Size = New System.Drawing.Size(96, 20)
        Me.lblKurzz.TabIndex = 181
        Me.lblKurzz.Text = "von Mitarbeiter"
        Me.lblKurzz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(222, 319)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 191
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=BELVANOEDV1;packet size=4096;user id=siemi;data source=SRVBELVANO3;persist security info=False;initial catalog=SIEMI_jalrilin"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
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
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(115, 522)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 15
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 496)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 195
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(196, 11)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 31
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(115, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.False
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(252, 321)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = " "c
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 7
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(115, 320)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = " "c
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 6
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'cmbVonMit
        '
        Me.cmbVonMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonMit.HasMRUList = True
        Me.cmbVonMit.LimitToList = True
        Me.cmbVonMit.Location = New System.Drawing.Point(115, 202)
        Me.cmbVonMit.MaxLength = 6
        Me.cmbVonMit.Name = "cmbVonMit"
        Me.cmbVonMit.Nullable = False
        Me.cmbVonMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbVonMit.TabIndex = 0
        Me.cmbVonMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'cmbBisMit
        '
        Me.cmbBisMit.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisMit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisMit.HasMRUList = True
        Me.cmbBisMit.LimitToList = True
        Me.cmbBisMit.Location = New System.Drawing.Point(115, 226)
        Me.cmbBisMit.MaxLength = 6
        Me.cmbBisMit.Name = "cmbBisMit"
        Me.cmbBisMit.Nullable = False
        Me.cmbBisMit.Size = New System.Drawing.Size(96, 19)
        Me.cmbBisMit.TabIndex = 1
        Me.cmbBisMit.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(115, 497)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(370, 19)
        Me.ComboInstalledPrinters.TabIndex = 14
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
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
        Me.cmbBisProNr.Location = New System.Drawing.Point(630, 274)
        Me.cmbBisProNr.MaxLength = 50
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbBisProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisProNr.TabIndex = 105
        Me.cmbBisProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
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
        Me.cmbVonProNr.Location = New System.Drawing.Point(630, 250)
        Me.cmbVonProNr.MaxLength = 50
        Me.cmbVonProNr.Name = "cmbVonProNr"
        Me.cmbVonProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbVonProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonProNr.TabIndex = 103
        Me.cmbVonProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        Me.cmbVonProNr.ValueMember = "ProjekteId"
        '
        'cmbBisPro
        '
        Me.cmbBisPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisPro.DataMember = "mProjekte"
        Me.cmbBisPro.DataSource = Me.DsBisProjekt1
        Me.cmbBisPro.DisplayMember = "ProjekteCode"
        Me.cmbBisPro.HasMRUList = True
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(115, 275)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Nullable = False
        Me.cmbBisPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisPro.TabIndex = 4
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        Me.cmbBisPro.ValueMember = "ProjekteId"
        '
        'cmbVonPro
        '
        Me.cmbVonPro.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonPro.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonPro.DataMember = "mProjekte"
        Me.cmbVonPro.DataSource = Me.DsVonProjekt1
        Me.cmbVonPro.DisplayMember = "ProjekteCode"
        Me.cmbVonPro.HasMRUList = True
        Me.cmbVonPro.LimitToList = True
        Me.cmbVonPro.Location = New System.Drawing.Point(115, 251)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Nullable = False
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 2
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbProjekte)
        Me.GroupBox3.Controls.Add(Me.rbMitarbeiter)
        Me.GroupBox3.Controls.Add(Me.rbKeine)
        Me.GroupBox3.Location = New System.Drawing.Point(489, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 85)
        Me.GroupBox3.TabIndex = 23
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Gruppierung"
        '
        'rbProjekte
        '
        Me.rbProjekte.AutoSize = True
        Me.rbProjekte.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbProjekte.Location = New System.Drawing.Point(16, 60)
        Me.rbProjekte.Name = "rbProjekte"
        Me.rbProjekte.Size = New System.Drawing.Size(90, 17)
        Me.rbProjekte.TabIndex = 171
        Me.rbProjekte.Text = "nach Projekte"
        '
        'rbMitarbeiter
        '
        Me.rbMitarbeiter.AutoSize = True
        Me.rbMitarbeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMitarbeiter.Location = New System.Drawing.Point(16, 38)
        Me.rbMitarbeiter.Name = "rbMitarbeiter"
        Me.rbMitarbeiter.Size = New System.Drawing.Size(100, 17)
        Me.rbMitarbeiter.TabIndex = 161
        Me.rbMitarbeiter.Text = "nach Mitarbeiter"
        '
        'rbKeine
        '
        Me.rbKeine.AutoSize = True
        Me.rbKeine.Checked = True
        Me.rbKeine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbKeine.Location = New System.Drawing.Point(16, 16)
        Me.rbKeine.Name = "rbKeine"
        Me.rbKeine.Size = New System.Drawing.Size(50, 17)
        Me.rbKeine.TabIndex = 151
        Me.rbKeine.TabStop = True
        Me.rbKeine.Text = "keine"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 396)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 196
        Me.Label3.Text = "Jahr"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneFallNr
        '
        Me.uneFallNr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneFallNr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneFallNr.Location = New System.Drawing.Point(115, 422)
        Me.uneFallNr.MaskInput = "{LOC}-nnnn"
        Me.uneFallNr.Name = "uneFallNr"
        Me.uneFallNr.NullText = "0"
        Me.uneFallNr.PromptChar = " "c
        Me.uneFallNr.Size = New System.Drawing.Size(68, 19)
        Me.uneFallNr.TabIndex = 11
        Me.uneFallNr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'lbFallNr
        '
        Me.lbFallNr.Location = New System.Drawing.Point(8, 421)
        Me.lbFallNr.Name = "lbFallNr"
        Me.lbFallNr.Size = New System.Drawing.Size(88, 20)
        Me.lbFallNr.TabIndex = 258
        Me.lbFallNr.Text = "Fall-Nr."
        Me.lbFallNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uneJahr
        '
        Me.uneJahr.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.uneJahr.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.uneJahr.Location = New System.Drawing.Point(115, 397)
        Me.uneJahr.MaskInput = "{LOC}-nnnn"
        Me.uneJahr.Name = "uneJahr"
        Me.uneJahr.NullText = "0"
        Me.uneJahr.PromptChar = " "c
        Me.uneJahr.Size = New System.Drawing.Size(68, 19)
        Me.uneJahr.TabIndex = 10
        Me.uneJahr.TabNavigation = Infragistics.Win.UltraWinMaskedEdit.MaskedEditTabNavigation.NextControl
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbSortPrioritaet)
        Me.GroupBox4.Controls.Add(Me.rbSortFrist)
        Me.GroupBox4.Location = New System.Drawing.Point(489, 131)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(176, 61)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Sortierung"
        '
        'rbSortPrioritaet
        '
        Me.rbSortPrioritaet.AutoSize = True
        Me.rbSortPrioritaet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortPrioritaet.Location = New System.Drawing.Point(16, 38)
        Me.rbSortPrioritaet.Name = "rbSortPrioritaet"
        Me.rbSortPrioritaet.Size = New System.Drawing.Size(59, 17)
        Me.rbSortPrioritaet.TabIndex = 141
        Me.rbSortPrioritaet.Text = "Priorität"
        '
        'rbSortFrist
        '
        Me.rbSortFrist.AutoSize = True
        Me.rbSortFrist.Checked = True
        Me.rbSortFrist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortFrist.Location = New System.Drawing.Point(16, 16)
        Me.rbSortFrist.Name = "rbSortFrist"
        Me.rbSortFrist.Size = New System.Drawing.Size(43, 17)
        Me.rbSortFrist.TabIndex = 131
        Me.rbSortFrist.TabStop = True
        Me.rbSortFrist.Text = "Frist"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rbFrist)
        Me.GroupBox5.Controls.Add(Me.rbMutiert)
        Me.GroupBox5.Controls.Add(Me.rbErfassung)
        Me.GroupBox5.Location = New System.Drawing.Point(432, 309)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(318, 37)
        Me.GroupBox5.TabIndex = 8
        Me.GroupBox5.TabStop = False
        '
        'rbFrist
        '
        Me.rbFrist.AutoSize = True
        Me.rbFrist.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbFrist.Location = New System.Drawing.Point(193, 13)
        Me.rbFrist.Name = "rbFrist"
        Me.rbFrist.Size = New System.Drawing.Size(43, 17)
        Me.rbFrist.TabIndex = 142
        Me.rbFrist.Text = "Frist"
        '
        'rbMutiert
        '
        Me.rbMutiert.AutoSize = True
        Me.rbMutiert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMutiert.Location = New System.Drawing.Point(106, 13)
        Me.rbMutiert.Name = "rbMutiert"
        Me.rbMutiert.Size = New System.Drawing.Size(70, 17)
        Me.rbMutiert.TabIndex = 141
        Me.rbMutiert.Text = "Änderung"
        '
        'rbErfassung
        '
        Me.rbErfassung.AutoSize = True
        Me.rbErfassung.Checked = True
        Me.rbErfassung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbErfassung.Location = New System.Drawing.Point(17, 13)
        Me.rbErfassung.Name = "rbErfassung"
        Me.rbErfassung.Size = New System.Drawing.Size(71, 17)
        Me.rbErfassung.TabIndex = 131
        Me.rbErfassung.TabStop = True
        Me.rbErfassung.Text = "Erfassung"
        '
        'cmbArt
        '
        Me.cmbArt.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.cmbArt.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbArt.HasMRUList = True
        Me.cmbArt.LimitToList = True
        Me.cmbArt.Location = New System.Drawing.Point(115, 372)
        Me.cmbArt.MaxLength = 30
        Me.cmbArt.Name = "cmbArt"
        Me.cmbArt.Size = New System.Drawing.Size(259, 19)
        Me.cmbArt.TabIndex = 9
        Me.cmbArt.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 371)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 20)
        Me.Label4.TabIndex = 260
        Me.Label4.Text = "Pendenz-Art"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rbAlleEArten)
        Me.GroupBox6.Controls.Add(Me.rbWiedPend)
        Me.GroupBox6.Controls.Add(Me.rbNeuPend)
        Me.GroupBox6.Location = New System.Drawing.Point(115, 109)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(168, 83)
        Me.GroupBox6.TabIndex = 21
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Erfassungsart Pendenzen"
        '
        'rbAlleEArten
        '
        Me.rbAlleEArten.AutoSize = True
        Me.rbAlleEArten.Checked = True
        Me.rbAlleEArten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAlleEArten.Location = New System.Drawing.Point(16, 16)
        Me.rbAlleEArten.Name = "rbAlleEArten"
        Me.rbAlleEArten.Size = New System.Drawing.Size(43, 17)
        Me.rbAlleEArten.TabIndex = 0
        Me.rbAlleEArten.TabStop = True
        Me.rbAlleEArten.Text = "alle "
        '
        'rbWiedPend
        '
        Me.rbWiedPend.AutoSize = True
        Me.rbWiedPend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbWiedPend.Location = New System.Drawing.Point(16, 60)
        Me.rbWiedPend.Name = "rbWiedPend"
        Me.rbWiedPend.Size = New System.Drawing.Size(81, 17)
        Me.rbWiedPend.TabIndex = 2
        Me.rbWiedPend.Text = "wiederholte "
        '
        'rbNeuPend
        '
        Me.rbNeuPend.AutoSize = True
        Me.rbNeuPend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNeuPend.Location = New System.Drawing.Point(16, 38)
        Me.rbNeuPend.Name = "rbNeuPend"
        Me.rbNeuPend.Size = New System.Drawing.Size(48, 17)
        Me.rbNeuPend.TabIndex = 1
        Me.rbNeuPend.Text = "neue"
        '
        'cbUmbruch
        '
        Me.cbUmbruch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUmbruch.Location = New System.Drawing.Point(671, 52)
        Me.cbUmbruch.Name = "cbUmbruch"
        Me.cbUmbruch.Size = New System.Drawing.Size(168, 24)
        Me.cbUmbruch.TabIndex = 24
        Me.cbUmbruch.Text = "Seitenumbruch pro Gruppe"
        '
        'cmbVerantwortlicher
        '
        Me.cmbVerantwortlicher.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVerantwortlicher.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVerantwortlicher.HasMRUList = True
        Me.cmbVerantwortlicher.LimitToList = True
        Me.cmbVerantwortlicher.Location = New System.Drawing.Point(115, 447)
        Me.cmbVerantwortlicher.MaxLength = 6
        Me.cmbVerantwortlicher.Name = "cmbVerantwortlicher"
        Me.cmbVerantwortlicher.Nullable = False
        Me.cmbVerantwortlicher.Size = New System.Drawing.Size(96, 19)
        Me.cmbVerantwortlicher.TabIndex = 12
        Me.cmbVerantwortlicher.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 446)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 262
        Me.Label5.Text = "Verantwortlicher"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 319)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 263
        Me.Label6.Text = "Zeitbereich"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(364, 319)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(62, 20)
        Me.Label7.TabIndex = 264
        Me.Label7.Text = "für Datum"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMitBemerkungen
        '
        Me.cbMitBemerkungen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitBemerkungen.Location = New System.Drawing.Point(671, 93)
        Me.cbMitBemerkungen.Name = "cbMitBemerkungen"
        Me.cbMitBemerkungen.Size = New System.Drawing.Size(168, 24)
        Me.cbMitBemerkungen.TabIndex = 26
        Me.cbMitBemerkungen.Text = "mit Bemerkungen"
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(115, 472)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 13
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        '
        'lblAbteilung
        '
        Me.lblAbteilung.Location = New System.Drawing.Point(8, 471)
        Me.lblAbteilung.Name = "lblAbteilung"
        Me.lblAbteilung.Size = New System.Drawing.Size(104, 20)
        Me.lblAbteilung.TabIndex = 266
        Me.lblAbteilung.Text = "Abteilung"
        Me.lblAbteilung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbMitBeschreibung
        '
        Me.cbMitBeschreibung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitBeschreibung.Location = New System.Drawing.Point(671, 71)
        Me.cbMitBeschreibung.Name = "cbMitBeschreibung"
        Me.cbMitBeschreibung.Size = New System.Drawing.Size(168, 24)
        Me.cbMitBeschreibung.TabIndex = 25
        Me.cbMitBeschreibung.Text = "mit Beschreibung"
        '
        'frmAusPendListe
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(867, 564)
        Me.Controls.Add(Me.cbMitBeschreibung)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.lblAbteilung)
        Me.Controls.Add(Me.cbMitBemerkungen)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbVerantwortlicher)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbUmbruch)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.cmbArt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.uneFallNr)
        Me.Controls.Add(Me.lbFallNr)
        Me.Controls.Add(Me.uneJahr)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.cmbVonMit)
        Me.Controls.Add(Me.cmbBisMit)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.lblbPro)
        Me.Controls.Add(Me.lblVonPro)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblKurzz)
        Me.Controls.Add(Me.Label12)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAusPendListe"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Pendenzenliste"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisMit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.uneFallNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uneJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.cmbArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.cmbVerantwortlicher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAlle As System.Windows.Forms.RadioButton
    Friend WithEvents rbErledigte As System.Windows.Forms.RadioButton
    Friend WithEvents rbOffene As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbUebersicht As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblKurzz As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsBisProjekt1 As dsBisProjekt
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents DsVonProjekt1 As dsVonProjekt
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblbPro As System.Windows.Forms.Label
    Friend WithEvents lblVonPro As System.Windows.Forms.Label
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbVonMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisMit As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbProjekte As System.Windows.Forms.RadioButton
    Friend WithEvents rbMitarbeiter As System.Windows.Forms.RadioButton
    Friend WithEvents rbKeine As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uneFallNr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lbFallNr As System.Windows.Forms.Label
    Friend WithEvents uneJahr As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents rbAlleDel As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbSortPrioritaet As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortFrist As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rbMutiert As System.Windows.Forms.RadioButton
    Friend WithEvents rbErfassung As System.Windows.Forms.RadioButton
    Friend WithEvents rbFrist As System.Windows.Forms.RadioButton
    Friend WithEvents rbNurDel As System.Windows.Forms.RadioButton
    Friend WithEvents cmbArt As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rbWiedPend As System.Windows.Forms.RadioButton
    Friend WithEvents rbNeuPend As System.Windows.Forms.RadioButton
    Friend WithEvents rbAlleEArten As System.Windows.Forms.RadioButton
    Friend WithEvents cbUmbruch As System.Windows.Forms.CheckBox
    Friend WithEvents cmbVerantwortlicher As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbMitBemerkungen As System.Windows.Forms.CheckBox
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblAbteilung As System.Windows.Forms.Label
    Friend WithEvents cbMitBeschreibung As System.Windows.Forms.CheckBox
End Class
