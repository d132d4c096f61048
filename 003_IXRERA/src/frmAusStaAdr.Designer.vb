<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusStaAdr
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

    Friend WithEvents rbSortPLZ As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortName As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortSuchschl As System.Windows.Forms.RadioButton
    Friend WithEvents rbSortOrt As System.Windows.Forms.RadioButton
    Friend WithEvents gbListe As System.Windows.Forms.GroupBox
    Friend WithEvents gbSort As System.Windows.Forms.GroupBox
    Friend WithEvents rbListeSteuerkunden As System.Windows.Forms.RadioButton
    Friend WithEvents rbListeDetail As System.Windows.Forms.RadioButton
    Friend WithEvents rbListeAdressen As System.Windows.Forms.RadioButton
    Friend WithEvents rbListeTelefon As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdrGru As System.Windows.Forms.Button
    Friend WithEvents lbAdressgruppen As System.Windows.Forms.ListBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdrGru2 As System.Windows.Forms.Button
    Friend WithEvents btnAdrGru3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbAdressGruppen2 As System.Windows.Forms.ListBox
    Friend WithEvents lbAdressGruppen3 As System.Windows.Forms.ListBox
    Friend WithEvents SqlUpdateCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDataAdapter2 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlDeleteCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlSelectCommand2 As System.Data.SqlClient.SqlCommand
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents rbAdrUA As System.Windows.Forms.RadioButton
    Friend WithEvents cbDirekt As System.Windows.Forms.CheckBox
    Friend WithEvents rbListeGeburtstag As System.Windows.Forms.RadioButton
    Friend WithEvents rbListeEtiketten As System.Windows.Forms.RadioButton
    Friend WithEvents rbListeSteuerkunden2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnQuit As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbBisAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonAdr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbUACode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents txtSuchePLZ As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSucheOrt As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbundnicht2 As System.Windows.Forms.RadioButton
    Friend WithEvents rboder2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbundnicht1 As System.Windows.Forms.RadioButton
    Friend WithEvents rboder1 As System.Windows.Forms.RadioButton
    Friend WithEvents ComboInstalledPrinters As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cbMitGesp As System.Windows.Forms.CheckBox
    Friend WithEvents cbmitAnsprechpersonen As System.Windows.Forms.CheckBox
    Friend WithEvents cbFrau As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusStaAdr))
        Me.gbSort = New System.Windows.Forms.GroupBox()
        Me.rbSortOrt = New System.Windows.Forms.RadioButton()
        Me.rbSortPLZ = New System.Windows.Forms.RadioButton()
        Me.rbSortName = New System.Windows.Forms.RadioButton()
        Me.rbSortSuchschl = New System.Windows.Forms.RadioButton()
        Me.gbListe = New System.Windows.Forms.GroupBox()
        Me.cbFrau = New System.Windows.Forms.CheckBox()
        Me.rbListeEtiketten = New System.Windows.Forms.RadioButton()
        Me.rbAdrUA = New System.Windows.Forms.RadioButton()
        Me.rbListeSteuerkunden2 = New System.Windows.Forms.RadioButton()
        Me.rbListeGeburtstag = New System.Windows.Forms.RadioButton()
        Me.rbListeSteuerkunden = New System.Windows.Forms.RadioButton()
        Me.rbListeDetail = New System.Windows.Forms.RadioButton()
        Me.rbListeAdressen = New System.Windows.Forms.RadioButton()
        Me.rbListeTelefon = New System.Windows.Forms.RadioButton()
        Me.btnAdrGru = New System.Windows.Forms.Button()
        Me.lbAdressgruppen = New System.Windows.Forms.ListBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAdrGru2 = New System.Windows.Forms.Button()
        Me.lbAdressGruppen2 = New System.Windows.Forms.ListBox()
        Me.btnAdrGru3 = New System.Windows.Forms.Button()
        Me.lbAdressGruppen3 = New System.Windows.Forms.ListBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.SqlUpdateCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlDataAdapter2 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlInsertCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand2 = New System.Data.SqlClient.SqlCommand()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbDirekt = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnQuit = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbBisAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonAdr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbUACode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.txtSuchePLZ = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtSucheOrt = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbundnicht2 = New System.Windows.Forms.RadioButton()
        Me.rboder2 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbundnicht1 = New System.Windows.Forms.RadioButton()
        Me.rboder1 = New System.Windows.Forms.RadioButton()
        Me.ComboInstalledPrinters = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cbMitGesp = New System.Windows.Forms.CheckBox()
        Me.cbmitAnsprechpersonen = New System.Windows.Forms.CheckBox()
        Me.gbSort.SuspendLayout()
        Me.gbListe.SuspendLayout()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUACode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbSort
        '
        Me.gbSort.Controls.Add(Me.rbSortOrt)
        Me.gbSort.Controls.Add(Me.rbSortPLZ)
        Me.gbSort.Controls.Add(Me.rbSortName)
        Me.gbSort.Controls.Add(Me.rbSortSuchschl)
        Me.gbSort.Location = New System.Drawing.Point(432, 41)
        Me.gbSort.Name = "gbSort"
        Me.gbSort.Size = New System.Drawing.Size(208, 112)
        Me.gbSort.TabIndex = 13
        Me.gbSort.TabStop = False
        Me.gbSort.Text = "Sortierung"
        '
        'rbSortOrt
        '
        Me.rbSortOrt.AutoSize = True
        Me.rbSortOrt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortOrt.Location = New System.Drawing.Point(10, 76)
        Me.rbSortOrt.Name = "rbSortOrt"
        Me.rbSortOrt.Size = New System.Drawing.Size(67, 17)
        Me.rbSortOrt.TabIndex = 3
        Me.rbSortOrt.Text = "Ortschaft"
        '
        'rbSortPLZ
        '
        Me.rbSortPLZ.AutoSize = True
        Me.rbSortPLZ.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortPLZ.Location = New System.Drawing.Point(10, 56)
        Me.rbSortPLZ.Name = "rbSortPLZ"
        Me.rbSortPLZ.Size = New System.Drawing.Size(44, 17)
        Me.rbSortPLZ.TabIndex = 2
        Me.rbSortPLZ.Text = "PLZ"
        '
        'rbSortName
        '
        Me.rbSortName.AutoSize = True
        Me.rbSortName.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortName.Location = New System.Drawing.Point(10, 36)
        Me.rbSortName.Name = "rbSortName"
        Me.rbSortName.Size = New System.Drawing.Size(52, 17)
        Me.rbSortName.TabIndex = 1
        Me.rbSortName.Text = "Name"
        '
        'rbSortSuchschl
        '
        Me.rbSortSuchschl.AutoSize = True
        Me.rbSortSuchschl.Checked = True
        Me.rbSortSuchschl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSortSuchschl.Location = New System.Drawing.Point(10, 16)
        Me.rbSortSuchschl.Name = "rbSortSuchschl"
        Me.rbSortSuchschl.Size = New System.Drawing.Size(92, 17)
        Me.rbSortSuchschl.TabIndex = 0
        Me.rbSortSuchschl.TabStop = True
        Me.rbSortSuchschl.Text = "Suchschlüssel"
        '
        'gbListe
        '
        Me.gbListe.Controls.Add(Me.cbFrau)
        Me.gbListe.Controls.Add(Me.rbListeEtiketten)
        Me.gbListe.Controls.Add(Me.rbAdrUA)
        Me.gbListe.Controls.Add(Me.rbListeSteuerkunden2)
        Me.gbListe.Controls.Add(Me.rbListeGeburtstag)
        Me.gbListe.Controls.Add(Me.rbListeSteuerkunden)
        Me.gbListe.Controls.Add(Me.rbListeDetail)
        Me.gbListe.Controls.Add(Me.rbListeAdressen)
        Me.gbListe.Controls.Add(Me.rbListeTelefon)
        Me.gbListe.Location = New System.Drawing.Point(176, 41)
        Me.gbListe.Name = "gbListe"
        Me.gbListe.Size = New System.Drawing.Size(248, 184)
        Me.gbListe.TabIndex = 12
        Me.gbListe.TabStop = False
        Me.gbListe.Text = "Liste"
        '
        'cbFrau
        '
        Me.cbFrau.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFrau.Location = New System.Drawing.Point(168, 136)
        Me.cbFrau.Name = "cbFrau"
        Me.cbFrau.Size = New System.Drawing.Size(72, 24)
        Me.cbFrau.TabIndex = 8
        Me.cbFrau.Text = "mit Frau"
        '
        'rbListeEtiketten
        '
        Me.rbListeEtiketten.AutoSize = True
        Me.rbListeEtiketten.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeEtiketten.Location = New System.Drawing.Point(16, 156)
        Me.rbListeEtiketten.Name = "rbListeEtiketten"
        Me.rbListeEtiketten.Size = New System.Drawing.Size(78, 17)
        Me.rbListeEtiketten.TabIndex = 7
        Me.rbListeEtiketten.Text = "&8. Etiketten"
        '
        'rbAdrUA
        '
        Me.rbAdrUA.AutoSize = True
        Me.rbAdrUA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbAdrUA.Location = New System.Drawing.Point(16, 56)
        Me.rbAdrUA.Name = "rbAdrUA"
        Me.rbAdrUA.Size = New System.Drawing.Size(174, 17)
        Me.rbAdrUA.TabIndex = 2
        Me.rbAdrUA.Text = "&3. Adressliste mit Unteradressen"
        '
        'rbListeSteuerkunden2
        '
        Me.rbListeSteuerkunden2.AutoSize = True
        Me.rbListeSteuerkunden2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeSteuerkunden2.Location = New System.Drawing.Point(16, 116)
        Me.rbListeSteuerkunden2.Name = "rbListeSteuerkunden2"
        Me.rbListeSteuerkunden2.Size = New System.Drawing.Size(144, 17)
        Me.rbListeSteuerkunden2.TabIndex = 5
        Me.rbListeSteuerkunden2.Text = "&6. Steuerkundenliste kurz"
        '
        'rbListeGeburtstag
        '
        Me.rbListeGeburtstag.AutoSize = True
        Me.rbListeGeburtstag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeGeburtstag.Location = New System.Drawing.Point(16, 136)
        Me.rbListeGeburtstag.Name = "rbListeGeburtstag"
        Me.rbListeGeburtstag.Size = New System.Drawing.Size(111, 17)
        Me.rbListeGeburtstag.TabIndex = 6
        Me.rbListeGeburtstag.Text = "&7. &Geburtstagsliste"
        '
        'rbListeSteuerkunden
        '
        Me.rbListeSteuerkunden.AutoSize = True
        Me.rbListeSteuerkunden.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeSteuerkunden.Location = New System.Drawing.Point(16, 96)
        Me.rbListeSteuerkunden.Name = "rbListeSteuerkunden"
        Me.rbListeSteuerkunden.Size = New System.Drawing.Size(121, 17)
        Me.rbListeSteuerkunden.TabIndex = 4
        Me.rbListeSteuerkunden.Text = "&5. Steuerkundenliste"
        '
        'rbListeDetail
        '
        Me.rbListeDetail.AutoSize = True
        Me.rbListeDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeDetail.Location = New System.Drawing.Point(16, 76)
        Me.rbListeDetail.Name = "rbListeDetail"
        Me.rbListeDetail.Size = New System.Drawing.Size(81, 17)
        Me.rbListeDetail.TabIndex = 3
        Me.rbListeDetail.Text = "&4. Detailliste"
        '
        'rbListeAdressen
        '
        Me.rbListeAdressen.AutoSize = True
        Me.rbListeAdressen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeAdressen.Location = New System.Drawing.Point(16, 36)
        Me.rbListeAdressen.Name = "rbListeAdressen"
        Me.rbListeAdressen.Size = New System.Drawing.Size(86, 17)
        Me.rbListeAdressen.TabIndex = 1
        Me.rbListeAdressen.Text = "&2. Adressliste"
        '
        'rbListeTelefon
        '
        Me.rbListeTelefon.AutoSize = True
        Me.rbListeTelefon.Checked = True
        Me.rbListeTelefon.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbListeTelefon.Location = New System.Drawing.Point(16, 16)
        Me.rbListeTelefon.Name = "rbListeTelefon"
        Me.rbListeTelefon.Size = New System.Drawing.Size(90, 17)
        Me.rbListeTelefon.TabIndex = 0
        Me.rbListeTelefon.TabStop = True
        Me.rbListeTelefon.Text = "&1. Telefonliste"
        '
        'btnAdrGru
        '
        Me.btnAdrGru.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru.Image = CType(resources.GetObject("btnAdrGru.Image"), System.Drawing.Image)
        Me.btnAdrGru.Location = New System.Drawing.Point(436, 353)
        Me.btnAdrGru.Name = "btnAdrGru"
        Me.btnAdrGru.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.btnAdrGru, "Adressgruppe hinzufügen")
        '
        'lbAdressgruppen
        '
        Me.lbAdressgruppen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressgruppen.Enabled = False
        Me.lbAdressgruppen.Location = New System.Drawing.Point(176, 353)
        Me.lbAdressgruppen.Name = "lbAdressgruppen"
        Me.lbAdressgruppen.Size = New System.Drawing.Size(256, 67)
        Me.lbAdressgruppen.TabIndex = 235
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 353)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(104, 20)
        Me.Label13.TabIndex = 234
        Me.Label13.Text = "Adressgruppen"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 255)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 233
        Me.Label3.Text = "bis Adresse"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 232
        Me.Label2.Text = "von Adresse"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdrGru2
        '
        Me.btnAdrGru2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru2.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru2.Image = CType(resources.GetObject("btnAdrGru2.Image"), System.Drawing.Image)
        Me.btnAdrGru2.Location = New System.Drawing.Point(436, 461)
        Me.btnAdrGru2.Name = "btnAdrGru2"
        Me.btnAdrGru2.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru2.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.btnAdrGru2, "Adressgruppe hinzufügen")
        '
        'lbAdressGruppen2
        '
        Me.lbAdressGruppen2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressGruppen2.Enabled = False
        Me.lbAdressGruppen2.Location = New System.Drawing.Point(176, 455)
        Me.lbAdressGruppen2.Name = "lbAdressGruppen2"
        Me.lbAdressGruppen2.Size = New System.Drawing.Size(256, 67)
        Me.lbAdressGruppen2.TabIndex = 238
        '
        'btnAdrGru3
        '
        Me.btnAdrGru3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAdrGru3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdrGru3.ForeColor = System.Drawing.SystemColors.Control
        Me.btnAdrGru3.Image = CType(resources.GetObject("btnAdrGru3.Image"), System.Drawing.Image)
        Me.btnAdrGru3.Location = New System.Drawing.Point(436, 557)
        Me.btnAdrGru3.Name = "btnAdrGru3"
        Me.btnAdrGru3.Size = New System.Drawing.Size(25, 25)
        Me.btnAdrGru3.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.btnAdrGru3, "Adressgruppe hinzufügen")
        '
        'lbAdressGruppen3
        '
        Me.lbAdressGruppen3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAdressGruppen3.Enabled = False
        Me.lbAdressGruppen3.Location = New System.Drawing.Point(178, 557)
        Me.lbAdressGruppen3.Name = "lbAdressGruppen3"
        Me.lbAdressGruppen3.Size = New System.Drawing.Size(256, 67)
        Me.lbAdressGruppen3.TabIndex = 241
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 246
        Me.Label5.Text = "Ort"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 304)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 20)
        Me.Label6.TabIndex = 245
        Me.Label6.Text = "Postleitzahl"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SqlUpdateCommand2
        '
        Me.SqlUpdateCommand2.CommandText = resources.GetString("SqlUpdateCommand2.CommandText")
        Me.SqlUpdateCommand2.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand2.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel"), New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@AdressenId", System.Data.SqlDbType.Int, 4, "AdressenId")})
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = "workstation id=WORKSTATION1;packet size=4096;user id=appuser;data source=dbserver" &
    ".example;persist security info=False;initial catalog=NORRATIA_Demo"
        Me.SqlConnection1.FireInfoMessageEventOnUserErrors = False
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO mAdressen(Suchschluessel) VALUES (@Suchschluessel); SELECT AdressenI" &
    "d, Suchschluessel FROM mAdressen WHERE (AdressenId = @@IDENTITY)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Suchschluessel", System.Data.SqlDbType.VarChar, 50, "Suchschluessel")})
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
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluessel" &
    " = @Original_Suchschluessel)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.AddRange(New System.Data.SqlClient.SqlParameter() {New System.Data.SqlClient.SqlParameter("@Original_AdressenId", System.Data.SqlDbType.Int, 4, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AdressenId", System.Data.DataRowVersion.Original, Nothing), New System.Data.SqlClient.SqlParameter("@Original_Suchschluessel", System.Data.SqlDbType.VarChar, 50, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Suchschluessel", System.Data.DataRowVersion.Original, Nothing)})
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
        Me.SqlDeleteCommand2.CommandText = "DELETE FROM mAdressen WHERE (AdressenId = @Original_AdressenId) AND (Suchschluessel" &
    " = @Original_Suchschluessel)"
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
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 281)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 20)
        Me.Label7.TabIndex = 248
        Me.Label7.Text = "Unteradressencode"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDirekt
        '
        Me.cbDirekt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDirekt.Location = New System.Drawing.Point(176, 686)
        Me.cbDirekt.Name = "cbDirekt"
        Me.cbDirekt.Size = New System.Drawing.Size(168, 24)
        Me.cbDirekt.TabIndex = 11
        Me.cbDirekt.Text = "direkt auf &Drucker"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 660)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(104, 20)
        Me.Label8.TabIndex = 250
        Me.Label8.Text = "Drucker"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnQuit
        '
        Me.btnQuit.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnQuit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuit.Location = New System.Drawing.Point(257, 12)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(75, 23)
        Me.btnQuit.TabIndex = 17
        Me.btnQuit.Text = "&Abbrechen"
        Me.btnQuit.UseAppStyling = False
        Me.btnQuit.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.FlatBorderless
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(176, 12)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbBisAdr
        '
        Me.cmbBisAdr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisAdr.DataMember = "mAdressen"
        Me.cmbBisAdr.DisplayMember = "Suchschluessel"
        Me.cmbBisAdr.HasMRUList = True
        Me.cmbBisAdr.LimitToList = True
        Me.cmbBisAdr.Location = New System.Drawing.Point(176, 259)
        Me.cmbBisAdr.MaxLength = 50
        Me.cmbBisAdr.Name = "cmbBisAdr"
        Me.cmbBisAdr.Nullable = False
        Me.cmbBisAdr.Size = New System.Drawing.Size(370, 19)
        Me.cmbBisAdr.TabIndex = 1
        Me.cmbBisAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbVonAdr
        '
        Me.cmbVonAdr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonAdr.DataMember = "mAdressen"
        Me.cmbVonAdr.DisplayMember = "Suchschluessel"
        Me.cmbVonAdr.HasMRUList = True
        Me.cmbVonAdr.LimitToList = True
        Me.cmbVonAdr.Location = New System.Drawing.Point(176, 234)
        Me.cmbVonAdr.MaxLength = 50
        Me.cmbVonAdr.Name = "cmbVonAdr"
        Me.cmbVonAdr.Nullable = False
        Me.cmbVonAdr.Size = New System.Drawing.Size(370, 19)
        Me.cmbVonAdr.TabIndex = 0
        Me.cmbVonAdr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbVonAdr.ValueMember = ""
        '
        'cmbUACode
        '
        Me.cmbUACode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbUACode.HasMRUList = True
        Me.cmbUACode.LimitToList = True
        Me.cmbUACode.Location = New System.Drawing.Point(176, 282)
        Me.cmbUACode.MaxLength = 50
        Me.cmbUACode.Name = "cmbUACode"
        Me.cmbUACode.Nullable = False
        Me.cmbUACode.Size = New System.Drawing.Size(96, 19)
        Me.cmbUACode.TabIndex = 2
        Me.cmbUACode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'txtSuchePLZ
        '
        Me.txtSuchePLZ.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.txtSuchePLZ.Location = New System.Drawing.Point(176, 305)
        Me.txtSuchePLZ.MaxLength = 40
        Me.txtSuchePLZ.Name = "txtSuchePLZ"
        Me.txtSuchePLZ.Size = New System.Drawing.Size(96, 19)
        Me.txtSuchePLZ.TabIndex = 3
        '
        'txtSucheOrt
        '
        Me.txtSucheOrt.BorderStyle = Infragistics.Win.UIElementBorderStyle.InsetSoft
        Me.txtSucheOrt.Location = New System.Drawing.Point(176, 330)
        Me.txtSucheOrt.MaxLength = 40
        Me.txtSucheOrt.Name = "txtSucheOrt"
        Me.txtSucheOrt.Size = New System.Drawing.Size(256, 19)
        Me.txtSucheOrt.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbundnicht2)
        Me.GroupBox2.Controls.Add(Me.rboder2)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 550)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(162, 102)
        Me.GroupBox2.TabIndex = 8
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbundnicht1)
        Me.GroupBox1.Controls.Add(Me.rboder1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 449)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(162, 101)
        Me.GroupBox1.TabIndex = 6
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
        'ComboInstalledPrinters
        '
        Me.ComboInstalledPrinters.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.ComboInstalledPrinters.HasMRUList = True
        Me.ComboInstalledPrinters.LimitToList = True
        Me.ComboInstalledPrinters.Location = New System.Drawing.Point(178, 661)
        Me.ComboInstalledPrinters.MaxLength = 50
        Me.ComboInstalledPrinters.Name = "ComboInstalledPrinters"
        Me.ComboInstalledPrinters.Nullable = False
        Me.ComboInstalledPrinters.Size = New System.Drawing.Size(256, 19)
        Me.ComboInstalledPrinters.TabIndex = 10
        Me.ComboInstalledPrinters.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cbMitGesp
        '
        Me.cbMitGesp.AutoSize = True
        Me.cbMitGesp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMitGesp.Location = New System.Drawing.Point(442, 159)
        Me.cbMitGesp.Name = "cbMitGesp"
        Me.cbMitGesp.Size = New System.Drawing.Size(136, 17)
        Me.cbMitGesp.TabIndex = 14
        Me.cbMitGesp.Text = "inkl. gesperrte Adressen"
        '
        'cbmitAnsprechpersonen
        '
        Me.cbmitAnsprechpersonen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbmitAnsprechpersonen.Location = New System.Drawing.Point(442, 177)
        Me.cbmitAnsprechpersonen.Name = "cbmitAnsprechpersonen"
        Me.cbmitAnsprechpersonen.Size = New System.Drawing.Size(209, 24)
        Me.cbmitAnsprechpersonen.TabIndex = 15
        Me.cbmitAnsprechpersonen.Text = "mit Ansprechpersonen (Listen 1,2,4)"
        '
        'frmAusStaAdr
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnQuit
        Me.ClientSize = New System.Drawing.Size(806, 826)
        Me.Controls.Add(Me.cbmitAnsprechpersonen)
        Me.Controls.Add(Me.cbMitGesp)
        Me.Controls.Add(Me.ComboInstalledPrinters)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtSucheOrt)
        Me.Controls.Add(Me.txtSuchePLZ)
        Me.Controls.Add(Me.cmbUACode)
        Me.Controls.Add(Me.cmbBisAdr)
        Me.Controls.Add(Me.cmbVonAdr)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.cbDirekt)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnAdrGru3)
        Me.Controls.Add(Me.lbAdressGruppen3)
        Me.Controls.Add(Me.btnAdrGru2)
        Me.Controls.Add(Me.lbAdressGruppen2)
        Me.Controls.Add(Me.btnAdrGru)
        Me.Controls.Add(Me.lbAdressgruppen)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.gbListe)
        Me.Controls.Add(Me.gbSort)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(685, 750)
        Me.Name = "frmAusStaAdr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertungen - Stammdaten - Adressen"
        Me.gbSort.ResumeLayout(False)
        Me.gbSort.PerformLayout()
        Me.gbListe.ResumeLayout(False)
        Me.gbListe.PerformLayout()
        CType(Me.cmbBisAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonAdr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUACode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuchePLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSucheOrt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ComboInstalledPrinters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
