<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenZahlungenUe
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
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenZahlungenUe))
        Me.lblProjekt = New System.Windows.Forms.Label
        Me.lblFaktura = New System.Windows.Forms.Label
        Me.lbProjektNr = New System.Windows.Forms.Label
        Me.DsProjekte1 = New IXRERA.dsProjekte
        Me.lbProjekt = New System.Windows.Forms.Label
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.lblKommentar = New System.Windows.Forms.Label
        Me.btnUeFak = New System.Windows.Forms.Button
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.cmbFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.btnClose = New Infragistics.Win.Misc.UltraButton
        Me.btnNeu = New Infragistics.Win.Misc.UltraButton
        Me.btnChange = New Infragistics.Win.Misc.UltraButton
        Me.btnDel = New Infragistics.Win.Misc.UltraButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtKommRech = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnChangeKom = New Infragistics.Win.Misc.UltraButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.txtKommRech, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblProjekt
        '
        Me.lblProjekt.Location = New System.Drawing.Point(215, 43)
        Me.lblProjekt.Name = "lblProjekt"
        Me.lblProjekt.Size = New System.Drawing.Size(456, 20)
        Me.lblProjekt.TabIndex = 161
        Me.lblProjekt.Text = "Projekt"
        Me.lblProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFaktura
        '
        Me.lblFaktura.Location = New System.Drawing.Point(8, 43)
        Me.lblFaktura.Name = "lblFaktura"
        Me.lblFaktura.Size = New System.Drawing.Size(72, 20)
        Me.lblFaktura.TabIndex = 159
        Me.lblFaktura.Text = "Faktura"
        Me.lblFaktura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbProjektNr
        '
        Me.lbProjektNr.Location = New System.Drawing.Point(485, 68)
        Me.lbProjektNr.Name = "lbProjektNr"
        Me.lbProjektNr.Size = New System.Drawing.Size(96, 20)
        Me.lbProjektNr.TabIndex = 158
        Me.lbProjektNr.Text = "Projekt-Nr."
        Me.lbProjektNr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DsProjekte1
        '
        Me.DsProjekte1.DataSetName = "dsProjekte"
        Me.DsProjekte1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsProjekte1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'lbProjekt
        '
        Me.lbProjekt.Location = New System.Drawing.Point(8, 68)
        Me.lbProjekt.Name = "lbProjekt"
        Me.lbProjekt.Size = New System.Drawing.Size(88, 20)
        Me.lbProjekt.TabIndex = 157
        Me.lbProjekt.Text = "Projekt"
        Me.lbProjekt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.SqlConnection1.ConnectionString = "workstation id=ws01.example;packet size=4096;user id=siemi;data source=sqlserver" & _
            ".example;persist security info=False;initial catalog=SIEMI_Mandant"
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
        'lblKommentar
        '
        Me.lblKommentar.Location = New System.Drawing.Point(8, 93)
        Me.lblKommentar.Name = "lblKommentar"
        Me.lblKommentar.Size = New System.Drawing.Size(72, 20)
        Me.lblKommentar.TabIndex = 166
        Me.lblKommentar.Text = "Kommentar"
        Me.lblKommentar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUeFak
        '
        Me.btnUeFak.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnUeFak.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUeFak.ForeColor = System.Drawing.SystemColors.Control
        Me.btnUeFak.Image = CType(resources.GetObject("btnUeFak.Image"), System.Drawing.Image)
        Me.btnUeFak.Location = New System.Drawing.Point(433, 11)
        Me.btnUeFak.Name = "btnUeFak"
        Me.btnUeFak.Size = New System.Drawing.Size(25, 25)
        Me.btnUeFak.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.btnUeFak, "Fakturen-Übersicht Fakturen")
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.DataMember = "mProjekte"
        Me.cmbProjekteNummer.DataSource = Me.DsProjekte1
        Me.cmbProjekteNummer.DisplayMember = "ProjekteNummer"
        Me.cmbProjekteNummer.HasMRUList = True
        Me.cmbProjekteNummer.Location = New System.Drawing.Point(592, 69)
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
        Me.cmbProjekteCode.Location = New System.Drawing.Point(109, 69)
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.Size = New System.Drawing.Size(370, 19)
        Me.cmbProjekteCode.SortStyle = Infragistics.Win.ValueListSortStyle.Ascending
        Me.cmbProjekteCode.TabIndex = 1
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteCode.ValueMember = "ProjekteId"
        '
        'cmbFakNr
        '
        Me.cmbFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbFakNr.HasMRUList = True
        Me.cmbFakNr.LimitToList = True
        Me.cmbFakNr.Location = New System.Drawing.Point(109, 44)
        Me.cmbFakNr.MaxLength = 8
        Me.cmbFakNr.Name = "cmbFakNr"
        Me.cmbFakNr.Nullable = False
        Me.cmbFakNr.Size = New System.Drawing.Size(100, 19)
        Me.cmbFakNr.TabIndex = 0
        Me.cmbFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(352, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnNeu
        '
        Me.btnNeu.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnNeu.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnNeu.Location = New System.Drawing.Point(109, 12)
        Me.btnNeu.Name = "btnNeu"
        Me.btnNeu.Size = New System.Drawing.Size(75, 23)
        Me.btnNeu.TabIndex = 4
        Me.btnNeu.Text = "&Neu"
        Me.btnNeu.UseAppStyling = False
        Me.btnNeu.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnChange
        '
        Me.btnChange.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnChange.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnChange.Location = New System.Drawing.Point(190, 12)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(75, 23)
        Me.btnChange.TabIndex = 5
        Me.btnChange.Text = "&Ändern"
        Me.btnChange.UseAppStyling = False
        Me.btnChange.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnDel
        '
        Me.btnDel.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnDel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDel.Location = New System.Drawing.Point(271, 12)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 6
        Me.btnDel.Text = "&Löschen"
        Me.btnDel.UseAppStyling = False
        Me.btnDel.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 442)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(984, 22)
        Me.StatusStrip1.TabIndex = 282
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.AutoSize = False
        Me.ToolStripStatusLabel2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(125, 21)
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(125, 21)
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 119)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(961, 320)
        Me.Panel1.TabIndex = 100
        '
        'txtKommRech
        '
        Me.txtKommRech.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.txtKommRech.Enabled = False
        Me.txtKommRech.Location = New System.Drawing.Point(109, 94)
        Me.txtKommRech.MaxLength = 200
        Me.txtKommRech.Name = "txtKommRech"
        Me.txtKommRech.Size = New System.Drawing.Size(603, 19)
        Me.txtKommRech.TabIndex = 283
        '
        'btnChangeKom
        '
        Me.btnChangeKom.ButtonStyle = Infragistics.Win.UIElementButtonStyle.WindowsVistaButton
        Me.btnChangeKom.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnChangeKom.Location = New System.Drawing.Point(718, 92)
        Me.btnChangeKom.Name = "btnChangeKom"
        Me.btnChangeKom.Size = New System.Drawing.Size(75, 23)
        Me.btnChangeKom.TabIndex = 284
        Me.btnChangeKom.Text = "Änd&ern"
        Me.btnChangeKom.UseAppStyling = False
        Me.btnChangeKom.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'frmFakturenZahlungenUe
        '
        Me.AcceptButton = Me.btnNeu
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(984, 464)
        Me.Controls.Add(Me.btnChangeKom)
        Me.Controls.Add(Me.txtKommRech)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnChange)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnNeu)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.cmbFakNr)
        Me.Controls.Add(Me.btnUeFak)
        Me.Controls.Add(Me.lblKommentar)
        Me.Controls.Add(Me.lblProjekt)
        Me.Controls.Add(Me.lblFaktura)
        Me.Controls.Add(Me.lbProjektNr)
        Me.Controls.Add(Me.lbProjekt)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1000, 500)
        Me.Name = "frmFakturenZahlungenUe"
        Me.Text = "Fakturen - Zahlungen Übersicht"
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.txtKommRech, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtKommRech As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnChangeKom As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblProjekt As System.Windows.Forms.Label
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsProjekte1 As IXRERA.dsProjekte
    Friend WithEvents lblFaktura As System.Windows.Forms.Label
    Friend WithEvents lblKommentar As System.Windows.Forms.Label
    Friend WithEvents lbProjektNr As System.Windows.Forms.Label
    Friend WithEvents lbProjekt As System.Windows.Forms.Label
    Friend WithEvents btnUeFak As System.Windows.Forms.Button
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNeu As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnChange As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnDel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
End Class
