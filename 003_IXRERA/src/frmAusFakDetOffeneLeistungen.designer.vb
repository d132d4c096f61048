<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusFakDetOffeneLeistungen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents lbProjektgruppen As System.Windows.Forms.ListBox
    Friend WithEvents btnProGru As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbStern As System.Windows.Forms.CheckBox
    Friend WithEvents lblRapZusatz As System.Windows.Forms.Label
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
    Friend WithEvents cbID As System.Windows.Forms.CheckBox
    Friend WithEvents cbMitOff As System.Windows.Forms.CheckBox
    Friend WithEvents cbProMit As System.Windows.Forms.CheckBox
    Friend WithEvents cbProLst As System.Windows.Forms.CheckBox
    Friend WithEvents cbRekapMit As System.Windows.Forms.CheckBox
    Friend WithEvents cbMitFr As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDetPro As System.Windows.Forms.RadioButton
    Friend WithEvents rbProforma As System.Windows.Forms.RadioButton
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents lblBisProNr As System.Windows.Forms.Label
    Friend WithEvents lblVonProNr As System.Windows.Forms.Label
    Friend WithEvents lblbPro As System.Windows.Forms.Label
    Friend WithEvents lblVonPro As System.Windows.Forms.Label
    Friend WithEvents lblProGru As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbBisProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonProNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonPro As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpBisDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbAbteilung As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtRapZusatz As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents dtpVonDat As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbRekapMitStd As System.Windows.Forms.CheckBox
    Friend WithEvents cbDetailQuer As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusFakDetOffeneLeistungen))
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.lbProjektgruppen = New System.Windows.Forms.ListBox()
        Me.btnProGru = New System.Windows.Forms.Button()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblProGru = New System.Windows.Forms.Label()
        Me.cbStern = New System.Windows.Forms.CheckBox()
        Me.lblBisProNr = New System.Windows.Forms.Label()
        Me.lblVonProNr = New System.Windows.Forms.Label()
        Me.lblbPro = New System.Windows.Forms.Label()
        Me.lblVonPro = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblRapZusatz = New System.Windows.Forms.Label()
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
        Me.cbID = New System.Windows.Forms.CheckBox()
        Me.cbMitOff = New System.Windows.Forms.CheckBox()
        Me.cbProMit = New System.Windows.Forms.CheckBox()
        Me.cbProLst = New System.Windows.Forms.CheckBox()
        Me.cbRekapMit = New System.Windows.Forms.CheckBox()
        Me.cbMitFr = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbDetPro = New System.Windows.Forms.RadioButton()
        Me.rbProforma = New System.Windows.Forms.RadioButton()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.dtpBisDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpVonDat = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbAbteilung = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtRapZusatz = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DsVonProjekt1 = New IXRERA.dsVonProjekt()
        Me.cmbBisProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.DsBisProjekt1 = New IXRERA.dsBisProjekt()
        Me.cmbVonProNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisPro = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbRekapMitStd = New System.Windows.Forms.CheckBox()
        Me.cbDetailQuer = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 311)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 229
        Me.Label8.Text = "Abteilung"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(372, 437)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe hinzufügen")
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(112, 437)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressgruppen.TabIndex = 10
        '
        'lbProjektgruppen
        '
        Me.lbProjektgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbProjektgruppen.Enabled = False
        Me.lbProjektgruppen.Location = New System.Drawing.Point(112, 336)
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
        Me.btnProGru.Location = New System.Drawing.Point(372, 336)
        Me.btnProGru.Name = "btnProGru"
        Me.btnProGru.Size = New System.Drawing.Size(25, 25)
        Me.btnProGru.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnProGru, "Projektgruppe hinzufügen")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 437)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 20)
        Me.Label13.TabIndex = 226
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProGru
        '
        Me.lblProGru.Location = New System.Drawing.Point(8, 336)
        Me.lblProGru.Name = "lblProGru"
        Me.lblProGru.Size = New System.Drawing.Size(98, 20)
        Me.lblProGru.TabIndex = 225
        Me.lblProGru.Text = "Projektgruppen"
        Me.lblProGru.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbStern
        '
        Me.cbStern.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbStern.Location = New System.Drawing.Point(558, 76)
        Me.cbStern.Name = "cbStern"
        Me.cbStern.Size = New System.Drawing.Size(144, 24)
        Me.cbStern.TabIndex = 22
        Me.cbStern.Text = "nur markierte Daten"
        '
        'lblBisProNr
        '
        Me.lblBisProNr.Location = New System.Drawing.Point(493, 236)
        Me.lblBisProNr.Name = "lblBisProNr"
        Me.lblBisProNr.Size = New System.Drawing.Size(99, 20)
        Me.lblBisProNr.TabIndex = 222
        Me.lblBisProNr.Text = "bis Projekt Nr."
        Me.lblBisProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonProNr
        '
        Me.lblVonProNr.Location = New System.Drawing.Point(493, 212)
        Me.lblVonProNr.Name = "lblVonProNr"
        Me.lblVonProNr.Size = New System.Drawing.Size(99, 20)
        Me.lblVonProNr.TabIndex = 221
        Me.lblVonProNr.Text = "von Projekt Nr."
        Me.lblVonProNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblbPro
        '
        Me.lblbPro.Location = New System.Drawing.Point(8, 236)
        Me.lblbPro.Name = "lblbPro"
        Me.lblbPro.Size = New System.Drawing.Size(104, 20)
        Me.lblbPro.TabIndex = 220
        Me.lblbPro.Text = "bis Projekt"
        Me.lblbPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVonPro
        '
        Me.lblVonPro.Location = New System.Drawing.Point(8, 212)
        Me.lblVonPro.Name = "lblVonPro"
        Me.lblVonPro.Size = New System.Drawing.Size(104, 20)
        Me.lblVonPro.TabIndex = 219
        Me.lblVonPro.Text = "von Projekt"
        Me.lblVonPro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(222, 261)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(24, 20)
        Me.Label12.TabIndex = 224
        Me.Label12.Text = "bis"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 261)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 20)
        Me.Label14.TabIndex = 223
        Me.Label14.Text = "Zeitbereich"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRapZusatz
        '
        Me.lblRapZusatz.Location = New System.Drawing.Point(8, 286)
        Me.lblRapZusatz.Name = "lblRapZusatz"
        Me.lblRapZusatz.Size = New System.Drawing.Size(104, 20)
        Me.lblRapZusatz.TabIndex = 231
        Me.lblRapZusatz.Text = "Rapportjahr"
        Me.lblRapZusatz.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.SqlConnection1.ConnectionString = "workstation id=WORKSTATION01.example;packet size=4096;user id=norratia;data source=DBSERVER01.example;" &
    "persist security info=False;initial catalog=NORRATIA_Demo"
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
        'cbID
        '
        Me.cbID.AutoSize = True
        Me.cbID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbID.Location = New System.Drawing.Point(558, 56)
        Me.cbID.Name = "cbID"
        Me.cbID.Size = New System.Drawing.Size(97, 17)
        Me.cbID.TabIndex = 21
        Me.cbID.Text = "mit Rapporte-ID"
        '
        'cbMitOff
        '
        Me.cbMitOff.AutoSize = True
        Me.cbMitOff.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitOff.Location = New System.Drawing.Point(379, 172)
        Me.cbMitOff.Name = "cbMitOff"
        Me.cbMitOff.Size = New System.Drawing.Size(199, 17)
        Me.cbMitOff.TabIndex = 20
        Me.cbMitOff.Text = "mit offenen Fakturen (für Detail mit Fr)"
        '
        'cbProMit
        '
        Me.cbProMit.AutoSize = True
        Me.cbProMit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProMit.Location = New System.Drawing.Point(379, 126)
        Me.cbProMit.Name = "cbProMit"
        Me.cbProMit.Size = New System.Drawing.Size(90, 17)
        Me.cbProMit.TabIndex = 18
        Me.cbProMit.Text = "pro Mitarbeiter"
        '
        'cbProLst
        '
        Me.cbProLst.AutoSize = True
        Me.cbProLst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProLst.Location = New System.Drawing.Point(379, 149)
        Me.cbProLst.Name = "cbProLst"
        Me.cbProLst.Size = New System.Drawing.Size(110, 17)
        Me.cbProLst.TabIndex = 19
        Me.cbProLst.Text = "pro Leistungscode"
        '
        'cbRekapMit
        '
        Me.cbRekapMit.AutoSize = True
        Me.cbRekapMit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRekapMit.Location = New System.Drawing.Point(379, 80)
        Me.cbRekapMit.Name = "cbRekapMit"
        Me.cbRekapMit.Size = New System.Drawing.Size(126, 17)
        Me.cbRekapMit.TabIndex = 16
        Me.cbRekapMit.Text = "mit Rekap. Mitarbeiter"
        '
        'cbMitFr
        '
        Me.cbMitFr.AutoSize = True
        Me.cbMitFr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitFr.Location = New System.Drawing.Point(379, 56)
        Me.cbMitFr.Name = "cbMitFr"
        Me.cbMitFr.Size = New System.Drawing.Size(96, 17)
        Me.cbMitFr.TabIndex = 15
        Me.cbMitFr.Text = "mit Betrag in Fr."
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbDetPro)
        Me.GroupBox1.Controls.Add(Me.rbProforma)
        Me.GroupBox1.Controls.Add(Me.rbDetail)
        Me.GroupBox1.Location = New System.Drawing.Point(112, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(254, 88)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Liste"
        '
        'rbDetPro
        '
        Me.rbDetPro.AutoSize = True
        Me.rbDetPro.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetPro.Location = New System.Drawing.Point(16, 57)
        Me.rbDetPro.Name = "rbDetPro"
        Me.rbDetPro.Size = New System.Drawing.Size(138, 17)
        Me.rbDetPro.TabIndex = 2
        Me.rbDetPro.Text = "Detail + Proformafaktura"
        '
        'rbProforma
        '
        Me.rbProforma.AutoSize = True
        Me.rbProforma.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbProforma.Location = New System.Drawing.Point(16, 37)
        Me.rbProforma.Name = "rbProforma"
        Me.rbProforma.Size = New System.Drawing.Size(99, 17)
        Me.rbProforma.TabIndex = 1
        Me.rbProforma.Text = "Proformafaktura"
        '
        'rbDetail
        '
        Me.rbDetail.AutoSize = True
        Me.rbDetail.Checked = True
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(16, 16)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(51, 17)
        Me.rbDetail.TabIndex = 0
        Me.rbDetail.TabStop = True
        Me.rbDetail.Text = "Detail"
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(112, 561)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 13
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 535)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 20)
        Me.Label2.TabIndex = 250
        Me.Label2.Text = "Drucker"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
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
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(112, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'dtpBisDat
        '
        Me.dtpBisDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpBisDat.Location = New System.Drawing.Point(274, 262)
        Me.dtpBisDat.Name = "dtpBisDat"
        Me.dtpBisDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpBisDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpBisDat.TabIndex = 5
        Me.dtpBisDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'dtpVonDat
        '
        Me.dtpVonDat.AlphaBlendMode = Infragistics.Win.AlphaBlendMode.Disabled
        Me.dtpVonDat.Location = New System.Drawing.Point(112, 262)
        Me.dtpVonDat.Name = "dtpVonDat"
        Me.dtpVonDat.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.dtpVonDat.Size = New System.Drawing.Size(92, 19)
        Me.dtpVonDat.TabIndex = 4
        Me.dtpVonDat.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbAbteilung
        '
        Me.cmbAbteilung.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbAbteilung.HasMRUList = True
        Me.cmbAbteilung.LimitToList = True
        Me.cmbAbteilung.Location = New System.Drawing.Point(112, 312)
        Me.cmbAbteilung.MaxLength = 50
        Me.cmbAbteilung.Name = "cmbAbteilung"
        Me.cmbAbteilung.Nullable = False
        Me.cmbAbteilung.Size = New System.Drawing.Size(96, 19)
        Me.cmbAbteilung.TabIndex = 7
        Me.cmbAbteilung.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtRapZusatz
        '
        Me.txtRapZusatz.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtRapZusatz.Location = New System.Drawing.Point(112, 287)
        Me.txtRapZusatz.MaxLength = 4
        Me.txtRapZusatz.Name = "txtRapZusatz"
        Me.txtRapZusatz.Size = New System.Drawing.Size(45, 19)
        Me.txtRapZusatz.TabIndex = 6
        '
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Suggest
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(112, 536)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(370, 19)
        Me.ComboInstalledPrinters.TabIndex = 12
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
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
        Me.cmbVonPro.Location = New System.Drawing.Point(112, 213)
        Me.cmbVonPro.MaxLength = 50
        Me.cmbVonPro.Name = "cmbVonPro"
        Me.cmbVonPro.Nullable = False
        Me.cmbVonPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbVonPro.TabIndex = 0
        Me.cmbVonPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonPro.ValueMember = "ProjekteId"
        '
        'DsVonProjekt1
        '
        Me.DsVonProjekt1.DataSetName = "dsVonProjekt"
        Me.DsVonProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsVonProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        Me.cmbBisProNr.Location = New System.Drawing.Point(599, 237)
        Me.cmbBisProNr.MaxLength = 50
        Me.cmbBisProNr.Name = "cmbBisProNr"
        Me.cmbBisProNr.Size = New System.Drawing.Size(120, 19)
        Me.cmbBisProNr.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisProNr.TabIndex = 3
        Me.cmbBisProNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisProNr.ValueMember = "ProjekteId"
        '
        'DsBisProjekt1
        '
        Me.DsBisProjekt1.DataSetName = "dsBisProjekt"
        Me.DsBisProjekt1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsBisProjekt1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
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
        Me.cmbVonProNr.Location = New System.Drawing.Point(599, 213)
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
        Me.cmbBisPro.HasMRUList = True
        Me.cmbBisPro.LimitToList = True
        Me.cmbBisPro.Location = New System.Drawing.Point(112, 237)
        Me.cmbBisPro.MaxLength = 50
        Me.cmbBisPro.Name = "cmbBisPro"
        Me.cmbBisPro.Nullable = False
        Me.cmbBisPro.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisPro.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbBisPro.TabIndex = 1
        Me.cmbBisPro.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisPro.ValueMember = "ProjekteId"
        '
        'cbRekapMitStd
        '
        Me.cbRekapMitStd.AutoSize = True
        Me.cbRekapMitStd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRekapMitStd.Location = New System.Drawing.Point(379, 103)
        Me.cbRekapMitStd.Name = "cbRekapMitStd"
        Me.cbRekapMitStd.Size = New System.Drawing.Size(148, 17)
        Me.cbRekapMitStd.TabIndex = 17
        Me.cbRekapMitStd.Text = "mit Std. Rekap. Mitarbeiter"
        '
        'cbDetailQuer
        '
        Me.cbDetailQuer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDetailQuer.Location = New System.Drawing.Point(558, 99)
        Me.cbDetailQuer.Name = "cbDetailQuer"
        Me.cbDetailQuer.Size = New System.Drawing.Size(141, 24)
        Me.cbDetailQuer.TabIndex = 23
        Me.cbDetailQuer.Text = "Querformat"
        '
        'frmAusFakDetOffeneLeistungen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(732, 591)
        Me.Controls.Add(Me.cbDetailQuer)
        Me.Controls.Add(Me.cbRekapMitStd)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.cmbAbteilung)
        Me.Controls.Add(Me.txtRapZusatz)
        Me.Controls.Add(Me.dtpBisDat)
        Me.Controls.Add(Me.dtpVonDat)
        Me.Controls.Add(Me.cmbBisProNr)
        Me.Controls.Add(Me.cmbVonProNr)
        Me.Controls.Add(Me.cmbBisPro)
        Me.Controls.Add(Me.cmbVonPro)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.cbID)
        Me.Controls.Add(Me.cbMitOff)
        Me.Controls.Add(Me.cbProMit)
        Me.Controls.Add(Me.cbProLst)
        Me.Controls.Add(Me.cbRekapMit)
        Me.Controls.Add(Me.cbMitFr)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblRapZusatz)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.lbProjektgruppen)
        Me.Controls.Add(Me.btnProGru)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblProGru)
        Me.Controls.Add(Me.cbStern)
        Me.Controls.Add(Me.lblBisProNr)
        Me.Controls.Add(Me.lblVonProNr)
        Me.Controls.Add(Me.lblbPro)
        Me.Controls.Add(Me.lblVonPro)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label14)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(730, 630)
        Me.Name = "frmAusFakDetOffeneLeistungen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Detail offene Leistungen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dtpBisDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpVonDat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAbteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRapZusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonPro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsVonProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsBisProjekt1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonProNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
