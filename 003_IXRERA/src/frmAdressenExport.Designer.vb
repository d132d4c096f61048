<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdressenExport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnAdrGru3 As System.Windows.Forms.Button
    Friend WithEvents lbAdressGruppen3 As System.Windows.Forms.ListBox
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents gbListe As System.Windows.Forms.GroupBox
    Friend WithEvents gbFormat As System.Windows.Forms.GroupBox
    Friend WithEvents btnDatei As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents rbDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbAdresse As System.Windows.Forms.RadioButton
    Friend WithEvents rbAscii As System.Windows.Forms.RadioButton
    Friend WithEvents rbExcel As System.Windows.Forms.RadioButton
    Friend WithEvents cbZusatz As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnSQL As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbundnicht1 As System.Windows.Forms.RadioButton
    Friend WithEvents rboder1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdrGru2 As System.Windows.Forms.Button
    Friend WithEvents lbAdressGruppen2 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbundnicht2 As System.Windows.Forms.RadioButton
    Friend WithEvents rboder2 As System.Windows.Forms.RadioButton
    Friend WithEvents txtVerzeichnis As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtDateiName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtTrennZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmbBisAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbMitGesp As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents btnSaveFunk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnWahl As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtBez As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CbErwAdrGru As System.Windows.Forms.CheckBox
    Friend WithEvents lbSQL As System.Windows.Forms.ListBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdressenExport))
        Me.btnAdrGru3 = New System.Windows.Forms.Button()
        Me.lbAdressGruppen3 = New System.Windows.Forms.ListBox()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.gbListe = New System.Windows.Forms.GroupBox()
        Me.rbDetail = New System.Windows.Forms.RadioButton()
        Me.rbAdresse = New System.Windows.Forms.RadioButton()
        Me.gbFormat = New System.Windows.Forms.GroupBox()
        Me.rbAscii = New System.Windows.Forms.RadioButton()
        Me.rbExcel = New System.Windows.Forms.RadioButton()
        Me.btnDatei = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbZusatz = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnSQL = New System.Windows.Forms.Button()
        Me.lbSQL = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbundnicht1 = New System.Windows.Forms.RadioButton()
        Me.rboder1 = New System.Windows.Forms.RadioButton()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdrGru2 = New System.Windows.Forms.Button()
        Me.lbAdressGruppen2 = New System.Windows.Forms.ListBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbundnicht2 = New System.Windows.Forms.RadioButton()
        Me.rboder2 = New System.Windows.Forms.RadioButton()
        Me.txtVerzeichnis = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtDateiName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtTrennZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cmbBisAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbMitGesp = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.btnSaveFunk = New Infragistics.Win.Misc.UltraButton()
        Me.btnWahl = New Infragistics.Win.Misc.UltraButton()
        Me.txtBez = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CbErwAdrGru = New System.Windows.Forms.CheckBox()
        Me.gbListe.SuspendLayout()
        Me.gbFormat.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtVerzeichnis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDateiName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTrennZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBez, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAdrGru3
        '
        Me.btnAdrGru3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru3.Image = CType(resources.GetObject("btnAdrGru3.Image"), System.Drawing.Image)
        Me.btnAdrGru3.Location = New System.Drawing.Point(444, 445)
        Me.btnAdrGru3.Name = "btnAdrGru3"
        Me.btnAdrGru3.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru3.TabIndex = 21
        Me.ToolTip1.SetToolTip(Me.btnAdrGru3, "dritte Adressgruppe wählen")
        '
        'lbAdressGruppen3
        '
        Me.lbAdressGruppen3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lbAdressGruppen3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressGruppen3.Enabled = False
        Me.lbAdressGruppen3.Location = New System.Drawing.Point(185, 445)
        Me.lbAdressGruppen3.Name = "lbAdressGruppen3"
        Me.lbAdressGruppen3.Size = New System.Drawing.Size(256, 171)
        Me.lbAdressGruppen3.TabIndex = 20
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(444, 243)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe wählen")
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(185, 243)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressgruppen.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 242)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 249
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 248
        Me.Label3.Text = "bis Adresse"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 247
        Me.Label2.Text = "von Adresse"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=client01.example;packet size=4096;user id=siemi;data source=dbserver.example;persist security info=False;initial catalog=SIEMI_Muster80"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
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
        Me.SqlDeleteCommand2.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluessel = @Original_Suchschluessel)"
        Me.SqlDeleteCommand2.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlInsertCommand2
        '
        Me.SqlInsertCommand2.CommandText = "INSERT INTO mAdressen(Suchschluessel) VALUES (@Suchschluessel); SELECT AdressenId, Suchschluessel FROM mAdressen WHERE (AdressenId = @@IDENTITY)"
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
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluessel = @Original_Suchschluessel)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing)})
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO mAdressen(Suchschluessel) VALUES (@Suchschluessel); SELECT AdressenId, Suchschluessel FROM mAdressen WHERE (AdressenId = @@IDENTITY)"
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
        'gbListe
        '
        Me.gbListe.Controls.Add(Me.rbDetail)
        Me.gbListe.Controls.Add(Me.rbAdresse)
        Me.gbListe.Location = New System.Drawing.Point(185, 41)
        Me.gbListe.Name = "gbListe"
        Me.gbListe.Size = New System.Drawing.Size(104, 72)
        Me.gbListe.TabIndex = 0
        Me.gbListe.TabStop = False
        Me.gbListe.Text = "Liste"
        '
        'rbDetail
        '
        Me.rbDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbDetail.Location = New System.Drawing.Point(16, 36)
        Me.rbDetail.Name = "rbDetail"
        Me.rbDetail.Size = New System.Drawing.Size(80, 24)
        Me.rbDetail.TabIndex = 2
        Me.rbDetail.Text = "&Detailliste"
        '
        'rbAdresse
        '
        Me.rbAdresse.Checked = True
        Me.rbAdresse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAdresse.Location = New System.Drawing.Point(16, 16)
        Me.rbAdresse.Name = "rbAdresse"
        Me.rbAdresse.Size = New System.Drawing.Size(80, 24)
        Me.rbAdresse.TabIndex = 1
        Me.rbAdresse.TabStop = True
        Me.rbAdresse.Text = "Ad&ressliste"
        '
        'gbFormat
        '
        Me.gbFormat.Controls.Add(Me.rbAscii)
        Me.gbFormat.Controls.Add(Me.rbExcel)
        Me.gbFormat.Location = New System.Drawing.Point(297, 41)
        Me.gbFormat.Name = "gbFormat"
        Me.gbFormat.Size = New System.Drawing.Size(104, 72)
        Me.gbFormat.TabIndex = 3
        Me.gbFormat.TabStop = False
        Me.gbFormat.Text = "Format"
        '
        'rbAscii
        '
        Me.rbAscii.Checked = True
        Me.rbAscii.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAscii.Location = New System.Drawing.Point(16, 16)
        Me.rbAscii.Name = "rbAscii"
        Me.rbAscii.Size = New System.Drawing.Size(72, 24)
        Me.rbAscii.TabIndex = 1
        Me.rbAscii.TabStop = True
        Me.rbAscii.Text = "&Textdatei"
        '
        'rbExcel
        '
        Me.rbExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbExcel.Location = New System.Drawing.Point(16, 40)
        Me.rbExcel.Name = "rbExcel"
        Me.rbExcel.Size = New System.Drawing.Size(56, 24)
        Me.rbExcel.TabIndex = 2
        Me.rbExcel.Text = "&Excel"
        Me.rbExcel.Visible = False
        '
        'btnDatei
        '
        Me.btnDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDatei.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDatei.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDatei.ForeColor = System.Drawing.SystemColors.Control
        Me.btnDatei.Image = CType(resources.GetObject("btnDatei.Image"), System.Drawing.Image)
        Me.btnDatei.Location = New System.Drawing.Point(919, 115)
        Me.btnDatei.Name = "btnDatei"
        Me.btnDatei.Size = New System.Drawing.Size(25, 25)
        Me.btnDatei.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnDatei, "Verzeichnis wählen")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 118)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 259
        Me.Label5.Text = "Speicherort"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 262
        Me.Label6.Text = "Dateiname"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbZusatz
        '
        Me.cbZusatz.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbZusatz.Location = New System.Drawing.Point(419, 69)
        Me.cbZusatz.Name = "cbZusatz"
        Me.cbZusatz.Size = New System.Drawing.Size(128, 24)
        Me.cbZusatz.TabIndex = 5
        Me.cbZusatz.Text = "inkl. &Zusatzfelder"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(416, 91)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 20)
        Me.Label7.TabIndex = 264
        Me.Label7.Text = "Trennzeichen"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(479, 217)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 20)
        Me.Label8.TabIndex = 265
        Me.Label8.Text = "weitere Bedingungen"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSQL
        '
        Me.btnSQL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSQL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSQL.ForeColor = System.Drawing.SystemColors.Control
        Me.btnSQL.Image = CType(resources.GetObject("btnSQL.Image"), System.Drawing.Image)
        Me.btnSQL.Location = New System.Drawing.Point(919, 242)
        Me.btnSQL.Name = "btnSQL"
        Me.btnSQL.Size = New System.Drawing.Size(25, 25)
        Me.btnSQL.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.btnSQL, "weitere Bedingungen hinzufügen")
        '
        'lbSQL
        '
        Me.lbSQL.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbSQL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbSQL.Enabled = False
        Me.lbSQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbSQL.Location = New System.Drawing.Point(482, 245)
        Me.lbSQL.Name = "lbSQL"
        Me.lbSQL.Size = New System.Drawing.Size(434, 366)
        Me.lbSQL.TabIndex = 22
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbundnicht1)
        Me.GroupBox1.Controls.Add(Me.rboder1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 344)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(173, 95)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'rbundnicht1
        '
        Me.rbundnicht1.AutoSize = True
        Me.rbundnicht1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbundnicht1.Location = New System.Drawing.Point(10, 42)
        Me.rbundnicht1.Name = "rbundnicht1"
        Me.rbundnicht1.Size = New System.Drawing.Size(142, 17)
        Me.rbundnicht1.TabIndex = 1
        Me.rbundnicht1.Text = "und nicht Adressgruppen"
        Me.rbundnicht1.UseVisualStyleBackColor = True
        '
        'rboder1
        '
        Me.rboder1.AutoSize = True
        Me.rboder1.Checked = True
        Me.rboder1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rboder1.Location = New System.Drawing.Point(10, 19)
        Me.rboder1.Name = "rboder1"
        Me.rboder1.Size = New System.Drawing.Size(119, 17)
        Me.rboder1.TabIndex = 0
        Me.rboder1.TabStop = True
        Me.rboder1.Text = "oder Adressgruppen"
        Me.rboder1.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(266, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 31
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(185, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnAdrGru2
        '
        Me.btnAdrGru2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru2.Image = CType(resources.GetObject("btnAdrGru2.Image"), System.Drawing.Image)
        Me.btnAdrGru2.Location = New System.Drawing.Point(444, 344)
        Me.btnAdrGru2.Name = "btnAdrGru2"
        Me.btnAdrGru2.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru2.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.btnAdrGru2, "zweite Adressgruppe wählen")
        '
        'lbAdressGruppen2
        '
        Me.lbAdressGruppen2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressGruppen2.Enabled = False
        Me.lbAdressGruppen2.Location = New System.Drawing.Point(185, 344)
        Me.lbAdressGruppen2.Name = "lbAdressGruppen2"
        Me.lbAdressGruppen2.Size = New System.Drawing.Size(256, 93)
        Me.lbAdressGruppen2.TabIndex = 17
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbundnicht2)
        Me.GroupBox2.Controls.Add(Me.rboder2)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 445)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(173, 95)
        Me.GroupBox2.TabIndex = 19
        Me.GroupBox2.TabStop = False
        '
        'rbundnicht2
        '
        Me.rbundnicht2.AutoSize = True
        Me.rbundnicht2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbundnicht2.Location = New System.Drawing.Point(10, 42)
        Me.rbundnicht2.Name = "rbundnicht2"
        Me.rbundnicht2.Size = New System.Drawing.Size(142, 17)
        Me.rbundnicht2.TabIndex = 1
        Me.rbundnicht2.Text = "und nicht Adressgruppen"
        Me.rbundnicht2.UseVisualStyleBackColor = True
        '
        'rboder2
        '
        Me.rboder2.AutoSize = True
        Me.rboder2.Checked = True
        Me.rboder2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rboder2.Location = New System.Drawing.Point(10, 19)
        Me.rboder2.Name = "rboder2"
        Me.rboder2.Size = New System.Drawing.Size(119, 17)
        Me.rboder2.TabIndex = 0
        Me.rboder2.TabStop = True
        Me.rboder2.Text = "oder Adressgruppen"
        Me.rboder2.UseVisualStyleBackColor = True
        '
        'txtVerzeichnis
        '
        Me.txtVerzeichnis.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtVerzeichnis.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtVerzeichnis.Enabled = False
        Me.txtVerzeichnis.Location = New System.Drawing.Point(185, 119)
        Me.txtVerzeichnis.Name = "txtVerzeichnis"
        Me.txtVerzeichnis.Size = New System.Drawing.Size(731, 19)
        Me.txtVerzeichnis.TabIndex = 7
        '
        'txtDateiName
        '
        Me.txtDateiName.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtDateiName.Location = New System.Drawing.Point(185, 144)
        Me.txtDateiName.MaxLength = 200
        Me.txtDateiName.Name = "txtDateiName"
        Me.txtDateiName.Size = New System.Drawing.Size(370, 19)
        Me.txtDateiName.TabIndex = 9
        '
        'txtTrennZ
        '
        Me.txtTrennZ.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtTrennZ.Location = New System.Drawing.Point(491, 94)
        Me.txtTrennZ.MaxLength = 1
        Me.txtTrennZ.Name = "txtTrennZ"
        Me.txtTrennZ.Size = New System.Drawing.Size(23, 19)
        Me.txtTrennZ.TabIndex = 6
        '
        'cmbBisAdr
        '
        Me.cmbBisAdr.AutoCompleteMode = CType(3, Infragistics.Win.AutoCompleteMode)
        Me.cmbBisAdr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbBisAdr.DataMember = "mAdressen"
        Me.cmbBisAdr.DisplayMember = "Suchschluessel"
        Me.cmbBisAdr.HasMRUList = True
        Me.cmbBisAdr.LimitToList = True
        Me.cmbBisAdr.Location = New System.Drawing.Point(185, 193)
        Me.cmbBisAdr.MaxLength = 50
        Me.cmbBisAdr.Name = "cmbBisAdr"
        Me.cmbBisAdr.Nullable = False
        Me.cmbBisAdr.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisAdr.TabIndex = 11
        Me.cmbBisAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbBisAdr.ValueMember = "AdressenId"
        '
        'cmbVonAdr
        '
        Me.cmbVonAdr.AutoCompleteMode = CType(3, Infragistics.Win.AutoCompleteMode)
        Me.cmbVonAdr.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbVonAdr.DataMember = "mAdressen"
        Me.cmbVonAdr.DisplayMember = "Suchschluessel"
        Me.cmbVonAdr.HasMRUList = True
        Me.cmbVonAdr.LimitToList = True
        Me.cmbVonAdr.Location = New System.Drawing.Point(185, 169)
        Me.cmbVonAdr.MaxLength = 50
        Me.cmbVonAdr.Name = "cmbVonAdr"
        Me.cmbVonAdr.Nullable = False
        Me.cmbVonAdr.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonAdr.TabIndex = 10
        Me.cmbVonAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonAdr.ValueMember = "AdressenId"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 217)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(150, 20)
        Me.Label1.TabIndex = 272
        Me.Label1.Text = "mit Ansprechpersonen"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCode
        '
        Me.cmbCode.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.cmbCode.LimitToList = True
        Me.cmbCode.Location = New System.Drawing.Point(185, 218)
        Me.cmbCode.MaxLength = 30
        Me.cmbCode.Name = "cmbCode"
        Me.cmbCode.Size = New System.Drawing.Size(75, 19)
        Me.cmbCode.TabIndex = 12
        Me.cmbCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbMitGesp
        '
        Me.cbMitGesp.Location = New System.Drawing.Point(268, 218)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(173, 20)
        Me.cbMitGesp.TabIndex = 13
        Me.cbMitGesp.Text = "inkl. gesperrte Adressen"
        Me.cbMitGesp.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnSaveFunk
        '
        Me.btnSaveFunk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveFunk.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnSaveFunk.Location = New System.Drawing.Point(841, 12)
        Me.btnSaveFunk.Name = "btnSaveFunk"
        Me.btnSaveFunk.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveFunk.TabIndex = 273
        Me.btnSaveFunk.Text = "&Speichern"
        Me.btnSaveFunk.UseAppStyling = False
        Me.btnSaveFunk.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnWahl
        '
        Me.btnWahl.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnWahl.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnWahl.Location = New System.Drawing.Point(841, 41)
        Me.btnWahl.Name = "btnWahl"
        Me.btnWahl.Size = New System.Drawing.Size(75, 23)
        Me.btnWahl.TabIndex = 274
        Me.btnWahl.Text = "&Wählen"
        Me.btnWahl.UseAppStyling = False
        Me.btnWahl.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'txtBez
        '
        Me.txtBez.BorderStyle = CType(4, Infragistics.Win.UIElementBorderStyle)
        Me.txtBez.Location = New System.Drawing.Point(651, 77)
        Me.txtBez.MaxLength = 200
        Me.txtBez.Name = "txtBez"
        Me.txtBez.Size = New System.Drawing.Size(265, 19)
        Me.txtBez.TabIndex = 275
        Me.txtBez.Visible = False
        '
        'CbErwAdrGru
        '
        Me.CbErwAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CbErwAdrGru.Location = New System.Drawing.Point(419, 47)
        Me.CbErwAdrGru.Name = "CbErwAdrGru"
        Me.CbErwAdrGru.Size = New System.Drawing.Size(237, 24)
        Me.CbErwAdrGru.TabIndex = 4
        Me.CbErwAdrGru.Text = "erweiterte Adressgruppen"
        '
        'frmAdressenExport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(950, 629)
        Me.Controls.Add(Me.CbErwAdrGru)
        Me.Controls.Add(Me.txtBez)
        Me.Controls.Add(Me.btnWahl)
        Me.Controls.Add(Me.btnSaveFunk)
        Me.Controls.Add(Me.cbMitGesp)
        Me.Controls.Add(Me.cmbCode)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbBisAdr)
        Me.Controls.Add(Me.cmbVonAdr)
        Me.Controls.Add(Me.txtTrennZ)
        Me.Controls.Add(Me.txtDateiName)
        Me.Controls.Add(Me.txtVerzeichnis)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lbAdressGruppen2)
        Me.Controls.Add(Me.btnAdrGru2)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lbSQL)
        Me.Controls.Add(Me.btnSQL)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cbZusatz)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnDatei)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.gbListe)
        Me.Controls.Add(Me.gbFormat)
        Me.Controls.Add(Me.btnAdrGru3)
        Me.Controls.Add(Me.lbAdressGruppen3)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(900, 575)
        Me.Name = "frmAdressenExport"
        Me.Text = "Extras - Adressen exportieren"
        Me.gbListe.ResumeLayout(False)
        Me.gbFormat.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtVerzeichnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDateiName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTrennZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbMitGesp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBez, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
