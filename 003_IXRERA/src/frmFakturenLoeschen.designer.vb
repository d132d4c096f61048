<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFakturenLoeschen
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

    Friend WithEvents lblVonProjekt As System.Windows.Forms.Label
    Friend WithEvents cbLeistungen As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblProNummer As System.Windows.Forms.Label
    Friend WithEvents lblProCode As System.Windows.Forms.Label
    Friend WithEvents lblBisProjekt As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Friend WithEvents DsProjekte1 As IXRERA.dsProjekte
    Friend WithEvents cbFakturen As System.Windows.Forms.CheckBox
    Friend WithEvents cbDoku As System.Windows.Forms.CheckBox
    Friend WithEvents lblvonDatum As System.Windows.Forms.Label
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmbProjekteNummer As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbProjekteCode As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbVonFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmbBisFakNr As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblbisDatum As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFakturenLoeschen))
        Me.lblVonProjekt = New System.Windows.Forms.Label()
        Me.cbFakturen = New System.Windows.Forms.CheckBox()
        Me.cbLeistungen = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblProNummer = New System.Windows.Forms.Label()
        Me.lblProCode = New System.Windows.Forms.Label()
        Me.lblBisProjekt = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.DsProjekte1 = New IXRERA.dsProjekte()
        Me.cbDoku = New System.Windows.Forms.CheckBox()
        Me.lblvonDatum = New System.Windows.Forms.Label()
        Me.lblbisDatum = New System.Windows.Forms.Label()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cmbProjekteNummer = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbProjekteCode = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbVonFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        Me.cmbBisFakNr = New Infragistics.Win.UltraWinEditors.UltraComboEditor()
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblVonProjekt
        '
        resources.ApplyResources(Me.lblVonProjekt, "lblVonProjekt")
        Me.lblVonProjekt.Name = "lblVonProjekt"
        '
        'cbFakturen
        '
        resources.ApplyResources(Me.cbFakturen, "cbFakturen")
        Me.cbFakturen.Name = "cbFakturen"
        '
        'cbLeistungen
        '
        resources.ApplyResources(Me.cbLeistungen, "cbLeistungen")
        Me.cbLeistungen.Checked = True
        Me.cbLeistungen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLeistungen.Name = "cbLeistungen"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'lblProNummer
        '
        resources.ApplyResources(Me.lblProNummer, "lblProNummer")
        Me.lblProNummer.Name = "lblProNummer"
        '
        'lblProCode
        '
        resources.ApplyResources(Me.lblProCode, "lblProCode")
        Me.lblProCode.Name = "lblProCode"
        '
        'lblBisProjekt
        '
        resources.ApplyResources(Me.lblBisProjekt, "lblBisProjekt")
        Me.lblBisProjekt.Name = "lblBisProjekt"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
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
        Me.SqlConnection1.ConnectionString = "workstation id=WORKSTATION01;packet size=4096;user id=siemi;data source=DBSERVER01;" &
    "persist security info=False;initial catalog=SIEMI_Mandant"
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
        'DsProjekte1
        '
        Me.DsProjekte1.DataSetName = "dsProjekte"
        Me.DsProjekte1.Locale = New System.Globalization.CultureInfo("de-CH")
        Me.DsProjekte1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'cbDoku
        '
        resources.ApplyResources(Me.cbDoku, "cbDoku")
        Me.cbDoku.Name = "cbDoku"
        '
        'lblvonDatum
        '
        resources.ApplyResources(Me.lblvonDatum, "lblvonDatum")
        Me.lblvonDatum.Name = "lblvonDatum"
        '
        'lblbisDatum
        '
        resources.ApplyResources(Me.lblbisDatum, "lblbisDatum")
        Me.lblbisDatum.Name = "lblbisDatum"
        '
        'btnClose
        '
        Me.btnClose.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseAppStyling = False
        Me.btnClose.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'btnOK
        '
        Me.btnOK.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2013Button
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseAppStyling = False
        Me.btnOK.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'cmbProjekteNummer
        '
        Me.cmbProjekteNummer.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbProjekteNummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.cmbProjekteNummer.DataMember = "mProjekte"
        Me.cmbProjekteNummer.DataSource = Me.DsProjekte1
        Me.cmbProjekteNummer.DisplayMember = "ProjekteNummer"
        Me.cmbProjekteNummer.HasMRUList = True
        resources.ApplyResources(Me.cmbProjekteNummer, "cmbProjekteNummer")
        Me.cmbProjekteNummer.MaxLength = 50
        Me.cmbProjekteNummer.Name = "cmbProjekteNummer"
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
        resources.ApplyResources(Me.cmbProjekteCode, "cmbProjekteCode")
        Me.cmbProjekteCode.MaxLength = 50
        Me.cmbProjekteCode.Name = "cmbProjekteCode"
        Me.cmbProjekteCode.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        Me.cmbProjekteCode.ValueMember = "ProjekteId"
        '
        'cmbVonFakNr
        '
        Me.cmbVonFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbVonFakNr.HasMRUList = True
        Me.cmbVonFakNr.LimitToList = True
        resources.ApplyResources(Me.cmbVonFakNr, "cmbVonFakNr")
        Me.cmbVonFakNr.MaxLength = 8
        Me.cmbVonFakNr.Name = "cmbVonFakNr"
        Me.cmbVonFakNr.Nullable = False
        Me.cmbVonFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'cmbBisFakNr
        '
        Me.cmbBisFakNr.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.SuggestAppend
        Me.cmbBisFakNr.HasMRUList = True
        Me.cmbBisFakNr.LimitToList = True
        resources.ApplyResources(Me.cmbBisFakNr, "cmbBisFakNr")
        Me.cmbBisFakNr.MaxLength = 8
        Me.cmbBisFakNr.Name = "cmbBisFakNr"
        Me.cmbBisFakNr.Nullable = False
        Me.cmbBisFakNr.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'frmFakturenLoeschen
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.cmbBisFakNr)
        Me.Controls.Add(Me.cmbVonFakNr)
        Me.Controls.Add(Me.cmbProjekteNummer)
        Me.Controls.Add(Me.cmbProjekteCode)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblbisDatum)
        Me.Controls.Add(Me.lblvonDatum)
        Me.Controls.Add(Me.cbDoku)
        Me.Controls.Add(Me.lblBisProjekt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblVonProjekt)
        Me.Controls.Add(Me.cbFakturen)
        Me.Controls.Add(Me.cbLeistungen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblProNummer)
        Me.Controls.Add(Me.lblProCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFakturenLoeschen"
        CType(Me.DsProjekte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjekteCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVonFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBisFakNr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
