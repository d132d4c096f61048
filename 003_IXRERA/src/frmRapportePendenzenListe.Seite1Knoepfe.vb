' Handles the grid, button and layout events of a form that lists pending items on three tabs,
' with one grid per tab (Mit at index 0, Pro at 1, Abt at 2). The selection handlers read the
' record id from cell 0 of the active row into intPendenzenListeId, pass it to DatenAnzeigen, and
' enable the save and attachment buttons. The shared flag bolChange gates these handlers, and
' btnNeuSave_Click clears it while it reloads grids and clears selections so those changes do not
' reload the detail area. Delete and copy act only on the Mit grid, and the Populate methods fill
' combo boxes from SQL Server when myDatabase is "MSSQL".
Imports GemBox.Document
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports System.Data.SqlClient

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the row count j from the grid's binding manager and the active row index i, which
    ''' stays 0 if no row is selected. For example, with j=5 and nothing selected, row 0's id is
    ''' loaded. With j=0 the range check fails and nothing changes.
    ''' </summary>
    Private Sub DataGridPendenzenAbt_AfterSelectedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i, j As Integer
        i = 0 : j = 0
        If bolChange Then
            j = BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
            If DataGridPendenzenAbt.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzenAbt.ActiveRow) Then
                    i = DataGridPendenzenAbt.ActiveRow.Index
                End If
            End If
            ' A negative active-row index is mapped to the first row, but only when the grid has
            ' rows.
            If j > 0 And i < 0 Then
                i = 0
            End If
            If i >= 0 And i < j Then
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(i).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                strMode = "" 'Ansonsten ist AfterCellUpdate getriggert
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the widths of columns 0 to 24 of the grid on the current tab into intSpalten. Band 0
    ''' must therefore have at least 25 columns and intSpalten at least 25 slots. It does nothing
    ''' while bolChange is False, so programmatic layout changes are not recorded.
    ''' </summary>
    Private Sub _AfterSizeColumnsChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If bolChange Then
            Dim i As Integer
            If TabControl1.SelectedIndex = 0 Then
                For i = 0 To 24
                    intSpalten(i) = DataGridPendenzenMit.DisplayLayout.Bands(0).Columns(i).Width
                Next
            ElseIf TabControl1.SelectedIndex = 1 Then
                For i = 0 To 24
                    intSpalten(i) = DataGridPendenzenPro.DisplayLayout.Bands(0).Columns(i).Width
                Next
            Else
                For i = 0 To 24
                    intSpalten(i) = DataGridPendenzenAbt.DisplayLayout.Bands(0).Columns(i).Width
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the Mit grid runs the same code as a double-click. The KeyPressEventArgs is passed
    ''' on as plain EventArgs.
    ''' </summary>
    Private Sub DataGridPendenzenMit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            DataGridPendenzenMit_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Works like CurrentCellChanged but does not reset strMode, and it moves focus to
    ''' cmbSachbearbeiter so editing can begin at once. intZeile defaults to 0, so a double-click
    ''' with no selection opens the first row if there is one.
    ''' </summary>
    Private Sub DataGridPendenzenPro_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intZeile, i As Integer
        If bolChange Then
            i = BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
            If DataGridPendenzenPro.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzenPro.ActiveRow) Then
                    intZeile = DataGridPendenzenPro.ActiveRow.Index
                End If
            End If
            ' i is the bound row count, so an empty grid (i=0) fails 0 < 0 and nothing is loaded.
            If intZeile >= 0 And intZeile < i Then
                intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows(intZeile).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
                cmbSachbearbeiter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs each time the current cell moves in the Pro grid, so the detail area follows the cursor
    ''' without a double-click.
    ''' </summary>
    Private Sub DataGridPendenzenPro_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intZeile, i As Integer
        If bolChange Then
            i = BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
            If DataGridPendenzenPro.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzenPro.ActiveRow) Then
                    intZeile = DataGridPendenzenPro.ActiveRow.Index
                End If
            End If
            If intZeile >= 0 And intZeile < i Then
                intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows(intZeile).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                strMode = "" 'Ansonsten ist AfterCellUpdate getriggert
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
            End If
        End If
    End Sub

    Private Sub DataGridPendenzenPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            DataGridPendenzenPro_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The Abt copy of the Pro double-click logic: loads the active row, or row 0 if none is
    ''' active, and focuses cmbSachbearbeiter.
    ''' </summary>
    Private Sub DataGridPendenzenAbt_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intZeile, i As Integer
        If bolChange Then
            i = BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
            If DataGridPendenzenAbt.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzenAbt.ActiveRow) Then
                    intZeile = DataGridPendenzenAbt.ActiveRow.Index
                End If
            End If
            If intZeile >= 0 And intZeile < i Then
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(intZeile).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
                cmbSachbearbeiter.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Abt copy of the Pro cell-change logic. It also clears strMode after loading.
    ''' </summary>
    Private Sub DataGridPendenzenAbt_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intZeile, i As Integer
        If bolChange Then
            i = BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
            If DataGridPendenzenAbt.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzenAbt.ActiveRow) Then
                    intZeile = DataGridPendenzenAbt.ActiveRow.Index
                End If
            End If
            If intZeile >= 0 And intZeile < i Then
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(intZeile).Cells(0).Value
                DatenAnzeigen(intPendenzenListeId)
                strMode = "" 'Ansonsten ist AfterCellUpdate getriggert
                btnNeuSave.Enabled = True
                btnAnhang.Enabled = True
                btnAnhangNeu.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in the Abt grid is routed to the double-click handler.
    ''' </summary>
    Private Sub DataGridPendenzenAbt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = ChrW(Keys.Return) Then
            DataGridPendenzenAbt_DoubleClick(sender, e)
        End If
    End Sub

    Private Sub btnQuit1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit1.Click
        ' Asks only when the button is enabled and shows the save caption. With Yes, the form
        ' closes only if DatenSpeichern returns True, so a failed save keeps the form and its
        ' edits open.
        If btnNeuSave.Enabled = True And btnNeuSave.Text = "&Speichern" Then
            Select Case MsgBox("Wollen Sie die Änderung(en) speichern?", MsgBoxStyle.YesNo, "SIEMI")
                Case MsgBoxResult.Yes
                    If DatenSpeichern() Then Me.Close()
                Case MsgBoxResult.No
                    Me.Close()
            End Select
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The button's caption selects the mode: "&amp;Speichern" saves and resets the page, and any
    ''' other caption starts a blank entry. The current bolChange value is kept so the later steps
    ''' can turn it off temporarily and then restore it.
    ''' </summary>
    Private Sub btnNeuSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeuSave.Click
        Dim bolChangeMerker As Boolean
        bolChangeMerker = bolChange
        If btnNeuSave.Text = "&Speichern" Then
            ' Turned off so that reloading the grid and clearing its selection do not fire the
            ' selection handlers and reload a record over the cleared detail area.
            bolChange = False
            If DatenSpeichern() Then
                ' After a successful save, only the grid on the current tab is reloaded. The
                ' detail area is then cleared, the selection is removed and the page's Geaendert
                ' routine runs, in that order.
                If TabControl1.SelectedIndex = 0 Then
                    PopulateDataGridPendenzenMit()
                ElseIf TabControl1.SelectedIndex = 1 Then
                    PopulateDataGridPendenzenPro()
                Else
                    PopulateDataGridPendenzenAbt()
                End If
                DatenAnzeigeLoeschen()
                If TabControl1.SelectedIndex = 0 Then
                    DataGridPendenzenMit.Selected.Rows.Clear()
                    Seite1Geaendert()
                ElseIf TabControl1.SelectedIndex = 1 Then
                    DataGridPendenzenPro.Selected.Rows.Clear()
                    Seite2Geaendert()
                Else
                    DataGridPendenzenAbt.Selected.Rows.Clear()
                    Seite3Geaendert()
                End If
                strMode = ""
                strTabWoher = ""
                ' A single-line If/Else If chain that locks the page belonging to the current tab:
                ' 0 locks page 1, 1 locks page 2, and anything else locks page 3.
                If TabControl1.SelectedIndex = 0 Then Seite1Sperren() Else If TabControl1.SelectedIndex = 1 Then Seite2Sperren() Else Seite3Sperren()
                btnNeuSave.Text = "&Neu"
                btnNeuSave.Enabled = False
                btnAnhang.Enabled = False
                btnAnhangNeu.Enabled = False
            End If
            ' Restored on both paths, so a failed save leaves the handler gating as it was.
            bolChange = bolChangeMerker
            Exit Sub
        End If
        ' On the project tab, a new entry needs a project chosen in the search combo. The prompt
        ' text comes from gProjektBezeichnungEZ.
        If TabControl1.SelectedIndex = 1 Then
            If cmbProjektCodeSuche.Text.Trim.Length = 0 Then
                MsgBox("Bitte zuerst " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                cmbProjektCodeSuche.Focus()
                Exit Sub
            End If
        End If
        ' An id of 0 links the entry being made to no grid row.
        intPendenzenListeId = 0
        DatenAnzeigeLoeschen()
        If TabControl1.SelectedIndex = 0 Then
            ' Each tab clears its grid selection with bolChange off, so the selection handlers do
            ' not reload a record into the blank form.
            bolChange = False
            DataGridPendenzenMit.Selected.Rows.Clear()
            bolChange = bolChangeMerker
            btnNeuSave.Enabled = False : Seite1Geaendert()
        ElseIf TabControl1.SelectedIndex = 1 Then
            bolChange = False
            DataGridPendenzenPro.Selected.Rows.Clear()
            bolChange = bolChangeMerker
            ' Pre-fills the entry's project from the project search combo. For the Abt tab, the
            ' department is copied from cmbAbteilung3 in the same way.
            cmbProjekteCode.Text = cmbProjektCodeSuche.Text
            btnNeuSave.Enabled = False : Seite2Geaendert()
        Else
            bolChange = False
            DataGridPendenzenAbt.Selected.Rows.Clear()
            bolChange = bolChangeMerker
            cmbAbteilung.Text = cmbAbteilung3.Text
            btnNeuSave.Enabled = False : Seite3Geaendert()
        End If
        cmbSachbearbeiter.Focus()
    End Sub

    ''' <summary>
    ''' Deletes from the Mit grid only. i is the bound row count and x is the number of selected
    ''' rows. With several rows selected it builds a comma list of their ids; otherwise it uses the
    ''' active row, or row 0.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Dim strSql, strMeldung, strId As String
        Dim i, x, iZeile As Integer
        strMeldung = "" : strId = ""
        i = BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
        If i > 0 Then
            strId = ""
            x = DataGridPendenzenMit.Selected.Rows.Count
            If x > 1 Then
                ' Walks every row and keeps the ids of the selected ones. For example, selected
                ' ids 12 and 15 give "12,15,", and the trailing comma is then cut off to give
                ' "12,15".
                For j As Short = 0 To i - 1
                    If DataGridPendenzenMit.DisplayLayout.Rows(j).Selected Then
                        strId = strId & CStr(CInt(DataGridPendenzenMit.DisplayLayout.Rows(j).Cells(0).Value)) & ","
                    End If
                Next j
                If strId.Trim.Length > 0 Then strId = Mid(strId, 1, strId.Trim.Length - 1)
            Else
                If DataGridPendenzenMit.Selected.Rows.Count > 0 Then
                    If Not IsNothing(DataGridPendenzenMit.ActiveRow) Then
                        iZeile = DataGridPendenzenMit.ActiveRow.Index
                    End If
                End If
                ' If no row is active, iZeile stays 0 and the first row's id is used.
                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(iZeile).Cells(0).Value
                strId = intPendenzenListeId
            End If
            If x > 1 Then
                strMeldung = "Wollen Sie die Pendenzen mit den IDs ' " & strId
                strMeldung = strMeldung & " ' löschen?"
            Else
                ' For a single row, the confirmation also shows the value of cell 1 next to the
                ' id.
                strMeldung = "Wollen Sie die Pendenz mit der ID/PendenzArt ' " & strId
                strMeldung = strMeldung & " / " & CStr(DataGridPendenzenMit.DisplayLayout.Rows(iZeile).Cells(1).Value)
                strMeldung = strMeldung & " ' löschen?"
            End If
            Select Case MsgBox(strMeldung, MsgBoxStyle.YesNo, "SIEMI")
                Case MsgBoxResult.No
                Case MsgBoxResult.Yes
                    If myDatabase = "MSSQL" Then
                        ' The detail area is cleared before the database update, so it no longer
                        ' shows the record being removed.
                        DatenAnzeigeLoeschen()
                        Dim objConnection As New SqlConnection
                        Dim objCommand As New SqlCommand
                        objConnection.ConnectionString = myConnectionString
                        objConnection.Open()
                        ' Rows are not physically removed: Status is set to '1' for every id in
                        ' the list.
                        strSql = "Update mPendenzenListe Set Status='1' Where PendenzenListeId in (" & strId & ")"
                        Try
                            objCommand.Connection = objConnection
                            objCommand.CommandText = strSql
                            objCommand.ExecuteNonQuery()
                        Catch exc As Exception
                            ' A failed update is only reported. The connection is still closed and
                            ' the grid is still reloaded afterwards.
                            MsgBox("Fehler beim Löschen der Pendenzen: " & exc.Message, MsgBoxStyle.Exclamation, "SIEMI")
                        End Try
                        objConnection.Close()
                        objConnection.Dispose()
                        PopulateDataGridPendenzenMit()
                        Try
                            ' After the reload, the row above the deleted one is selected, e.g.
                            ' deleting row 3 selects row 2. If the first row was deleted (iZeile
                            ' becomes -1) and more than one row existed before, the index moves to
                            ' the last row of the reloaded grid.
                            iZeile -= 1
                            If iZeile < 0 And i > 1 Then iZeile = DataGridPendenzenMit.Rows.Count - 1
                            ' When the index stays negative (a single row existed and was
                            ' deleted), the id is reset to 0 and the New button is disabled.
                            If iZeile >= 0 Then
                                DataGridPendenzenMit.Rows(iZeile).Selected = True
                                DataGridPendenzenMit.Rows(iZeile).Activate()
                                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(iZeile).Cells(0).Value
                                DatenLesen(intPendenzenListeId) : Seite1Frei()
                            Else
                                intPendenzenListeId = 0
                                Seite1Frei()
                                strMode = ""
                                btnNeuSave.Enabled = False
                            End If
                        Catch ex As Exception
                        End Try
                    ElseIf myDatabase = "Pervasive" Then
                        DatenAnzeigeLoeschen()
                    End If
            End Select
        Else
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Collects ids in the same way as the delete handler: a comma list for several selected rows,
    ''' or else the active row's id (row 0 if none is active). It copies those records through
    ''' DatenKopieren and then reloads the Mit grid.
    ''' </summary>
    Private Sub btnCopy1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy1.Click
        Dim strId As String
        Dim i, x, iZeile As Integer
        strId = ""
        i = BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
        If i > 0 Then
            strId = ""
            x = DataGridPendenzenMit.Selected.Rows.Count
            If x > 1 Then
                For j As Short = 0 To i - 1
                    If DataGridPendenzenMit.DisplayLayout.Rows(j).Selected Then
                        strId = strId & CStr(CInt(DataGridPendenzenMit.DisplayLayout.Rows(j).Cells(0).Value)) & ","
                    End If
                Next j
                If strId.Trim.Length > 0 Then strId = Mid(strId, 1, strId.Trim.Length - 1)
            Else
                If DataGridPendenzenMit.Selected.Rows.Count > 0 Then
                    If Not IsNothing(DataGridPendenzenMit.ActiveRow) Then
                        iZeile = DataGridPendenzenMit.ActiveRow.Index
                    End If
                End If
                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows(iZeile).Cells(0).Value
                strId = intPendenzenListeId
            End If
            intPendenzenListeIdNeu = 0 'Flag resetten
            DatenKopieren(strId, Nothing, 0, "") 'strId, Füllzeit, Stunden, Minuten
            PopulateDataGridPendenzenMit()
            DatenAnzeigeLoeschen()
            ' Whatever intPendenzenListeIdNeu holds after the copy and reload becomes the current
            ' id and is highlighted by ZeileMarkierenMit. Resetting it to 0 first keeps an id from
            ' an earlier copy from being reused.
            intPendenzenListeId = intPendenzenListeIdNeu
            ZeileMarkierenMit(intPendenzenListeId)
            Seite1Frei()
        Else
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Resize
        GitterFormatieren()
    End Sub

    ''' <summary>
    ''' Fits each grid into its tab page, keeping the label's offset as a margin on both sides and
    ''' reserving 30 more pixels in height. For example, a page 800 wide with lblKurzz at X=12 gives
    ''' a grid width of 776.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridPendenzenMit.Width = TabPage1.Width - (2 * lblKurzz.Location.X)
        DataGridPendenzenMit.Height = TabPage1.Height - (2 * lblKurzz.Location.Y) - 30
        DataGridPendenzenPro.Width = TabPage2.Width - (2 * lblProjekt.Location.X)
        DataGridPendenzenPro.Height = TabPage2.Height - (2 * lblProjekt.Location.Y) - 30
        DataGridPendenzenAbt.Width = TabPage3.Width - (2 * lbAbtSuche.Location.X)
        DataGridPendenzenAbt.Height = TabPage3.Height - (2 * lbAbtSuche.Location.Y) - 30
    End Sub

    'Diverse
    Private Sub on_enter(ByVal sender As Object, ByVal e As EventArgs) Handles uneDauer.Enter, _
    uneAnzeigeTageVorher.Enter, uneProzentErledigt.Enter, uneAusbAnzTage.Enter, _
    uneWiederholung.Enter, uneJahr.Enter, txtKommentar.Enter, txtBemerkungen.Enter, uneFallNr.Enter
        ' Called late-bound on the sender, so every listed control must expose selectAll.
        ' Selecting the whole content on entry makes typing replace the old value.
        sender.selectAll()
    End Sub

    Private Sub frmRapportePendenzenListe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AnzeigePosAnpassen()
    End Sub

    ''' <summary>
    ''' Selects the whole cell or editor text when edit mode starts; it uses the same late-bound
    ''' call as on_enter.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Splits the status bar into 1/6, 4/6 and 1/6 of the form width, taking 18 off the middle
    ''' part. A 1200-wide form gives 200, 782 and 200. Only the Mit grid is resized here, and it
    ''' sits 30 pixels below lblKurzz, which matches the 30 taken off its height.
    ''' </summary>
    Public Sub AnzeigePosAnpassen()
        ToolStripStatusLabel1.Width = CInt(System.Math.Round(Me.Width / 6))
        ToolStripStatusLabel2.Width = CInt(System.Math.Round(Me.Width / 6 * 4) - 18)
        ToolStripStatusLabel3.Width = CInt(System.Math.Round(Me.Width / 6))
        DataGridPendenzenMit.Width = TabPage1.Width - (2 * lblKurzz.Location.X)
        DataGridPendenzenMit.Height = TabPage1.Height - (2 * lblKurzz.Location.Y) - 30
        DataGridPendenzenMit.Location = New Point(lblKurzz.Location.X, lblKurzz.Location.Y + 30)
    End Sub

    ''' <summary>
    ''' Loads the active (Status '0') short codes of firm gFirma, except ADMIN, in sorted order,
    ''' into three combos. The firm is passed as a parameter. SqlString is a form-level field, so
    ''' this call overwrites it.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim objCommand As New SqlCommand
            Dim objReader As SqlDataReader
            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
            SqlString += " And Status='0' AND Kurzzeichen<>'ADMIN'"
            SqlString += " ORDER BY Kurzzeichen"
            objConnection.ConnectionString = myConnectionString
            objConnection.Open()
            Try
                objCommand.Connection = objConnection
                objCommand.CommandText = SqlString
                objCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                objReader = objCommand.ExecuteReader()
                ' The combos are cleared only after the query has run, so a failing query leaves
                ' their earlier items in place.
                cmbKurzzeichen.Items.Clear()
                cmbSachbearbeiter.Items.Clear()
                cmbVerantwortlicher.Items.Clear()
                ' Only the responsible-person combo gets a leading empty entry, so it alone can be
                ' left blank.
                cmbVerantwortlicher.Items.Add("")
                Do While objReader.Read()
                    ' When gEigeneDaten is set, only the code equal to gKurzz (compared after
                    ' trimming) is added. The user then sees just their own code.
                    If gEigeneDaten Then
                        If objReader.GetString(0).Trim = gKurzz Then
                            cmbKurzzeichen.Items.Add(objReader.GetString(0))
                            cmbSachbearbeiter.Items.Add(objReader.GetString(0))
                            cmbVerantwortlicher.Items.Add(objReader.GetString(0))
                        End If
                    Else
                        cmbKurzzeichen.Items.Add(objReader.GetString(0))
                        cmbSachbearbeiter.Items.Add(objReader.GetString(0))
                        cmbVerantwortlicher.Items.Add(objReader.GetString(0))
                    End If
                Loop
                objReader.Close()
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            objConnection.Close()
            objConnection.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Fills cmbArt with the active item types in sorted order. A leading empty entry lets the type
    ''' be left unset, and the list is cleared only after the query succeeds.
    ''' </summary>
    Private Sub PopulatePendenzArten()
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim objCommand As New SqlCommand
            Dim objReader As SqlDataReader
            SqlString = "SELECT Art from mPendenzArten where "
            SqlString += " Status='0'"
            SqlString += " ORDER BY Art"
            objConnection.ConnectionString = myConnectionString
            objConnection.Open()
            Try
                objCommand.Connection = objConnection
                objCommand.CommandText = SqlString
                objReader = objCommand.ExecuteReader()
                cmbArt.Items.Clear()
                cmbArt.Items.Add("")
                Do While objReader.Read()
                    cmbArt.Items.Add(objReader.GetString(0))
                Loop
                objReader.Close()
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            objConnection.Close()
            objConnection.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub
End Class
