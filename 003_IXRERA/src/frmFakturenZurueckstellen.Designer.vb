<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenZurueckstellen
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenZurueckstellen))
        Me.cbZuAbDel = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProNummer = New System.Windows.Forms.Label()
        Me.DsProjekte1 = New dsProjekte()
        Me.lblProCode = New System.Windows.Forms.Label()
        Me.cbSpeDel = New System.Windows.Forms.CheckBox()
        Me.cbRabSkoDel = New System.Windows.Forms.CheckBox()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.lblProjekt = New System.Windows.Forms.Label()
        Me.cbDelRechnung = New System.Windows.Forms.CheckBox()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbZuAbDel
        '
        Me.cbZuAbDel.AutoSize = True
        Me.cbZuAbDel.Checked = True
        Me.cbZuAbDel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbZuAbDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbZuAbDel.Location = New System.Drawing.Point(96, 96)
        Me.cbZuAbDel.Name = "cbZuAbDel"
        Me.cbZuAbDel.Size = New System.Drawing.Size(153, 17)
        Me.cbZuAbDel.TabIndex = 3
        Me.cbZuAbDel.Text = "Zu- und Abschläge löschen"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 20)
        Me.Label3.TabIndex = 149
        Me.Label3.Text = "Faktura"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProNummer
        '
        Me.lblProNummer.Location = New System.Drawing.Point(472, 65)
        Me.lblProNummer.Name = "lblProNummer"
        Me.lblProNummer.Size = New System.Drawing.Size(80, 20)
        Me.lblProNummer.TabIndex = 148
        Me.lblProNummer.Text = "Projekt-Nr."
        Me.lblProNummer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsProjekte1
        '
        Me.DsProjekte1.DataSetName = "dsProjekte"
        Me.DsProjekte1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsProjekte1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lblProCode
        '
        Me.lblProCode.Location = New System.Drawing.Point(8, 65)
        Me.lblProCode.Name = "lblProCode"
        Me.lblProCode.Size = New System.Drawing.Size(88, 20)
        Me.lblProCode.TabIndex = 147
        Me.lblProCode.Text = "Projekt"
        Me.lblProCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSpeDel
        '
        Me.cbSpeDel.AutoSize = True
        Me.cbSpeDel.Checked = True
        Me.cbSpeDel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSpeDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSpeDel.Location = New System.Drawing.Point(96, 120)
        Me.cbSpeDel.Name = "cbSpeDel"
        Me.cbSpeDel.Size = New System.Drawing.Size(148, 17)
        Me.cbSpeDel.TabIndex = 4
        Me.cbSpeDel.Text = "Spesenpauschale löschen"
        '
        'cbRabSkoDel
        '
        Me.cbRabSkoDel.AutoSize = True
        Me.cbRabSkoDel.Checked = True
        Me.cbRabSkoDel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbRabSkoDel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRabSkoDel.Location = New System.Drawing.Point(96, 144)
        Me.cbRabSkoDel.Name = "cbRabSkoDel"
        Me.cbRabSkoDel.Size = New System.Drawing.Size(153, 17)
        Me.cbRabSkoDel.TabIndex = 5
        Me.cbRabSkoDel.Text = "Rabatt und Skonto löschen"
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
        Me.SqlConnection1.ConnectionString = "workstation id=ws01.example;packet size=4096;user id=siemi;data source=dbserver.example;persist security info=False;initial catalog=SIEMI_Demo"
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
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(280, 40)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(400, 20)
        Me.lblProjekt.TabIndex = 151
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDelRechnung
        '
        Me.cbDelRechnung.AutoSize = True
        Me.cbDelRechnung.Checked = True
        Me.cbDelRechnung.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDelRechnung.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDelRechnung.Location = New System.Drawing.Point(96, 168)
        Me.cbDelRechnung.Name = "cbDelRechnung"
        Me.cbDelRechnung.Size = New System.Drawing.Size(256, 17)
        Me.cbDelRechnung.TabIndex = 6
        Me.cbDelRechnung.Text = "Rechnungsdokumente (Worddatei, PDF) löschen"
        '
        'lblDatum
        '
        Me.lblDatum.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblDatum.Location = New System.Drawing.Point(216, 40)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(64, 20)
        Me.lblDatum.TabIndex = 169
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(177, 11)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 171
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = CType(20, Infragistics.Win.UIElementButtonStyle)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Location = New System.Drawing.Point(96, 11)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 170
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbFakNr
        '
        Me.cmbFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbFakNr.LimitToList = True
        Me.cmbFakNr.Location = New System.Drawing.Point(96, 41)
        Me.cmbFakNr.MaxLength = 8
        Me.cmbFakNr.Name = "cmbFakNr"
        Me.cmbFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbFakNr.TabIndex = 0
        Me.cmbFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.DataMember = "mProjekte"
        Me.cmbProjekteNummer.DataSource = Me.DsProjekte1
        Me.cmbProjekteNummer.DisplayMember = "ProjekteNummer"
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(572, 66)
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
        Me.cmbProjekteNummer.Size = New System.Drawing.Size(120, 19)
        Me.cmbProjekteNummer.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteNummer.TabIndex = 2
        Me.cmbProjekteNummer.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteNummer.ValueMember = "ProjekteId"
        '
        'cmbProjekteCode
        '
        Me.cmbProjekteCode.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteCode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteCode.DataMember = "mProjekte"
        Me.cmbProjekteCode.DataSource = Me.DsProjekte1
        Me.cmbProjekteCode.DisplayMember = "ProjekteCode"
        Me.cmbProjekteCode.HasMRUList = True
        Me.cmbProjekteCode.Location = New System.Drawing.Point(96, 66)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(370, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 1
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteCode.ValueMember = "ProjekteId"
        '
        'frmFakturenZurueckstellen
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(709, 206)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.cmbFakNr)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.cbDelRechnung)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.cbRabSkoDel)
        Me.Controls.Add(Me.cbSpeDel)
        Me.Controls.Add(Me.cbZuAbDel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblProNummer)
        Me.Controls.Add(Me.lblProCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFakturenZurueckstellen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fakturen - Fakturen zurückstellen"
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblProNummer As System.Windows.Forms.Label
    Friend WithEvents lblProCode As System.Windows.Forms.Label
    Friend WithEvents cbZuAbDel As System.Windows.Forms.CheckBox
    Friend WithEvents cbSpeDel As System.Windows.Forms.CheckBox
    Friend WithEvents cbRabSkoDel As System.Windows.Forms.CheckBox
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsProjekte1 As dsProjekte
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents cbDelRechnung As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblDatum As System.Windows.Forms.Label
End Class
