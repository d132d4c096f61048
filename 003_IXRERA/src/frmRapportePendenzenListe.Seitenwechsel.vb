' Handles the three grid tabs of the pending-items form, loads one record into the detail fields
' and switches which controls are enabled while a record is being edited. A tab click refills that
' tab's grid and takes the id from the first cell of row 0. DatenAnzeigen then calls DatenLesen,
' which runs a joined SQL Server query and fills the form, and afterwards prepares the fields for
' the record's Art and project code. The methods share form-level state: strMode ("", "Neu" or
' "Edit"), bolChange, intPendenzenListeId and the sort fields intSortExpression and
' strSortDirection. bolChange is False while DatenLesen fills the controls, and every handler here
' that checks it does nothing during that time.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Math
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only on the first change after a record was loaded: strMode must be empty and bolChange
    ''' True. The mode comes from btnNeuSave: if it is disabled the change counts as "Neu",
    ''' otherwise as "Edit". For example, after a grid selection has enabled btnNeuSave, a change
    ''' sets strMode to "Edit". It then locks the tab-2 grid, combos and buttons so no other record
    ''' can be picked before saving or quitting. Escape and Enter now go to btnQuit and btnNeuSave.
    ''' Because strMode is no longer empty, later calls do nothing until strMode is reset.
    ''' </summary>
    Private Sub Seite3Geaendert()
        If strMode = "" And bolChange = True Then
            If btnNeuSave.Enabled = False Then
                strMode = "Neu"
            Else
                strMode = "Edit"
            End If
            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True
            Me.CancelButton = btnQuit
            Me.AcceptButton = btnNeuSave
            cmbAbteilung3.Enabled = False
            btnDelete3.Enabled = False
            btnQuit3.Enabled = False
            btnCopy3.Enabled = False
            btnPrint3.Enabled = False
            cmbWelchePendenzen3.Enabled = False
            DataGridPendenzenAbt.Enabled = False
            btnErledigt.Enabled = False
            btnAnhang.Enabled = True
            btnAnhangNeu.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Undoes an edit lock for tab index 0 by re-enabling its combo, buttons and grid. The caption
    ''' goes back to "&amp;Neu" unless strMode is "Neu", so an unsaved new entry keeps its current
    ''' caption. btnQuit and the two attachment buttons stay disabled until a grid selection enables
    ''' them again.
    ''' </summary>
    Private Sub Seite1Sperren()
        If strMode <> "Neu" Then btnNeuSave.Text = "&Neu"
        Me.CancelButton = btnQuit1
        Me.AcceptButton = btnNeuSave
        btnQuit.Enabled = False
        cmbKurzzeichen.Enabled = True
        btnDelete1.Enabled = True
        btnQuit1.Enabled = True
        btnCopy1.Enabled = True
        btnPrint1.Enabled = True
        cmbWelchePendenzen.Enabled = True
        cbFensterPendenzenAus.Enabled = True
        DataGridPendenzenMit.Enabled = True
        btnErledigt.Enabled = True
        btnAnhang.Enabled = False
        btnAnhangNeu.Enabled = False
    End Sub
    ''' <summary>
    ''' Same unlock as Seite1Sperren, but for the tab index 1 search combos, buttons and
    ''' DataGridPendenzenPro, with Escape mapped to btnQuit2.
    ''' </summary>
    Private Sub Seite2Sperren()
        If strMode <> "Neu" Then btnNeuSave.Text = "&Neu"
        Me.CancelButton = btnQuit2
        Me.AcceptButton = btnNeuSave
        btnQuit.Enabled = False
        cmbProjektCodeSuche.Enabled = True
        cmbProjektNummerSuche.Enabled = True
        btnDelete2.Enabled = True
        btnQuit2.Enabled = True
        btnCopy2.Enabled = True
        btnPrint2.Enabled = True
        cmbWelchePendenzen2.Enabled = True
        DataGridPendenzenPro.Enabled = True
        btnAnhang.Enabled = False
        btnAnhangNeu.Enabled = False
        btnErledigt.Enabled = True
    End Sub
    ''' <summary>
    ''' Same unlock for tab index 2. It re-enables exactly the navigation controls that
    ''' Seite3Geaendert disabled.
    ''' </summary>
    Private Sub Seite3Sperren()
        If strMode <> "Neu" Then btnNeuSave.Text = "&Neu"
        Me.CancelButton = btnQuit3
        Me.AcceptButton = btnNeuSave
        btnQuit.Enabled = False
        cmbAbteilung3.Enabled = True
        btnDelete3.Enabled = True
        btnQuit3.Enabled = True
        btnCopy3.Enabled = True
        btnPrint3.Enabled = True
        cmbWelchePendenzen3.Enabled = True
        DataGridPendenzenAbt.Enabled = True

        btnErledigt.Enabled = True
        btnAnhang.Enabled = False
        btnAnhangNeu.Enabled = False
    End Sub

    ''' <summary>
    ''' Each branch sets Escape/Enter targets, sets which header combos are enabled, resets
    ''' intZeilenNr and refills that tab's grid. If rows exist, it activates the first visible row
    ''' and loads the record whose id sits in the first cell of row 0. It ends by calling the
    ''' matching Sperren method. The Finally block restores the default cursor on every exit,
    ''' including Exit Sub and exceptions.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim intAnz As Integer
        Try
            If TabControl1.SelectedIndex = 0 Then 'Tab Pendenzen mit
                ' When FunkStop returns True, tab 0 is not prepared: TabPage2 is selected instead
                ' and the method leaves. The Finally block still resets the cursor.
                If FunkStop() = False Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                    Me.CancelButton = btnQuit1
                    Me.AcceptButton = btnNeuSave
                    cmbProjekteCode.Enabled = True
                    cmbProjekteNummer.Enabled = True
                    cmbAbteilung.Enabled = True
                    intZeilenNr = 0
                    PopulateDataGridPendenzenMit()

                    ' The binding count is read only when the grid has rows; an empty grid gives
                    ' intAnz 0 and nothing is loaded.
                    If DataGridPendenzenMit.Rows.Count = 0 Then
                        intAnz = 0
                    Else
                        intAnz = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
                    End If
                    If intAnz > 0 Then
                        DataGridPendenzenMit.ActiveRow = DataGridPendenzenMit.ActiveRowScrollRegion.FirstRow
                        intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(0).Cells(0).Value
                        ' An id of 0 or below clears the detail fields instead of loading a
                        ' record.
                        If intPendenzenListeId > 0 Then
                            ZeileMarkierenMit(intPendenzenListeId)
                            DatenAnzeigen(intPendenzenListeId)
                        Else
                            DatenAnzeigeLoeschen()
                        End If
                    End If
                    Seite1Sperren()
                Else
                    TabControl1.SelectedTab = TabPage2
                    Exit Sub
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then 'Tab pro Projekt
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                Me.CancelButton = btnQuit2
                Me.AcceptButton = btnNeuSave
                cmbProjekteCode.Enabled = False
                cmbProjekteNummer.Enabled = False
                cmbAbteilung.Enabled = True
                intZeilenNr = 0
                ' An empty project-code search becomes "ALLE" before the grid is filled.
                If cmbProjektCodeSuche.Text.Trim.Length = 0 Then cmbProjektCodeSuche.Text = "ALLE"
                PopulateDataGridPendenzenPro()

                If DataGridPendenzenPro.Rows.Count = 0 Then
                    intAnz = 0
                Else
                    intAnz = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
                End If
                If intAnz > 0 Then
                    DataGridPendenzenPro.ActiveRow = DataGridPendenzenPro.ActiveRowScrollRegion.FirstRow
                    intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows(0).Cells(0).Value
                    If intPendenzenListeId > 0 Then
                        ZeileMarkierenPro(intPendenzenListeId)
                        DatenAnzeigen(intPendenzenListeId)
                    Else
                        DatenAnzeigeLoeschen()
                    End If
                End If
                Seite2Sperren()
            ElseIf TabControl1.SelectedIndex = 2 Then 'Tab pro Abteilung 
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                Me.CancelButton = btnQuit3
                Me.AcceptButton = btnNeuSave
                cmbProjekteCode.Enabled = True
                cmbProjekteNummer.Enabled = True
                cmbAbteilung.Enabled = True
                ' With gEigeneDaten set, the department combo is forced to its first entry before
                ' the grid is filled.
                If gEigeneDaten = True Then cmbAbteilung3.SelectedIndex = 0
                intZeilenNr = 0
                PopulateDataGridPendenzenAbt()

                If DataGridPendenzenAbt.Rows.Count = 0 Then
                    intAnz = 0
                Else
                    intAnz = DataGridPendenzenAbt.BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
                End If
                If intAnz > 0 Then
                    DataGridPendenzenAbt.ActiveRow = DataGridPendenzenAbt.ActiveRowScrollRegion.FirstRow
                    intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(0).Cells(0).Value
                    If intPendenzenListeId > 0 Then
                        ZeileMarkierenAbt(intPendenzenListeId)
                        DatenAnzeigen(intPendenzenListeId)
                    Else
                        DatenAnzeigeLoeschen()
                    End If
                Else
                    DatenAnzeigeLoeschen()
                End If
                Seite3Sperren()
            End If
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Does nothing for id 0. Otherwise it clears the fields and sets bolChange False while the
    ''' controls are filled, then sets bolChange True at the end, even after a failed read. Records
    ''' are read only when myDatabase is "MSSQL"; with any other value the fields are just cleared.
    ''' </summary>
    Public Sub DatenLesen(ByVal intPendListeId As Integer)
        Dim strSQL As String
        Dim myReader As SqlDataReader
        Dim intVerantwortlichId As Integer

        Dim strAbteilung As String = ""
        If intPendListeId <> 0 Then
            DatenAnzeigeLoeschen()
            bolChange = False
            ' The reader works by ordinal, so the order of this column list must match the indexes
            ' 1 to 28 used below. Ordinals 0 (PendenzenListeId) and 21 (AbteilungId) are selected
            ' but never read.
            strSQL = "SELECT L.PendenzenListeId, A.Art, M.Kurzzeichen, P.ProjekteCode, L.Prioritaet, L.Bemerkung, L.Jahr, L.FallNr, " & _
                                "L.DatumNeu, L.DatumEingang, L.DatumErfassung, L.DatumFrist, L.DatumErledigt, " & _
                                "L.Monat1, L.Monat2, L.WiederholungAnzMte, L.AusblendenNachTage, L.UpdatedDate, B.Kurzzeichen, L.Neu, L.VerantwortlicherId, " & _
                                "L.AbteilungId, T.AbteilungName, L.Kommentar, L.ProzentErledigt, L.AnzeigeTageVorher, L.gelesen, L.FristIntern, L.Dauer "
            ' The inner join on mPendenzArten returns no row for a record without a matching type,
            ' so the fields stay cleared. The left joins let a missing employee, project, updater
            ' or department come back as NULL.
            strSQL = strSQL & " from mPendenzenListe L inner Join mPendenzArten as A on L.PendenzArtenId = A.PendenzArtenId "
            strSQL = strSQL & " left outer join mMitarbeiter M on L.MitarbeiterId = M.MitarbeiterId"
            strSQL = strSQL & " left outer join mMitarbeiter B on L.UpdatedBy = B.MitarbeiterId"
            strSQL = strSQL & " left outer join mProjekte P on L.ProjekteId = P.ProjekteId"
            strSQL = strSQL & " left outer join mAbteilung T on T.AbteilungId = L.AbteilungId "
            strSQL = strSQL & " Where L.PendenzenListeId = " & intPendListeId

            If myDatabase = "MSSQL" Then
                Dim SQLConnection As New SqlConnection
                Dim SQLDataAdapter As New SqlDataAdapter

                'Open the database connection
                SQLConnection.ConnectionString = myConnectionString
                ' Errors raised while opening the connection, executing the query or reading
                ' are shown here.
                Try
                SQLConnection.Open()

                'Create A command
                Dim cmd As New SqlCommand
                cmd.Connection = SQLConnection
                cmd.CommandText = strSQL
                myReader = cmd.ExecuteReader()
                    ' Each returned row overwrites the controls, so with several rows the last one
                    ' wins. Each NULL maps to a neutral value: "" for text, 0 for numbers, Nothing
                    ' for dates and unchecked for the checkbox.
                    Do While myReader.Read()
                        If myReader.IsDBNull(1) Then cmbArt.Text = "" Else cmbArt.Text = myReader.GetString(1)
                        If myReader.IsDBNull(2) Then cmbSachbearbeiter.Text = "" Else cmbSachbearbeiter.Text = myReader.GetString(2)
                        If myReader.IsDBNull(3) Then cmbProjekteCode.Text = "" Else cmbProjekteCode.Text = myReader.GetString(3)
                        If myReader.IsDBNull(4) Then cmbPrioritaet.Text = "" Else cmbPrioritaet.Text = myReader.GetString(4)
                        If myReader.IsDBNull(5) Then txtBemerkungen.Text = "" Else txtBemerkungen.Text = myReader.GetString(5)
                        If myReader.IsDBNull(6) Then uneJahr.Value = 0 Else uneJahr.Value = myReader.GetValue(6)
                        If myReader.IsDBNull(7) Then uneFallNr.Value = 0 Else uneFallNr.Value = myReader.GetValue(7)
                        If myReader.IsDBNull(8) Then dtpDatNeu.Value = Nothing Else dtpDatNeu.Value = myReader.GetDateTime(8)
                        If myReader.IsDBNull(9) Then dtpDatEingang.Value = Nothing Else dtpDatEingang.Value = myReader.GetDateTime(9)
                        If myReader.IsDBNull(10) Then dtpDatErfasst.Value = Nothing Else dtpDatErfasst.Value = myReader.GetDateTime(10)
                        If myReader.IsDBNull(11) Then dtpDatFrist.Value = Nothing Else dtpDatFrist.Value = myReader.GetDateTime(11)
                        If myReader.IsDBNull(12) Then dtpDatErledigt.Value = Nothing Else dtpDatErledigt.Value = myReader.GetDateTime(12)
                        If myReader.IsDBNull(13) Then cmbErfasstBis.Text = "" Else cmbErfasstBis.Text = myReader.GetString(13)
                        If myReader.IsDBNull(14) Then cmbEingangBis.Text = "" Else cmbEingangBis.Text = myReader.GetString(14)
                        If myReader.IsDBNull(15) Then uneWiederholung.Value = 0 Else uneWiederholung.Value = myReader.GetValue(15)
                        If myReader.IsDBNull(16) Then uneAusbAnzTage.Value = 0 Else uneAusbAnzTage.Value = myReader.GetValue(16)
                        If myReader.IsDBNull(17) Then dtpDatMut.Value = Nothing Else dtpDatMut.Value = myReader.GetDateTime(17)
                        If myReader.IsDBNull(18) Then txtUpdatedBy.Text = "" Else txtUpdatedBy.Text = myReader.GetString(18)
                        If myReader.IsDBNull(19) Then txtNeu.Text = "" Else txtNeu.Text = myReader.GetString(19)
                        ' -1 marks "no responsible person"; only ids above 0 are looked up later,
                        ' so the cleared combo is kept otherwise.
                        If myReader.IsDBNull(20) Then intVerantwortlichId = -1 Else intVerantwortlichId = myReader.GetValue(20)
                        ' The department name is kept in a local and written to cmbAbteilung only
                        ' after the loop.
                        If myReader.IsDBNull(22) Then strAbteilung = "" Else strAbteilung = myReader.GetString(22)
                        If myReader.IsDBNull(23) Then txtKommentar.Text = "" Else txtKommentar.Text = myReader.GetString(23)
                        If myReader.IsDBNull(24) Then uneProzentErledigt.Value = 0 Else uneProzentErledigt.Value = myReader.GetValue(24)
                        If myReader.IsDBNull(25) Then uneAnzeigeTageVorher.Value = 0 Else uneAnzeigeTageVorher.Value = myReader.GetValue(25)
                        If myReader.IsDBNull(26) Then cbgelesen.Checked = False Else If myReader.GetBoolean(26) = "1" Then cbgelesen.Checked = True Else cbgelesen.Checked = False
                        If myReader.IsDBNull(27) Then dtpDatFristIntern.Value = Nothing Else dtpDatFristIntern.Value = myReader.GetDateTime(27)
                        If myReader.IsDBNull(28) Then uneDauer.Value = 0 Else uneDauer.Value = myReader.GetValue(28)
                    Loop
                    ' The responsible person is looked up through MitarbeiterLesen only after this
                    ' reader is closed.
                    myReader.Close()
                    If intVerantwortlichId > 0 Then cmbVerantwortlicher.Value = MitarbeiterLesen(intVerantwortlichId)
                    cmbAbteilung.Text = strAbteilung
                    ' intPendenzenListeIdAlt is updated only when the whole read succeeded,
                    ' because it sits inside the Try.
                    intPendenzenListeIdAlt = intPendListeId
                    btnErledigt.Enabled = True
                    btnErledigtNein.Enabled = False
                Catch ex As Exception
                    ' Errors from opening, executing or reading are shown in a critical message
                    ' box, and the form keeps whatever fields were filled before the error.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                End Try
                ' Close and Dispose run after the Try block, so they are reached after both
                ' success and a caught error.
                SQLConnection.Close()
                SQLConnection.Dispose()
            End If
            bolChange = True
        End If
    End Sub
    ''' <summary>
    ''' The order matters: DatenLesen must fill cmbArt and cmbProjekteCode first, because
    ''' FelderAnzeigenFuer and LesenProInfo use those values. strMode is cleared so the next field
    ''' change starts a new edit in Seite3Geaendert. The cursor reset ends the AppStarting cursor
    ''' set by the tab click.
    ''' </summary>
    Private Sub DatenAnzeigen(ByVal intPendId As Integer)
        DatenLesen(intPendId)
        strMode = ""
        FelderAnzeigenFuer(cmbArt.Text, False)
        LesenProInfo(cmbProjekteCode.Text)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Runs only when bolChange is True, and ignores row indexes outside the bound row count. A
    ''' click in any column other than "gelesen" only selects the row.
    ''' </summary>
    Private Sub DataGridPendenzenMit_CellClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.ClickCellEventArgs)
        Dim iRow As Integer
        Dim iAnzahl As Integer
        If bolChange = True Then
            iAnzahl = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
            iRow = e.Cell.Row.Index
            If e.Cell.Column.ToString <> "gelesen" Then
                If iRow >= 0 And iRow < iAnzahl Then
                    DataGridPendenzenMit.DisplayLayout.Rows(iRow).Selected = True
                End If
            Else
                ' A click in the "gelesen" column calls UpdateGelesen for that row's id and then
                ' refills the grid. The id is taken before the refill because the reload can move
                ' rows. ZeileMarkierenMit then finds the row again by id, not by index, and
                ' DatenLesen reloads its fields.
                If iRow >= 0 And iRow < iAnzahl Then
                    Dim PendListeId As Integer = DataGridPendenzenMit.DisplayLayout.Rows(iRow).Cells(0).Value
                    UpdateGelesen(PendListeId)
                    PopulateDataGridPendenzenMit()
                    ZeileMarkierenMit(PendListeId)
                    DatenLesen(PendListeId)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the active row's record, then enables saving and the attachment buttons and puts focus
    ''' on cmbSachbearbeiter. If no row is selected, MyRow stays 0 and row 0 is loaded whenever the
    ''' grid has rows.
    ''' </summary>
    Private Sub DataGridPendenzenMit_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MyRow As Integer
        Dim iAnzahl As Integer
        If bolChange = True Then
            iAnzahl = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
            If DataGridPendenzenMit.Selected.Rows.Count > 0 Then
                If IsNothing(DataGridPendenzenMit.ActiveRow) = False Then
                    MyRow = DataGridPendenzenMit.ActiveRow.Index
                End If
            End If
            If MyRow >= 0 And MyRow < iAnzahl Then
                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(MyRow).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
                cmbSachbearbeiter.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the first sorted column of band 0 in intSortExpression, with strSortDirection "1" for
    ''' ascending and "2" otherwise. For example, sorting column 3 descending gives 3 and "2". All
    ''' three grids write these same two fields, so the last grid sorted determines their values.
    ''' </summary>
    Private Sub DataGridPendenzenMit_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myCollection As SortedColumnsCollection
        With DataGridPendenzenMit.DisplayLayout.Bands(0)
            If .HasSortedColumns Then
                myCollection = .SortedColumns
                If myCollection.Count > 0 Then
                    intSortExpression = myCollection(0).Index
                    If DataGridPendenzenMit.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Same sort capture as for DataGridPendenzenMit, writing the same shared fields.
    ''' </summary>
    Private Sub DataGridPendenzenPro_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myCollection As SortedColumnsCollection
        With DataGridPendenzenPro.DisplayLayout.Bands(0)
            If .HasSortedColumns Then
                myCollection = .SortedColumns
                If myCollection.Count > 0 Then
                    intSortExpression = myCollection(0).Index
                    If DataGridPendenzenPro.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' Same sort capture for DataGridPendenzenAbt; it overwrites whatever the other two grids
    ''' stored.
    ''' </summary>
    Private Sub DataGridPendenzenAbt_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myCollection As SortedColumnsCollection
        With DataGridPendenzenAbt.DisplayLayout.Bands(0)
            If .HasSortedColumns Then
                myCollection = .SortedColumns
                If myCollection.Count > 0 Then
                    intSortExpression = myCollection(0).Index
                    If DataGridPendenzenAbt.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Runs only when bolChange is True. A selected row or selected cell makes the active row the
    ''' target. A negative index is clamped to 0 when rows exist: with 5 rows and ActiveRow index
    ''' -1, MyRow becomes 0 and the first record is loaded. After loading, strMode is empty and the
    ''' save and attachment buttons are enabled, so a following change counts as "Edit".
    ''' </summary>
    Private Sub DataGridPendenzenMit_AfterSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MyRow As Integer = 0
        Dim iAnzahl As Integer = 0

        If bolChange = True Then
            iAnzahl = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
            If DataGridPendenzenMit.Selected.Rows.Count > 0 Or sender.Selected.Cells.Count > 0 Then
                If IsNothing(DataGridPendenzenMit.ActiveRow) = False Then
                    MyRow = DataGridPendenzenMit.ActiveRow.Index
                End If
            End If
            If iAnzahl > 0 And MyRow < 0 Then MyRow = 0
            If MyRow >= 0 And MyRow < iAnzahl Then
                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(MyRow).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                strMode = ""
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as the DataGridPendenzenMit handler, except that only selected rows count here, not
    ''' selected cells.
    ''' </summary>
    Private Sub DataGridPendenzenPro_AfterSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MyRow As Integer = 0
        Dim iAnzahl As Integer = 0
        If bolChange = True Then
            iAnzahl = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
            If DataGridPendenzenPro.Selected.Rows.Count > 0 Then

                If IsNothing(DataGridPendenzenPro.ActiveRow) = False Then
                    MyRow = DataGridPendenzenPro.ActiveRow.Index
                End If
            End If
            If iAnzahl > 0 And MyRow < 0 Then MyRow = 0
            If MyRow >= 0 And MyRow < iAnzahl Then
                intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows(MyRow).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                strMode = ""
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
            End If
        End If
    End Sub

End Class
