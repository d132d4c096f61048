Imports System.Data.SqlClient
''' <summary>
''' Stammdaten - Leistungen: overview of the company's services (mLeistungen) and their detail
''' page for new entries, changes and deletion, with the ways into the editors of service
''' groups, VAT rates, currencies and text templates.
''' </summary>
Partial Public Class frmLeistungen
    Inherits System.Windows.Forms.Form

    ''' <summary>Widths of the grid columns 1 to 5 (0 is the hidden id).</summary>
    Dim intSpalten(5) As Integer
    ''' <summary>0 means a new service, otherwise the loaded one.</summary>
    Dim intLeistungenId As Integer
    ''' <summary>Keeps the field handlers from marking a change while the form fills fields.</summary>
    Dim bolChange As Boolean

    Private Sub frmLeistungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Default bounds are 780 by 620 at the screen origin. The column widths below apply when
        ' no saved values exist.
        Dim lLeft As Integer = 0, lTop As Integer = 0, lWidth As Integer = 780, lHeight As Integer = 620

        ' Index 0 stays unused because grid column 0 is the hidden LeistungenId.
        intSpalten(1) = 80 : intSpalten(2) = 300 : intSpalten(3) = 60 : intSpalten(4) = 70 : intSpalten(5) = 70
        ' Saved values override the defaults only when funcRegistry returns True. If a read
        ' throws, the values not yet read keep their defaults. GetValue with a default returns the
        ' preset width when a Spalte entry is missing.
        If funcRegistry("CurrentUser", "Leistungen", "Left", "IXRERA") Then
            Dim rkLeistungen As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Leistungen", True)
            Try
                lLeft = rkLeistungen.GetValue("Left")
                lTop = rkLeistungen.GetValue("Top")
                lWidth = rkLeistungen.GetValue("Width")
                lHeight = rkLeistungen.GetValue("Height")
                For i As Integer = 1 To 5
                    intSpalten(i) = rkLeistungen.GetValue("Spalte" & i & "w", intSpalten(i))
                Next
            Catch ex As Exception
            End Try
        End If
        Me.Left = lLeft
        Me.Top = lTop
        Me.Width = lWidth
        Me.Height = lHeight
        Me.WindowState = FormWindowState.Normal

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' bolChange stays False while the combos, grid and empty detail page are filled, so
        ' on_change does not treat these values as user edits. MWSTFuellen runs before FelderNeu
        ' so that FelderNeu can preselect the first VAT rate.
        bolChange = False
        DataGridFormatieren(DataGridLeistungen)
        MWSTFuellen()
        LstGruppenFuellen()
        PopulateDataGridLeistungen()
        FelderNeu()
        bolChange = True
        txtSuche.Focus()
    End Sub

    Private Sub frmLeistungen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' FunkStop returns True when the user cancels or saving fails; the form then stays open.
        If FunkStop() Then
            e.Cancel = True
            Exit Sub
        End If
        Dim rkLeistungen As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Leistungen", True)
        ' Nothing is saved when the key does not exist, because OpenSubKey does not create it.
        If rkLeistungen Is Nothing Then Exit Sub
        ' Maximized or minimized bounds are not stored, so the next start reopens with the last
        ' normal size and position.
        If Me.WindowState = FormWindowState.Normal Then
            rkLeistungen.SetValue("Top", Me.Top)
            rkLeistungen.SetValue("Left", Me.Left)
            rkLeistungen.SetValue("Width", Me.Width)
            rkLeistungen.SetValue("Height", Me.Height)
        End If
        ' Widths are saved only when the grid has its six columns. Load reads them back as
        ' Spalte1w to Spalte5w.
        If DataGridLeistungen.ColumnCount > 5 Then
            For i As Integer = 1 To 5
                rkLeistungen.SetValue("Spalte" & i & "w", DataGridLeistungen.Columns(i).Width)
            Next
        End If
    End Sub

    ''' <summary>Column captions and widths of the overview; called by the main window after Show.</summary>
    Public Sub GitterFormatieren()
        With DataGridLeistungen
            ' Guards against a grid without its columns. PopulateDataGridLeistungen calls this
            ' after every query, so the widths in intSpalten are reapplied on each search.
            If .ColumnCount > 5 Then
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Code"
                .Columns(2).HeaderText = "Bezeichnung"
                .Columns(3).HeaderText = "Einheit"
                .Columns(4).HeaderText = "Faktor"
                .Columns(5).HeaderText = "gesperrt"
                For i As Integer = 1 To 5
                    .Columns(i).Width = intSpalten(i)
                Next
            End If
        End With
    End Sub

    ''' <summary>Lists the services whose code or name starts with the search text.</summary>
    Private Sub PopulateDataGridLeistungen()
        Dim strSQL As String = "SELECT LeistungenId, LeistungenCode, Bezeichnung, Einheit, Faktor, Gesperrt FROM mLeistungen WHERE FirmaId = @FirmaId"
        Dim strSuche As String = txtSuche.Text.Trim
        ' A numeric search lists codes from that number upward, e.g. 400000 shows 400000 and every
        ' higher code. Any other text is a prefix match on Bezeichnung through the trailing %
        ' added below.
        If strSuche.Length > 0 Then
            If IsNumeric(strSuche) Then
                strSQL &= " AND LeistungenCode >= @VonCode"
            Else
                strSQL &= " AND Bezeichnung like @Suche"
            End If
        End If
        strSQL &= " ORDER BY LeistungenCode ASC"
        ' All three parameters are passed on every call, though strSQL names only those its
        ' conditions need. fncInteger turns the search text into the @VonCode value.
        Dim dt As DataTable = frmRapLstAnp.Tabelle(strSQL, "@FirmaId", gFirma, "@VonCode", fncInteger(strSuche), "@Suche", strSuche & "%")
        DataGridLeistungen.DataSource = dt
        ' The status text distinguishes no rows, one row and several rows.
        If dt.Rows.Count = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf dt.Rows.Count > 1 Then
            ToolStripStatusLabel2.Text = dt.Rows.Count & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = dt.Rows.Count & " Eintrag gefunden"
        End If
        GitterFormatieren()
    End Sub

    ''' <summary>VAT rates of the company: data value MWSTId, text "Code - Bezeichnung".</summary>
    Private Sub MWSTFuellen()
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT MWSTId, MWSTCode, Bezeichnung FROM dMWST WHERE FirmaId = @FirmaId ORDER BY MWSTCode", "@FirmaId", gFirma)
        ' The current MWSTId and bolChange are saved and restored, so refilling after the VAT
        ' editor keeps the chosen rate and does not count as an edit.
        Dim objAlt As Object = cmbMWST.Value
        Dim bolChangeAlt As Boolean = bolChange
        bolChange = False
        cmbMWST.Items.Clear()
        For Each dr As DataRow In dt.Rows
            ' Each item has MWSTId as its data value and "Code - Bezeichnung" as its text.
            ' btnMWST_Click reads the code back from the text before the first space.
            cmbMWST.Items.Add(CInt(dr(0)), CStr(dr(1)) & " - " & If(IsDBNull(dr(2)), "", CStr(dr(2))))
        Next
        If objAlt IsNot Nothing Then cmbMWST.Value = objAlt
        bolChange = bolChangeAlt
    End Sub

    Private Sub LstGruppenFuellen()
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT Bezeichnung FROM mLeistungenGruppen ORDER BY Bezeichnung")
        ' Typed or selected group text survives the reload that follows the group editor.
        Dim strAlt As String = cmbLstGruppe.Text
        cmbLstGruppe.Items.Clear()
        For Each dr As DataRow In dt.Rows
            If Not IsDBNull(dr(0)) Then cmbLstGruppe.Items.Add(CStr(dr(0)))
        Next
        cmbLstGruppe.Text = strAlt
    End Sub

    Private Shared Function Wert(ByVal objWert As Object) As Object
        ' Nothing and DBNull become the Integer 0; other values return unchanged, and callers
        ' convert them with CInt or CDbl.
        If objWert Is Nothing OrElse IsDBNull(objWert) Then Return 0
        Return objWert
    End Function

    ''' <summary>Empties the detail page for a new service.</summary>
    Private Sub FelderNeu()
        Dim bolChangeAlt As Boolean = bolChange
        bolChange = False
        ' intLeistungenId 0 makes the next DatenSpeichern run an INSERT.
        intLeistungenId = 0
        txtCode.Value = 0
        txtBezeichnung.Text = ""
        txtEinheit.Text = ""
        txtGruppe.Text = ""
        txtFaktor.Value = 1
        txtIntern.Value = 0
        ' The first VAT rate is preselected so a new service passes the VAT check. With an empty
        ' list SelectedIndex stays -1 and DatenUeberpruefung refuses to save.
        If cmbMWST.Items.Count > 0 Then cmbMWST.SelectedIndex = 0
        txtFibuKonto.Value = 0
        txtKostenart.Value = 0
        txtKostenstelle.Value = 0
        cmbLstGruppe.Text = ""
        cbGesperrt.Checked = False
        cbSpesenpauschale.Checked = False
        ' Rate number 1 matches DatenLesen, which raises stored values below 1 to 1.
        txtAnsatzNr.Value = 1
        For i As Integer = 1 To 8
            Ansatz(i).Value = 0
        Next
        txtDeutsch.Text = ""
        txtFranzoesisch.Text = ""
        txtItalienisch.Text = ""
        txtEnglisch.Text = ""
        ' &Neu marks the page as having no pending changes; on_change switches the text to
        ' &Speichern.
        btnNeu1.Text = "&Neu"
        ToolStripStatusLabel1.Text = "Neu"
        ' bolChange is restored rather than set to True, so a call during Load keeps change
        ' tracking off.
        bolChange = bolChangeAlt
    End Sub

    Private Function Ansatz(ByVal i As Integer) As Infragistics.Win.UltraWinEditors.UltraNumericEditor
        ' The eight rate editors are looked up by name among the direct controls of TabPage2. If
        ' txtAnsatz1 to txtAnsatz8 is not there the result is Nothing, and the caller's .Value
        ' access fails.
        Return CType(TabPage2.Controls("txtAnsatz" & i), Infragistics.Win.UltraWinEditors.UltraNumericEditor)
    End Function

    ''' <summary>Loads one service into the detail page.</summary>
    Public Sub DatenLesen(ByVal intId As Integer)
        ' The extra FirmaId filter means an id belonging to another company loads nothing.
        Dim dt As DataTable = frmRapLstAnp.Tabelle("SELECT LeistungenCode, Bezeichnung, Einheit, Gruppe, Faktor, Intern, MWSTId, FibuKonto, Kostenart, Kostenstelle, " &
            "Gesperrt, FuerSpesenpauschale, StundenAnsatzNr, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, " &
            "StundenAnsatz7, StundenAnsatz8, Deutsch, Franzoesisch, Italienisch, Englisch FROM mLeistungen WHERE LeistungenId = @LeistungenId AND FirmaId = @FirmaId",
            "@LeistungenId", intId, "@FirmaId", gFirma)
        ' With no row the fields keep their previous content and intLeistungenId is unchanged.
        If dt.Rows.Count = 0 Then Exit Sub
        Dim dr As DataRow = dt.Rows(0)
        Dim bolChangeAlt As Boolean = bolChange
        bolChange = False
        intLeistungenId = intId
        txtCode.Value = CInt(Wert(dr("LeistungenCode")))
        txtBezeichnung.Text = CStr(If(IsDBNull(dr("Bezeichnung")), "", dr("Bezeichnung")))
        txtEinheit.Text = CStr(If(IsDBNull(dr("Einheit")), "", dr("Einheit")))
        txtGruppe.Text = CStr(If(IsDBNull(dr("Gruppe")), "", dr("Gruppe")))
        txtFaktor.Value = CDbl(Wert(dr("Faktor")))
        txtIntern.Value = CDbl(Wert(dr("Intern")))
        cmbMWST.Value = CInt(Wert(dr("MWSTId")))
        txtFibuKonto.Value = CInt(Wert(dr("FibuKonto")))
        txtKostenart.Value = CInt(Wert(dr("Kostenart")))
        txtKostenstelle.Value = CInt(Wert(dr("Kostenstelle")))
        ' Gesperrt is stored as the text "1" or "0"; NULL reads as not locked.
        cbGesperrt.Checked = (CStr(If(IsDBNull(dr("Gesperrt")), "0", dr("Gesperrt"))) = "1")
        cbSpesenpauschale.Checked = Not IsDBNull(dr("FuerSpesenpauschale")) AndAlso CBool(dr("FuerSpesenpauschale"))
        ' A stored rate number of 0 or NULL is shown as 1.
        txtAnsatzNr.Value = Math.Max(1, CInt(Wert(dr("StundenAnsatzNr"))))
        For i As Integer = 1 To 8
            Ansatz(i).Value = CDbl(Wert(dr("StundenAnsatz" & i)))
        Next
        txtDeutsch.Text = CStr(If(IsDBNull(dr("Deutsch")), "", dr("Deutsch")))
        txtFranzoesisch.Text = CStr(If(IsDBNull(dr("Franzoesisch")), "", dr("Franzoesisch")))
        txtItalienisch.Text = CStr(If(IsDBNull(dr("Italienisch")), "", dr("Italienisch")))
        txtEnglisch.Text = CStr(If(IsDBNull(dr("Englisch")), "", dr("Englisch")))
        ' The group name comes from the link table, and the value ErsterWert returns is shown;
        ' Nothing becomes empty text.
        Dim objGruppe As Object = frmRapLstAnp.ErsterWert("SELECT mLeistungenGruppen.Bezeichnung FROM mLeistungenGruppen INNER JOIN mLeistungenGruppenLeistungen ON mLeistungenGruppen.LeistungenGruppenId = mLeistungenGruppenLeistungen.LeistungenGruppenId WHERE mLeistungenGruppenLeistungen.LeistungenId = @LeistungenId", "@LeistungenId", intId)
        cmbLstGruppe.Text = If(objGruppe Is Nothing, "", CStr(objGruppe))
        btnNeu1.Text = "&Neu"
        ToolStripStatusLabel1.Text = "Ändern"
        bolChange = bolChangeAlt
    End Sub

    Private Function DatenUeberpruefung() As Boolean
        Dim intCode As Integer = CInt(Wert(txtCode.Value))
        ' Codes must have six digits; an empty editor gives 0 and fails here.
        ' frmFakturenFakturierenUeLst computes amounts by code range (below 400000, 400000-699999,
        ' 700000-700400, 800000-899999).
        If intCode < 100000 Or intCode > 999999 Then
            MsgBox("Bitte einen Leistungscode (100000-999999) erfassen!", MsgBoxStyle.Critical, "SIEMI")
            txtCode.Focus()
            Return False
        End If
        If txtBezeichnung.Text.Trim.Length = 0 Then
            MsgBox("Bitte Bezeichnung erfassen!", MsgBoxStyle.Critical, "SIEMI")
            txtBezeichnung.Focus()
            Return False
        End If
        ' A VAT rate must be chosen because DatenSpeichern converts cmbMWST.Value with CInt.
        If cmbMWST.SelectedIndex < 0 Then
            MsgBox("Bitte MWST wählen!", MsgBoxStyle.Critical, "SIEMI")
            cmbMWST.Focus()
            Return False
        End If
        ' The duplicate check excludes the service itself, so resaving an unchanged code passes.
        ' For a new service (id 0) any row of the company with that code is a conflict.
        If frmRapLstAnp.ErsterWert("SELECT LeistungenId FROM mLeistungen WHERE FirmaId = @FirmaId AND LeistungenCode = @LeistungenCode AND LeistungenId <> @LeistungenId",
                     "@FirmaId", gFirma, "@LeistungenCode", intCode, "@LeistungenId", intLeistungenId) IsNot Nothing Then
            MsgBox("Leistungscode bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            txtCode.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>Inserts a new service (intLeistungenId 0) or updates the loaded one.</summary>
    Function DatenSpeichern() As Boolean
        If Not DatenUeberpruefung() Then Return False
        Dim strSQL As String
        If intLeistungenId = 0 Then
            ' A new row gets Status '0' and the company from gFirma. The UPDATE below changes
            ' neither Status nor FirmaId and only touches rows of gFirma.
            strSQL = "INSERT INTO mLeistungen (LeistungenCode, FirmaId, MWSTId, Bezeichnung, Gruppe, Einheit, FibuKonto, Kostenstelle, Kostenart, Faktor, Intern, " &
                     "Deutsch, Franzoesisch, Italienisch, Englisch, Gesperrt, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, " &
                     "StundenAnsatz6, StundenAnsatz7, StundenAnsatz8, StundenAnsatzNr, FuerSpesenpauschale, UpdatedBy, UpdatedDate, Status) VALUES (" &
                     "@LeistungenCode, @FirmaId, @MWSTId, @Bezeichnung, @Gruppe, @Einheit, @FibuKonto, @Kostenstelle, @Kostenart, @Faktor, @Intern, " &
                     "@Deutsch, @Franzoesisch, @Italienisch, @Englisch, @Gesperrt, @StundenAnsatz1, @StundenAnsatz2, @StundenAnsatz3, @StundenAnsatz4, @StundenAnsatz5, " &
                     "@StundenAnsatz6, @StundenAnsatz7, @StundenAnsatz8, @StundenAnsatzNr, @FuerSpesenpauschale, @UpdatedBy, @UpdatedDate, '0')"
        Else
            strSQL = "UPDATE mLeistungen Set LeistungenCode = @LeistungenCode, MWSTId = @MWSTId, Bezeichnung = @Bezeichnung, Gruppe = @Gruppe, Einheit = @Einheit, " &
                     "FibuKonto = @FibuKonto, Kostenstelle = @Kostenstelle, Kostenart = @Kostenart, Faktor = @Faktor, Intern = @Intern, Deutsch = @Deutsch, " &
                     "Franzoesisch = @Franzoesisch, Italienisch = @Italienisch, Englisch = @Englisch, Gesperrt = @Gesperrt, StundenAnsatz1 = @StundenAnsatz1, " &
                     "StundenAnsatz2 = @StundenAnsatz2, StundenAnsatz3 = @StundenAnsatz3, StundenAnsatz4 = @StundenAnsatz4, StundenAnsatz5 = @StundenAnsatz5, " &
                     "StundenAnsatz6 = @StundenAnsatz6, StundenAnsatz7 = @StundenAnsatz7, StundenAnsatz8 = @StundenAnsatz8, StundenAnsatzNr = @StundenAnsatzNr, " &
                     "FuerSpesenpauschale = @FuerSpesenpauschale, UpdatedBy = @UpdatedBy, UpdatedDate = @UpdatedDate WHERE LeistungenId = @LeistungenId AND FirmaId = @FirmaId"
        End If
        ' One parameter set serves both statements; only the UPDATE uses @LeistungenId.
        Dim cn As New SqlConnection(myConnectionString)
        Dim cmd As New SqlCommand(strSQL, cn)
        With cmd.Parameters
            .Add("@LeistungenCode", SqlDbType.Int).Value = CInt(Wert(txtCode.Value))
            .Add("@FirmaId", SqlDbType.Int).Value = gFirma
            .Add("@MWSTId", SqlDbType.Int).Value = CInt(cmbMWST.Value)
            ' Text parameters have fixed sizes (Bezeichnung 50, Gruppe 1, Einheit 4, language
            ' texts 100). SqlParameter cuts longer values to that size.
            .Add("@Bezeichnung", SqlDbType.VarChar, 50).Value = txtBezeichnung.Text.Trim
            .Add("@Gruppe", SqlDbType.VarChar, 1).Value = txtGruppe.Text.Trim
            .Add("@Einheit", SqlDbType.VarChar, 4).Value = txtEinheit.Text.Trim
            .Add("@FibuKonto", SqlDbType.Int).Value = CInt(Wert(txtFibuKonto.Value))
            .Add("@Kostenstelle", SqlDbType.Int).Value = CInt(Wert(txtKostenstelle.Value))
            .Add("@Kostenart", SqlDbType.Int).Value = CInt(Wert(txtKostenart.Value))
            .Add("@Faktor", SqlDbType.Float).Value = CDbl(Wert(txtFaktor.Value))
            .Add("@Intern", SqlDbType.Float).Value = CDbl(Wert(txtIntern.Value))
            .Add("@Deutsch", SqlDbType.VarChar, 100).Value = txtDeutsch.Text.Trim
            .Add("@Franzoesisch", SqlDbType.VarChar, 100).Value = txtFranzoesisch.Text.Trim
            .Add("@Italienisch", SqlDbType.VarChar, 100).Value = txtItalienisch.Text.Trim
            .Add("@Englisch", SqlDbType.VarChar, 100).Value = txtEnglisch.Text.Trim
            .Add("@Gesperrt", SqlDbType.VarChar, 1).Value = If(cbGesperrt.Checked, "1", "0")
            For i As Integer = 1 To 8
                .Add("@StundenAnsatz" & i, SqlDbType.Float).Value = CDbl(Wert(Ansatz(i).Value))
            Next
            .Add("@StundenAnsatzNr", SqlDbType.Int).Value = CInt(Wert(txtAnsatzNr.Value))
            ' FuerSpesenpauschale is a bit column fed from the checkbox, whereas Gesperrt above is
            ' stored as the text "1" or "0".
            .Add("@FuerSpesenpauschale", SqlDbType.Bit).Value = cbSpesenpauschale.Checked
            .Add("@UpdatedBy", SqlDbType.Int).Value = gUserId
            .Add("@UpdatedDate", SqlDbType.DateTime).Value = Date.Now
            .Add("@LeistungenId", SqlDbType.Int).Value = intLeistungenId
        End With
        ' On failure btnNeu1 keeps &Speichern, so the edits stay pending and FunkStop asks again.
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Speichern der Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            cn.Close()
            Return False
        End Try
        cn.Close()
        ' After an insert the new id is read back by code, which DatenUeberpruefung keeps unique
        ' per company. Later saves then update this row instead of inserting it again.
        If intLeistungenId = 0 Then intLeistungenId = LeistungenIdLesen(CInt(Wert(txtCode.Value)))
        btnNeu1.Text = "&Neu"
        ToolStripStatusLabel1.Text = "Ändern"
        ' The overview is requeried so a new or changed code and name appear.
        PopulateDataGridLeistungen()
        Return True
    End Function

    ''' <summary>
    ''' Asks about unsaved changes; True only on Cancel (then the detail page stays open).
    ''' </summary>
    Private Function FunkStop() As Boolean
        ' Changes are pending only while btnNeu1 shows &Speichern.
        If btnNeu1.Text <> "&Speichern" Then Return False
        Select Case MsgBox("Änderungen der Leistung speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
            Case MsgBoxResult.Yes
                ' A failed save returns to the detail page and blocks the caller, just like
                ' Cancel.
                If Not DatenSpeichern() Then
                    TabControl1.SelectedTab = TabPage2
                    Return True
                End If
            Case MsgBoxResult.No
                ' No drops the pending flag; the fields keep their text until the caller loads or
                ' clears them.
                btnNeu1.Text = "&Neu"
            Case Else
                TabControl1.SelectedTab = TabPage2
                Return True
        End Select
        ' False lets the caller go on: close the form, load another service or start a new one.
        Return False
    End Function

    Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.ValueChanged, txtBezeichnung.ValueChanged, txtEinheit.ValueChanged,
            txtGruppe.ValueChanged, txtFaktor.ValueChanged, txtIntern.ValueChanged, cmbMWST.ValueChanged, txtFibuKonto.ValueChanged, txtKostenart.ValueChanged,
            txtKostenstelle.ValueChanged, cbGesperrt.CheckedChanged, cbSpesenpauschale.CheckedChanged, txtAnsatzNr.ValueChanged, txtAnsatz1.ValueChanged,
            txtAnsatz2.ValueChanged, txtAnsatz3.ValueChanged, txtAnsatz4.ValueChanged, txtAnsatz5.ValueChanged, txtAnsatz6.ValueChanged, txtAnsatz7.ValueChanged,
            txtAnsatz8.ValueChanged, txtDeutsch.ValueChanged, txtFranzoesisch.ValueChanged, txtItalienisch.ValueChanged, txtEnglisch.ValueChanged
        ' Every detail editor ends up here. The &Speichern text is the only pending-change flag
        ' and is read by FunkStop and btnNeu1_Click. cmbLstGruppe and txtSuche are not among the
        ' handled events.
        If bolChange Then btnNeu1.Text = "&Speichern"
    End Sub

    Private Sub txtSuche_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSuche.ValueChanged
        ' Every change of the search text requeries the database.
        PopulateDataGridLeistungen()
    End Sub

    ''' <summary>Id of the service in the selected overview row, 0 when none.</summary>
    Private Function GewaehlteLeistung() As Integer
        If DataGridLeistungen.CurrentRow Is Nothing Then Return 0
        ' Cell 0 is the hidden LeistungenId column.
        Return CInt(Wert(DataGridLeistungen.CurrentRow.Cells(0).Value))
    End Function

    ''' <summary>
    ''' A double-click on the overview works like OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click, DataGridLeistungen.DoubleClick
        Dim intId As Integer = GewaehlteLeistung()
        If intId = 0 Then
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' Pending changes of the current service are settled before another one is loaded.
        If FunkStop() Then Exit Sub
        DatenLesen(intId)
        TabControl1.SelectedTab = TabPage2
        txtBezeichnung.Focus()
    End Sub

    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        If FunkStop() Then Exit Sub
        FelderNeu()
        TabControl1.SelectedTab = TabPage2
        txtCode.Focus()
    End Sub

    Private Sub btnNeu1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        ' The same button saves while changes are pending and otherwise starts a new service.
        If btnNeu1.Text = "&Speichern" Then
            DatenSpeichern()
        Else
            FelderNeu()
            txtCode.Focus()
        End If
    End Sub

    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim intId As Integer = GewaehlteLeistung()
        If intId = 0 Then
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        ' After a deletion the detail page is cleared, whatever service it showed.
        If LeistungLoeschen(intId) Then FelderNeu()
    End Sub

    Private Sub btnDelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        ' An unsaved new service has no row, so its fields only need clearing.
        If intLeistungenId = 0 Then
            FelderNeu()
        ElseIf LeistungLoeschen(intLeistungenId) Then
            FelderNeu()
            ' After the deletion the form returns to the overview.
            TabControl1.SelectedTab = TabPage1
        End If
    End Sub

    ''' <summary>Deletes a service that no report entry and no project uses, after asking.</summary>
    Private Function LeistungLoeschen(ByVal intId As Integer) As Boolean
        ' A service still used by report entries or project assignments is kept. Or runs both
        ' lookups.
        If frmRapLstAnp.ErsterWert("SELECT RapporteId FROM mRapporte WHERE LeistungenId = @LeistungenId", "@LeistungenId", intId) IsNot Nothing Or
           frmRapLstAnp.ErsterWert("SELECT LeistungenId FROM mProjekteLeistungen WHERE LeistungenId = @LeistungenId", "@LeistungenId", intId) IsNot Nothing Then
            MsgBox("Leistung wird noch in Rapporten oder " & gProjektBezeichnungMZ & " verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Critical, "SIEMI")
            Return False
        End If
        If MsgBox("Wollen Sie die Leistung wirklich löschen?", MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then Return False
        Dim cn As New SqlConnection(myConnectionString)
        ' Group links are deleted before the service so no link row is left for a missing service.
        ' Both statements share one command and connection; only the second uses @FirmaId.
        Dim cmd As New SqlCommand("DELETE FROM mLeistungenGruppenLeistungen WHERE LeistungenId = @LeistungenId", cn)
        cmd.Parameters.AddWithValue("@LeistungenId", intId)
        cmd.Parameters.AddWithValue("@FirmaId", gFirma)
        Try
            cn.Open()
            cmd.ExecuteNonQuery()
            cmd.CommandText = "DELETE FROM mLeistungen WHERE LeistungenId = @LeistungenId AND FirmaId = @FirmaId"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Leistung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            cn.Close()
            Return False
        End Try
        cn.Close()
        ' The overview is requeried so the deleted row disappears.
        PopulateDataGridLeistungen()
        Return True
    End Function

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click, btnClose1.Click
        Me.Close()
    End Sub

    Private Sub btnMWST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMWST.Click
        Dim frm As New frmMWST
        ' The combo text starts with the VAT code ("1 - Normalsatz").
        frm.intSuche = fncInteger(Split(cmbMWST.Text & " ", " ")(0))
        frm.DatenLesen()
        frm.ShowDialog(Me)
        frm.Dispose()
        ' Rates may have been added, changed or removed in the editor, so the list is refilled,
        ' keeping the current choice.
        MWSTFuellen()
    End Sub

    Private Sub btnLstGruppen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLstGruppen.Click
        Dim frm As New frmLeistungenGruppen
        ' The group editor opens at the typed group, and the group list is reloaded afterwards.
        frm.strSuche = cmbLstGruppe.Text.Trim
        frm.DatenLesen()
        frm.ShowDialog(Me)
        frm.Dispose()
        LstGruppenFuellen()
    End Sub

    Private Sub btnWaehrung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWaehrung.Click
        Dim frm As New frmWaehrung
        ' The currency editor opens at the lead currency. Nothing on this form depends on
        ' currencies, so no reload follows.
        frm.strSuche = gLeitWaehrung
        frm.DatenLesen()
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub btnTextKons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTextKons.Click
        Dim frm As New frmTextKons
        ' Text templates of a service carry its code.
        frm.strSuche = CStr(CInt(Wert(txtCode.Value)))
        frm.DatenLesen()
        ' When the editor found no template, its code field is preset so a new template starts
        ' with this service's code.
        If frm.txtCode.Text.Trim.Length = 0 Then frm.txtCode.Text = frm.strSuche
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSuche.AfterEnterEditMode, txtCode.AfterEnterEditMode,
            txtBezeichnung.AfterEnterEditMode, txtFaktor.AfterEnterEditMode, txtAnsatz1.AfterEnterEditMode
        ' sender is an Object, so SelectAll is called late bound. Selecting the content lets
        ' typing replace it.
        sender.SelectAll()
    End Sub

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' The help topic is the form name plus .htm inside HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, Me.Name & ".htm")
    End Sub
End Class
