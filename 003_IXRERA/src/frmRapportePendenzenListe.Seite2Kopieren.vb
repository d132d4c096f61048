Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True while the two project search combos are being synchronised, so their SelectionChanged
    ''' handlers do not call each other again.
    ''' </summary>
    Private bolProjektSucheSync As Boolean = False

#Region "Seite 2: Projekt"

    ''' <summary>
    ''' Page 2's quit button runs the page 1 handler, so both pages quit the same way.
    ''' </summary>
    Private Sub btnQuit2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit2.Click
        btnQuit1_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Runs only while bolChange is set and no sync is in progress. The guard is raised before the
    ''' number combo is aligned, which keeps that combo's SelectionChanged from re-entering and
    ''' reloading a second time. The grid reloads once, after the guard is cleared. Alignment is
    ''' skipped when nothing is selected, but the reload still happens.
    ''' </summary>
    Private Sub cmbProjektCodeSuche_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjektCodeSuche.SelectionChanged
        If bolChange = True And bolProjektSucheSync = False Then
            bolProjektSucheSync = True
            If Not IsNothing(cmbProjektCodeSuche.SelectedItem) Then setProjekteNummerSucheItem()
            bolProjektSucheSync = False
            ProjektSucheAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the code combo handler. Here the code combo is aligned without first checking for
    ''' a selected item, and the grid is then reloaded once.
    ''' </summary>
    Private Sub cmbProjektNummerSuche_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjektNummerSuche.SelectionChanged
        If bolChange = True And bolProjektSucheSync = False Then
            bolProjektSucheSync = True
            setProjekteCodeSucheItem()
            bolProjektSucheSync = False
            ProjektSucheAnzeigen()
        End If
    End Sub

    ''' <summary>
    ''' Runs only when the combo has entries. An empty list leaves the typed text as it is. Both
    ''' combos are set under the guard so their SelectionChanged handlers do not reload, and the
    ''' grid is reloaded once at the end.
    ''' </summary>
    Private Sub cmbProjektCodeSuche_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjektCodeSuche.Leave
        If bolChange = True Then
            ' Ein Text ohne passenden Eintrag wird auf "ALLE" zurückgesetzt
            If cmbProjektCodeSuche.SelectedIndex < 0 And cmbProjektCodeSuche.Items.Count > 0 Then
                bolProjektSucheSync = True
                cmbProjektCodeSuche.Text = "ALLE"
                cmbProjektNummerSuche.Text = "ALLE"
                bolProjektSucheSync = False
                ProjektSucheAnzeigen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same reset as the code combo's Leave handler, starting from the number combo.
    ''' </summary>
    Private Sub cmbProjektNummerSuche_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjektNummerSuche.Leave
        If bolChange = True Then
            If cmbProjektNummerSuche.SelectedIndex < 0 And cmbProjektNummerSuche.Items.Count > 0 Then
                bolProjektSucheSync = True
                cmbProjektNummerSuche.Text = "ALLE"
                cmbProjektCodeSuche.Text = "ALLE"
                bolProjektSucheSync = False
                ProjektSucheAnzeigen()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The detail fields are cleared before the project grid is refilled, so they never show a
    ''' Pendenz from the previous filter.
    ''' </summary>
    Private Sub ProjektSucheAnzeigen()
        DatenAnzeigeLoeschen()
        PopulateDataGridPendenzenPro()
    End Sub

    ''' <summary>
    ''' A plain copy is made because Date.MinValue, 0 months and an empty Art leave the repetition
    ''' flag off in DatenKopieren. The new id is reset to 0 first, so a failed copy selects id 0
    ''' rather than an earlier copy's id. The grid is refilled before ZeileMarkierenPro so the new
    ''' row exists when it is marked.
    ''' </summary>
    Private Sub btnCopy2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy2.Click
        Dim strIds As String = GewaehlteIds(DataGridPendenzenPro)

        If strIds.Length = 0 Then
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        intPendenzenListeIdNeu = 0
        DatenKopieren(strIds, Date.MinValue, 0, "")
        PopulateDataGridPendenzenPro()
        DatenAnzeigeLoeschen()
        intPendenzenListeId = intPendenzenListeIdNeu
        ZeileMarkierenPro(intPendenzenListeId)
        Seite2Frei()
    End Sub

    ''' <summary>
    ''' Wie die Löschen-Knöpfe der Seiten 1 und 3: die gewählten Pendenzen erhalten Status '1'.
    ''' </summary>
    Private Sub btnDelete2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete2.Click
        ' i holds the row count before the deletion, and intRow holds the active row or 0. Both
        ' are used afterwards to choose the row that gets focus.
        Dim strIds As String = GewaehlteIds(DataGridPendenzenPro)
        Dim strMeldung As String
        Dim intRow As Integer = 0
        Dim i As Integer

        If strIds.Length = 0 Then
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        i = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
        If Not IsNothing(DataGridPendenzenPro.ActiveRow) Then intRow = DataGridPendenzenPro.ActiveRow.Index

        ' A comma means GewaehlteIds returned several selected rows. A single id also shows cell 3
        ' of the row at intRow, which is the same row GewaehlteIds fell back to.
        If strIds.Contains(",") Then
            strMeldung = "Wollen Sie die Pendenzen mit den IDs ' " & strIds & " ' löschen?"
        Else
            strMeldung = "Wollen Sie die Pendenz mit der ID/PendenzArt ' " & strIds & " / " & CStr(DataGridPendenzenPro.DisplayLayout.Rows(intRow).Cells(3).Value) & " ' löschen?"
        End If
        If MsgBox(strMeldung, MsgBoxStyle.YesNo, "SIEMI") <> MsgBoxResult.Yes Then Exit Sub
        ' Only MSSQL is handled. For any other database the handler returns after the confirmation
        ' without changing anything.
        If myDatabase <> "MSSQL" Then Exit Sub

        DatenAnzeigeLoeschen()
        Dim cn As New SqlConnection
        Dim cmd As New SqlCommand
        cn.ConnectionString = myConnectionString
        cn.Open()
        Try
            cmd.Connection = cn
            ' This is a soft delete: the rows stay in mPendenzenListe with Status '1'. The ids are
            ' bound as @Id parameters by IdParameter on this same command.
            cmd.CommandText = "Update mPendenzenListe Set Status='1' Where PendenzenListeId in (" & IdParameter(cmd, strIds) & ")"
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der Pendenzen: " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
        End Try
        ' The connection is closed after the Try block, whether the update succeeded or failed.
        cn.Close()
        cn.Dispose()

        PopulateDataGridPendenzenPro()
        ' Danach die Zeile über der gelöschten wählen
        intRow -= 1
        If intRow < 0 And i > 1 Then intRow = 0
        ' The count is read again after the refill. Example: five rows with row 4 active, three of
        ' them deleted: intRow becomes 3, which is not below the new count of 2, so the else
        ' branch clears the page.
        i = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
        If intRow >= 0 And intRow < i Then
            DataGridPendenzenPro.Rows(intRow).Selected = True
            DataGridPendenzenPro.Rows(intRow).Activate()
            ' The id comes from cell 0 of the chosen row. It is loaded into the detail fields
            ' before the page is enabled.
            intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows(intRow).Cells(0).Value
            DatenLesen(intPendenzenListeId)
            Seite2Frei()
        Else
            ' With no row left, the id, mode and save button are reset and the detail fields are
            ' emptied.
            intPendenzenListeId = 0
            Seite2Frei()
            strMode = ""
            btnNeuSave.Enabled = False
            DatenAnzeigeLoeschen()
        End If
    End Sub

#End Region

#Region "Heute-Knöpfe"

    ''' <summary>
    ''' Dispatches on the tab index: 0 goes to page 1, 1 goes to page 2, and any other index goes to
    ''' page 3.
    ''' </summary>
    Private Sub SeiteGeaendert()
        If TabControl1.SelectedIndex = 0 Then
            Seite1Geaendert()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Seite2Geaendert()
        Else
            Seite3Geaendert()
        End If
    End Sub

    ''' <summary>
    ''' The page's change handler runs before the date is set to today.
    ''' </summary>
    Private Sub btnEingang_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEingang.Click
        SeiteGeaendert()
        dtpDatEingang.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Same order as the Eingang button, for the Erfassung date.
    ''' </summary>
    Private Sub btnErfassung_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErfassung.Click
        SeiteGeaendert()
        dtpDatErfasst.Value = Date.Today
    End Sub

    ''' <summary>
    ''' Gegenstück zu btnErledigtNein_Click: setzt Erledigt auf heute und speichert. Hat die Pendenz
    ''' eine Wiederholung (Monate, oder Jahre gemäss Pendenzart), wird sie als neue offene Pendenz
    ''' mit verschobener Frist kopiert.
    ''' </summary>
    Private Sub btnErledigt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnErledigt.Click
        ' The id, the Art and the repetition values are read before saving, because DatenSpeichern
        ' and the grid refill come later.
        Dim intId As Integer = intPendenzenListeId
        Dim strArt As String = cmbArt.Text.Trim
        Dim intMonate As Integer
        Dim intJahre As Integer

        If intId <= 0 Then
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        ' A non-numeric or empty Wiederholung leaves intMonate at 0.
        If IsNumeric(uneWiederholung.Value) Then intMonate = CInt(uneWiederholung.Value)
        intJahre = LesenWiederholungAddJahre(strArt)

        SeiteGeaendert()
        dtpDatErledigt.Value = Date.Today
        ' If the save fails, no repeat copy is made and no grid is refreshed.
        If DatenSpeichern() = False Then Exit Sub

        intPendenzenListeIdNeu = 0
        ' Months take precedence over the Pendenzart's years. An empty Wiederholung with 2 years
        ' gives 24 months. A Wiederholung of 3 with 1 year gives 3 months, and DatenKopieren still
        ' raises Jahr by 1 because it receives strArt.
        If intMonate <= 0 And intJahre > 0 Then intMonate = 12 * intJahre
        If intMonate > 0 Then
            DatenKopieren(CStr(intId), Date.MinValue, intMonate, strArt)
        End If

        ' Only the grid of the current tab is refilled. It marks the new copy when one was made,
        ' otherwise the Pendenz that was just completed.
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
            ZeileMarkierenMit(If(intPendenzenListeIdNeu > 0, intPendenzenListeIdNeu, intId))
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
            ZeileMarkierenPro(If(intPendenzenListeIdNeu > 0, intPendenzenListeIdNeu, intId))
        Else
            PopulateDataGridPendenzenAbt()
            ZeileMarkierenAbt(If(intPendenzenListeIdNeu > 0, intPendenzenListeIdNeu, intId))
        End If
    End Sub

#End Region

#Region "Kopieren"

    ''' <summary>
    ''' Ids der gewählten Zeilen (Zelle 0), durch Komma getrennt; ohne Auswahl die aktive bzw. erste
    ''' Zeile, "" bei leerem Gitter.
    ''' </summary>
    Private Function GewaehlteIds(ByVal grid As UltraGrid) As String
        ' i is the row count of the grid's binding manager. Rows are read by this index from
        ' DisplayLayout.Rows.
        Dim strIds As String = ""
        Dim i As Integer = grid.BindingContext(grid.DataSource, grid.DataMember).Count
        Dim intRow As Integer = 0

        If i <= 0 Then Return ""
        ' With more than one selected row, cell 0 of each selected row is collected. For example,
        ' selected rows holding ids 15 and 22 give "15,22". This branch does not change
        ' intPendenzenListeId.
        If grid.Selected.Rows.Count > 1 Then
            For j As Integer = 0 To i - 1
                If grid.DisplayLayout.Rows(j).Selected Then strIds &= CStr(CInt(grid.DisplayLayout.Rows(j).Cells(0).Value)) & ","
            Next
            If strIds.Length > 0 Then strIds = strIds.Substring(0, strIds.Length - 1)
        Else
            ' With zero or one selected row, the active row is used, or row 0 if the active index
            ' is missing or out of range. Unlike the multi-select branch, this one also stores the
            ' id in intPendenzenListeId.
            If Not IsNothing(grid.ActiveRow) Then intRow = grid.ActiveRow.Index
            If intRow < 0 Or intRow >= i Then intRow = 0
            intPendenzenListeId = CInt(grid.DisplayLayout.Rows(intRow).Cells(0).Value)
            strIds = CStr(intPendenzenListeId)
        End If
        Return strIds
    End Function

    ''' <summary>
    ''' Setzt für jede Id der Liste einen Parameter und gibt "@Id0,@Id1,..." zurück.
    ''' </summary>
    Private Function IdParameter(ByVal cmd As SqlCommand, ByVal strIds As String) As String
        ' Pieces that are not numeric after trimming are skipped and use up no parameter number.
        ' For example, "15, x,22" returns "@Id0,@Id1" bound to 15 and 22. The parameters are added
        ' to the cmd passed in, so the caller must put the returned text into that same command.
        Dim arrNamen As New List(Of String)
        For Each strId As String In strIds.Split(","c)
            If IsNumeric(strId.Trim) Then
                arrNamen.Add("@Id" & arrNamen.Count)
                cmd.Parameters.AddWithValue(arrNamen(arrNamen.Count - 1), CInt(strId.Trim))
            End If
        Next
        ' When no piece is numeric, "0" is returned so that "in (0)" is still valid SQL.
        If arrNamen.Count = 0 Then Return "0"
        Return String.Join(",", arrNamen)
    End Function

    ''' <summary>
    ''' Kopiert die Pendenzen strIds (Komma-Liste) als neue Pendenzen. Mit intMonate > 0 ist die Kopie
    ''' die Wiederholung: Eingang, Erfassung und Erledigt leer, 0 % erledigt, Frist und interne Frist
    ''' um intMonate Monate später (oder Frist = dtFrist, wenn angegeben); mit strArt wird das Jahr
    ''' um die Jahre der Pendenzart erhöht. intPendenzenListeIdNeu erhält die Id der letzten Kopie.
    ''' </summary>
    Private Sub DatenKopieren(ByVal strIds As String, ByVal dtFrist As Date, ByVal intMonate As Integer, ByVal strArt As String)
        ' Any month shift or explicit Frist turns the copy into a repetition. dtJetzt is taken
        ' once so every copy made in this call gets the same creation and update time.
        Dim intJahre As Integer = 0
        Dim bolWiederholung As Boolean = intMonate > 0 Or dtFrist <> Date.MinValue
        Dim dtJetzt As Date = DateTime.Now

        If myDatabase <> "MSSQL" Or strIds Is Nothing OrElse strIds.Trim.Length = 0 Then Exit Sub
        ' The Jahr increment comes only from a non-blank Art. The plain copy from btnCopy2 passes
        ' "", so Jahr stays unchanged there.
        If Not IsNothing(strArt) AndAlso strArt.Trim.Length > 0 Then intJahre = LesenWiederholungAddJahre(strArt)

        Dim cn As New SqlConnection
        cn.ConnectionString = myConnectionString
        cn.Open()
        Try
            Dim daQuelle As New SqlDataAdapter
            Dim cmdQuelle As New SqlCommand
            Dim dtQuelle As New DataTable
            cmdQuelle.Connection = cn
            cmdQuelle.CommandText = "SELECT * FROM mPendenzenListe WHERE PendenzenListeId in (" & IdParameter(cmdQuelle, strIds) & ")"
            daQuelle.SelectCommand = cmdQuelle
            daQuelle.Fill(dtQuelle)

            ' Each source row becomes one INSERT listing every column except PendenzenListeId, so
            ' the new row gets its id from the table.
            For Each dr As DataRow In dtQuelle.Rows
                Dim cmd As New SqlCommand
                Dim arrSpalten As New List(Of String)
                Dim arrWerte As New List(Of String)
                cmd.Connection = cn
                For Each col As DataColumn In dtQuelle.Columns
                    Dim strName As String = col.ColumnName
                    Dim objWert As Object = dr(col)
                    Select Case strName.ToLower
                        ' The overrides below apply to every copy. Each one starts as new, unread
                        ' and Status "0", even when its source had Status '1'.
                        Case "pendenzenlisteid"
                            Continue For
                        Case "datumneu", "updateddate"
                            objWert = dtJetzt
                        Case "updatedby"
                            objWert = gUserId
                        Case "neu"
                            objWert = "n"
                        Case "gelesen"
                            objWert = False
                        Case "status"
                            objWert = "0"
                    End Select
                    ' Dates that are DBNull stay DBNull. AddMonths keeps the result within the
                    ' target month, so 31 January plus 1 month gives the last day of February.
                    ' FristIntern is always shifted by intMonate, even when an explicit dtFrist
                    ' replaces DatumFrist.
                    If bolWiederholung Then
                        Select Case strName.ToLower
                            Case "datumeingang", "datumerfassung", "datumerledigt"
                                objWert = DBNull.Value
                            Case "prozenterledigt"
                                objWert = 0
                            Case "datumfrist"
                                If dtFrist <> Date.MinValue Then
                                    objWert = dtFrist
                                ElseIf Not IsDBNull(objWert) Then
                                    objWert = CDate(objWert).AddMonths(intMonate)
                                End If
                            Case "fristintern"
                                If Not IsDBNull(objWert) Then objWert = CDate(objWert).AddMonths(intMonate)
                        End Select
                    End If
                    ' A Jahr of 0 or DBNull is kept. Any positive Jahr Y becomes Y + intJahre.
                    If strName.ToLower = "jahr" And intJahre > 0 And Not IsDBNull(objWert) Then
                        If CInt(objWert) > 0 Then objWert = CInt(objWert) + intJahre
                    End If
                    arrSpalten.Add(strName)
                    ' Parameters are named @p0, @p1 and so on, in the same order as the column
                    ' list. DateTime columns are given SqlDbType.DateTime explicitly instead of
                    ' the type AddWithValue infers from the value.
                    arrWerte.Add("@p" & arrWerte.Count)
                    Dim par As SqlParameter = cmd.Parameters.AddWithValue(arrWerte(arrWerte.Count - 1), objWert)
                    If col.DataType Is GetType(DateTime) Then par.SqlDbType = SqlDbType.DateTime
                Next
                cmd.CommandText = "INSERT INTO mPendenzenListe (" & String.Join(", ", arrSpalten) & ") VALUES (" & String.Join(", ", arrWerte) & ")"
                cmd.ExecuteNonQuery()
            Next

            ' The new id is taken as the table's highest PendenzenListeId after all inserts. If
            ' the query returns nothing or DBNull, intPendenzenListeIdNeu keeps its old value,
            ' which is why both callers set it to 0 beforehand.
            Dim cmdNeu As New SqlCommand("SELECT MAX(PendenzenListeId) FROM mPendenzenListe", cn)
            Dim objNeu As Object = cmdNeu.ExecuteScalar
            If Not IsNothing(objNeu) AndAlso Not IsDBNull(objNeu) Then intPendenzenListeIdNeu = CInt(objNeu)
        Catch ex As Exception
            MsgBox("Fehler beim Kopieren der Pendenzen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        cn.Close()
        cn.Dispose()
    End Sub

#End Region

#Region "Drucken"

    ''' <summary>
    ''' Öffnet die Auswertung Pendenzenliste mit der Auswahl der aktuellen Seite: Mitarbeiter,
    ''' Projekt bzw. Abteilung.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint1.Click, btnPrint2.Click, btnPrint3.Click
        ' The report form becomes an MDI child when this form is one. It is shown first and then
        ' its selection fields are filled.
        Cursor.Current = Cursors.AppStarting
        Dim frm As New frmAusPendListe
        If Not IsNothing(Me.MdiParent) Then frm.MdiParent = Me.MdiParent
        frm.Show()
        ' Page 1 passes the Kurzzeichen as both ends of the employee range. Page 2 passes the
        ' project code unless it is "ALLE". Any other button passes the department. Empty text
        ' leaves the report's own selection untouched.
        If sender Is btnPrint1 Then
            If cmbKurzzeichen.Text.Trim.Length > 0 Then
                frm.cmbVonMit.Text = cmbKurzzeichen.Text.Trim
                frm.cmbBisMit.Text = cmbKurzzeichen.Text.Trim
            End If
        ElseIf sender Is btnPrint2 Then
            If cmbProjektCodeSuche.Text.Trim.Length > 0 And cmbProjektCodeSuche.Text.Trim <> "ALLE" Then
                frm.cmbVonPro.Text = cmbProjektCodeSuche.Text.Trim
                frm.cmbBisPro.Text = cmbProjektCodeSuche.Text.Trim
            End If
        Else
            If cmbAbteilung3.Text.Trim.Length > 0 Then
                frm.cmbAbteilung.Text = cmbAbteilung3.Text.Trim
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "Gitter Mitarbeiter"

    ''' <summary>
    ''' Spalten des Mitarbeiter-Gitters wie FormatDataGridPendenzenListePro/Abt; überfällige offene
    ''' Pendenzen rot.
    ''' </summary>
    Private Sub FormatDataGridPendenzenListe()
        ' bolChange is saved and cleared while the columns and colours are set, so handlers that
        ' check it ignore these changes. It is restored at the end.
        Dim bolc As Boolean = bolChange
        Dim dDatum As Date
        bolChange = False

        With DataGridPendenzenMit
            If .Rows.Count > 0 Then
                Dim arrTitel() As String = {"ID", gProjektBezeichnungEZ, gProjektBezeichnungEZ & "-Nr.", "Pendenz-Art", "Jahr", "Fall-Nr.", "Kurzzeichen",
                    "Beschreibung", "Eingang Unt. kompl.", "Erfassung abg.", "Frist", "Priorität", "erledigt am", "erhalten bis", "erfasst bis",
                    "Wiederholung", "geändert am", "neu erstellt am", "Ausblenden nach", "Abteilung", "% erledigt", "gelesen", "verantwortlich",
                    "Frist intern", "Dauer"}
                ' Spalten, die nur mit dem Kontextmenü eingeblendet werden
                Dim arrSichtbar() As Boolean = {True, True, gProjektNrAktiv, True, cmJahr.Checked, cmFallNr.Checked, cmbKurzzeichen.Text.Trim.Length = 0,
                    True, cmDatumEingang.Checked, cmDatumErfasst.Checked, True, True, True, cmMonat2.Checked, cmMonat1.Checked,
                    cmWiederholungAnzMte.Checked, cmUpdatedDate.Checked, cmDatumNeu.Checked, cmAusblendenNachTage.Checked, cmAbteilung.Checked,
                    cmProzentErledigt.Checked, True, cmVerantwortlicher.Checked, cmVerantwortlicher.Checked, cmProzentErledigt.Checked}

                ' The loop is bounded by the smaller of the 25 titles and the column count. Column
                ' 6, Kurzzeichen, is shown only when no Kurzzeichen filter is set, since a
                ' filtered grid would repeat the same value in it. Column widths come from
                ' intSpalten.
                For i As Integer = 0 To Math.Min(arrTitel.Length, .DisplayLayout.Bands(0).Columns.Count) - 1
                    With .DisplayLayout.Bands(0).Columns(i)
                        .Header.Caption = arrTitel(i)
                        ' Columns 20 and 24 (% erledigt and Dauer) are right-aligned, shown as
                        ' Double and cannot be edited.
                        If i = 20 Or i = 24 Then
                            .Header.Appearance.TextHAlign = HAlign.Right
                            .CellAppearance.TextHAlign = HAlign.Right
                            .Style = ColumnStyle.Double
                            .CellActivation = Activation.Disabled
                        Else
                            .Header.Appearance.TextHAlign = HAlign.Left
                            .CellAppearance.TextHAlign = HAlign.Left
                        End If
                        .Width = intSpalten(i)
                        .Hidden = Not arrSichtbar(i)
                    End With
                Next
                ' Column 7, the description, is shown as multi-line formatted text.
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextVAlign = VAlign.Middle
                .DisplayLayout.Bands(0).Columns(7).CellMultiLine = DefaultableBoolean.True
                .DisplayLayout.Bands(0).Columns(7).Style = ColumnStyle.FormattedText
                .DisplayLayout.Bands(0).Columns(22).CellActivation = Activation.Disabled
                .DisplayLayout.Bands(0).Columns(23).CellActivation = Activation.Disabled
            End If

            ' Cell 10 is the Frist and cell 12 is erledigt am. A row without a valid Frist date
            ' uses today, which is never earlier than today, so it is never coloured. A Frist
            ' before today with no valid erledigt date makes the row LightCoral.
            For intRows As Integer = 0 To .Rows.Count - 1
                If IsDate(.DisplayLayout.Rows(intRows).Cells(10).Value) Then
                    dDatum = CDate(.DisplayLayout.Rows(intRows).Cells(10).Value)
                Else
                    dDatum = Date.Today
                End If
                If Date.Today > dDatum And Not IsDate(.DisplayLayout.Rows(intRows).Cells(12).Value) Then
                    .DisplayLayout.Rows(intRows).Appearance.BackColor = System.Drawing.Color.LightCoral
                End If
            Next

            If .Rows.Count > 0 Then
                ' An out-of-range sort column falls back to 0. A direction of "1" shows ascending,
                ' and any other value shows descending. Only the header indicator is set here.
                If intSortExpression < 0 Or intSortExpression >= .DisplayLayout.Bands(0).Columns.Count Then intSortExpression = 0
                If strSortDirection = "1" Then
                    .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending
                Else
                    .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Descending
                End If
            End If
        End With

        bolChange = bolc
    End Sub

#End Region

End Class
