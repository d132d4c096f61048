' Handles the project form's tabs: a project list, a detail page for one project and a list of
' project groups. Switching tabs reloads the page being entered, and a shared row index (gIntRow)
' carries the chosen project from the list into the detail page. The detail page's navigation,
' new, cancel and delete buttons all pick a project code from column 1 of DataGridProjekte and
' hand it to DatenLesen. A two-state button pair (btnNeu1/btnClose1) switches the detail page
' between browsing and entering a new project. The group tab builds its grid lazily on first use
' and sorts it on the server, using the column and direction last clicked in its header.
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlDataReader
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit.MaskInputType
Imports System.Globalization
Imports epmergepdf

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Const STR_FctName As String = "TabControl1_Click"

        ' The selected tab index decides which page is prepared: 0 is the project list, 1 the
        ' detail page and 2 the group list. Each branch also rebinds Escape and Enter to that
        ' page's own close and accept buttons.
        If TabControl1.SelectedIndex = 0 Then
            'frmProjekte
            If FunkStop() Then
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            Me.CancelButton = Me.btnClose
            Me.AcceptButton = Me.btnOK

            ' gIntRow is saved before PopulateDataGrid and restored after it, so the selection
            ' from before the reload is kept whatever the call does to gIntRow.
            intZeilenNr = gIntRow
            PopulateDataGrid()
            gIntAnzahl = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
            gIntRow = intZeilenNr
            ' The remembered row is only used if it still lies inside the reloaded grid. For
            ' example, gIntRow = 5 with 3 rows falls back to row 0, and an empty grid selects
            ' nothing.
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                Me.DataGridProjekte.ActiveRowScrollRegion.ScrollRowIntoView(Me.DataGridProjekte.Rows(gIntRow))
                Me.DataGridProjekte.Rows(gIntRow).Selected = True
            Else
                If gIntAnzahl > 0 Then
                    Me.DataGridProjekte.ActiveRowScrollRegion.ScrollRowIntoView(Me.DataGridProjekte.Rows(0))
                    Me.DataGridProjekte.Rows(0).Selected = True
                End If

            End If
            GitterFormatieren()


        ElseIf TabControl1.SelectedIndex = 1 Then
            'frmProjekte
            Dim strCode As String
            Me.CancelButton = btnClose1
            Me.AcceptButton = btnNeu1
            FelderNeu()
            ' The row count is read again here because the detail page may be opened without first
            ' visiting the list. An index out of range falls back to the first row, and with no
            ' rows at all an empty code is passed on.
            gIntAnzahl = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
            If gIntRow >= 0 And gIntRow < gIntAnzahl Then
                strCode = DataGridProjekte.DisplayLayout.Rows(gIntRow).Cells(1).Value
            Else
                If gIntAnzahl > 0 Then
                    strCode = DataGridProjekte.DisplayLayout.Rows(0).Cells(1).Value
                Else
                    strCode = ""
                End If

            End If
            DatenLesen(strCode)
            ToolStripStatusLabel2.Text = ""
            GitterFormatieren()
            Seite1Sperren()

        ElseIf TabControl1.SelectedIndex = 2 Then
            Me.CancelButton = btnClose2
            Me.AcceptButton = btnNeu2
            ' The group list is only reloaded when FunkStop returns False. The grid formatting and
            ' the window title are applied either way.
            If Not FunkStop() Then
                PopulateProjektGruppen()
                FormatDataGridProjektGruppen()
            End If
            GitterFormatieren()
            Me.Text = gProjektBezeichnungMZ & " bearbeiten"
        End If

    End Sub
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click
        Const STR_FctName As String = "btnPrev1_Click"

        If FunkStop() Then
            Exit Sub
        End If

        Dim strB As String
        Dim intI, intA As Integer

        ' The current code is trimmed and upper-cased before it is matched against column 1 of
        ' each grid row. When the match is row r > 0, the code of row r - 1 is loaded. For codes
        ' A, B, C and text "B", row 1 matches and "A" is loaded. On the first row, or when nothing
        ' matches, the current code is loaded again.
        strB = Me.txtProCode.Text.Trim.ToUpper
        intA = DataGridProjekte.Rows.Count - 1
        For intI = 0 To intA
            If DataGridProjekte.DisplayLayout.Rows(intI).Cells(1).Value = strB Then
                If intI > 0 Then
                    strB = DataGridProjekte.DisplayLayout.Rows(intI - 1).Cells(1).Value
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next
        DatenLesen(strB)

        ' gIntRow is stepped back on its own, separately from the search above, and it stops at 0.
        If gIntRow <> 0 Then gIntRow = gIntRow - 1

    End Sub

    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Const STR_FctName As String = "btnNext1_Click"

        If FunkStop() Then
            Exit Sub
        End If

        Dim strB As String
        Dim intI, intA, intB As Integer

        strB = Me.txtProCode.Text.Trim.ToUpper
        ' intA is the row count, so the last index is intA - 1. With 3 rows and a match on index 2
        ' there is no next row, and the same code is reloaded.
        intA = DataGridProjekte.Rows.Count
        intB = intA - 1
        For intI = 0 To intB
            If DataGridProjekte.DisplayLayout.Rows(intI).Cells(1).Value = strB Then
                If intI < intA - 1 Then
                    strB = DataGridProjekte.DisplayLayout.Rows(intI + 1).Cells(1).Value
                    Exit For
                Else
                    Exit For
                End If
            End If
        Next
        DatenLesen(strB)

        ' gIntRow moves forward independently of the search, and it stops at the last index.
        If gIntRow <> intA - 1 Then gIntRow = gIntRow + 1

    End Sub

    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
        Const STR_FctName As String = "btnFirst1_Click"

        If FunkStop() Then
            Exit Sub
        End If

        Dim strB As String
        strB = ""
        ' On an empty grid an empty code is passed to DatenLesen.
        If DataGridProjekte.Rows.Count > 0 Then strB = DataGridProjekte.DisplayLayout.Rows(0).Cells(1).Value
        DatenLesen(strB)
        gIntRow = 0

    End Sub

    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        Const STR_FctName As String = "btnLast1_Click"

        If FunkStop() Then
            Exit Sub
        End If

        Dim strB As String
        Dim intA As Integer

        intA = DataGridProjekte.Rows.Count
        If intA > 0 Then
            'Grid ist nicht leer
            strB = DataGridProjekte.DisplayLayout.Rows(intA - 1).Cells(1).Value
        Else
            strB = ""
        End If

        DatenLesen(strB)
        ' On an empty grid this sets gIntRow to -1, which TabControl1_Click treats as out of
        ' range.
        gIntRow = intA - 1
    End Sub

    Private Sub btnAdresse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdresse.Click
        Const STR_FctName As String = "btnAdresse_Click"

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim myFrm As New frmAdressen
        myFrm.TopMost = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' gWoher is set before the address dialog opens, so the dialog can tell it was called from
        ' here.
        gWoher = "Projekte"

        ' Only an OK result takes over the chosen address id and marks the detail page as changed.
        ' The form is disposed explicitly because a form shown with ShowDialog is not disposed
        ' when it closes.
        If myFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Seite1Geaendert()
            intAdressenId = myFrm.intAdressenId
            Me.lblAdresse.Text = AdressenLesen(intAdressenId, True, False, False)
        End If
        myFrm.Dispose()
    End Sub

    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        Const STR_FctName As String = "btnProGru_Click"

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim MyForm As New frmProjektGruppen
        ' The current group string is passed into the picker and only replaced by the picker's
        ' value on OK. The group list is then reloaded from that value.
        MyForm.strPProGru = strProGru

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If MyForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            strProGru = MyForm.strPProGru
            ProjektGruppenLesen(strProGru)
            Seite1Geaendert()
        End If
        MyForm.Dispose()
    End Sub

    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click
        Const STR_FctName As String = "btnClose1_Click"

        ' The button text doubles as the mode flag. btnNeu1_Click sets it to "Abbrechen" while a
        ' new project is being entered. Cancelling locks the page again and reloads the project
        ' that was shown before entry began, whose code is held in strProjekteCodeAlt.
        If Me.btnClose1.Text = "Abbrechen" Then
            'Funktionsabbruch
            Seite1Sperren()
            DatenLesen(strProjekteCodeAlt)
        Else
            Me.Close()
        End If

    End Sub

    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Const STR_FctName As String = "btnDelete1_Click"
        Dim strSqlString As String
        Dim strReturn As String
        Dim strXCode As String
        Dim bolFehler As Boolean
        Dim intZeile As Integer = -1
        Dim intAnz As Integer

        ' On "Seite1" the code to delete comes from the grid's active row, otherwise from the code
        ' box. Without a selected active row intZeile stays -1, and the first grid row, if any,
        ' becomes the candidate.
        If strTabWoher = "Seite1" Then
            ' intAnz is the number of bound rows, and it is used only to decide whether row 0 can
            ' serve as a fallback.
            intAnz = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
            If DataGridProjekte.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridProjekte.ActiveRow) Then
                    intZeile = DataGridProjekte.ActiveRow.Index
                End If
            End If
            If intZeile < 0 Then
                If intAnz > 0 Then
                    intZeile = 0
                Else
                    MsgBox("Bitte zuerst ein " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                    Exit Sub
                End If
            End If
            strXCode = DataGridProjekte.DisplayLayout.Rows(intZeile).Cells(1).Value
        Else
            strXCode = Me.txtProCode.Text.Trim
        End If

        ' The delete only goes ahead when ProjekteIdLesen returns an id greater than 0 for the
        ' code. Any other result shows the not-found message.
        intProjekteId = ProjekteIdLesen(strXCode)
        If intProjekteId > 0 Then
            If MsgBox("Soll '" & strXCode & "' definitiv gelöscht werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

                'Prüfen, ob Projekte in Rapporten existieren
                strSqlString = "SELECT RapporteId, ProjekteId from mRapporte where ProjekteId  = " & intProjekteId

                Dim mySqlConnectionXB As New SqlConnection()
                Dim cmdSX As New SqlCommand
                Dim myCmdXB As New SqlCommand()
                mySqlConnectionXB.ConnectionString = myConnectionString
                mySqlConnectionXB.Open()
                myCmdXB.Connection = mySqlConnectionXB
                myCmdXB.CommandText = strSqlString
                ' ExecuteScalar returns the first column of the first row, here a report id. When
                ' there is no row it returns Nothing, which does not compare as greater than 0.
                ' Any use in reports stops the delete before anything is removed.
                If myCmdXB.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox(gProjektBezeichnungEZ & " wird in den Rapporten noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    mySqlConnectionXB.Close()
                    Exit Sub
                End If

                'Prüfen, ob Projekte in Rechnungen existieren
                Dim cmdX As New SqlCommand
                strSqlString = "SELECT FakturenId, ProjekteId from mRechnung where ProjekteId  = " & intProjekteId
                cmdX.Connection = mySqlConnectionXB
                cmdX.CommandText = strSqlString
                ' The same usage check is made against invoices. The project cannot be deleted
                ' while it is still used there.
                If cmdX.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox(gProjektBezeichnungEZ & " wird in den Rechnungen noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    mySqlConnectionXB.Close()
                    Exit Sub
                End If

                'Prüfen, ob Projekte in Pendenzen existieren
                Dim cmdY As New SqlCommand
                strSqlString = "SELECT ProjekteId from mPendenzenliste where ProjekteId  = " & intProjekteId
                cmdY.Connection = mySqlConnectionXB
                cmdY.CommandText = strSqlString
                ' The same usage check is made against the open-items list. Only after all three
                ' checks pass are the dependent rows deleted.
                If cmdY.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox(gProjektBezeichnungEZ & " wird in Pendenzen noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    mySqlConnectionXB.Close()
                    Exit Sub
                End If

                'ProjekteLeistungen löschen

                Dim cmdd As New SqlCommand
                strSqlString = "SELECT ProjekteLeistungenId,ProjekteId from mProjekteLeistungen where ProjekteId  = " & intProjekteId

                cmdd.Connection = mySqlConnectionXB
                cmdd.CommandText = strSqlString
                ' The project's service rows are deleted first, limited to the current company
                ' (gFirma). If that delete fails, a message is shown but the method continues.
                If cmdd.ExecuteScalar > 0 Then
                    ' Dieses ProjekteLeistung hat Dateien

                    Dim cmdi As New SqlCommand
                    strSqlString = "DELETE FROM mProjekteLeistungen Where ProjekteId = " & intProjekteId & " AND FirmaId = " & gFirma
                    Try
                        cmdi.Connection = mySqlConnectionXB
                        cmdi.CommandText = strSqlString
                        cmdi.ExecuteNonQuery()
                    Catch myE As Exception
                        MsgBox("Fehler beim Löschen der " & gProjektBezeichnungEZ & "leistungen: " & myE.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try

                End If

                'ProjekteMitarbeiter löschen

                cmdd.Connection = mySqlConnectionXB
                strSqlString = "SELECT ProjekteMitarbeiterId,ProjekteId from mProjekteMitarbeiter where ProjekteId  = " & intProjekteId

                cmdd.Connection = mySqlConnectionXB
                cmdd.CommandText = strSqlString
                ' The employee rows are removed in the same way. An error here also only shows a
                ' message and the project delete still follows.
                If cmdd.ExecuteScalar > 0 Then
                    ' Dieser ProjekteMitarbeiter hat Dateien

                    Dim cmdi As New SqlCommand
                    strSqlString = "DELETE FROM mProjekteMitarbeiter Where ProjekteId = " & intProjekteId & " AND FirmaId = " & gFirma
                    Try
                        cmdi.Connection = mySqlConnectionXB
                        cmdi.CommandText = strSqlString
                        cmdi.ExecuteNonQuery()
                    Catch myE As Exception
                        MsgBox("Fehler beim Löschen der " & gProjektBezeichnungEZ & "leistungen: " & myE.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try

                End If

                ' The project row itself is deleted, scoped to gFirma. A failure here closes the
                ' connection and ends the method, so no neighbouring record is loaded.
                strSqlString = "DELETE FROM mProjekte Where ProjekteId = " & intProjekteId & " AND FirmaId = " & gFirma
                Try
                    cmdSX.Connection = mySqlConnectionXB
                    cmdSX.CommandText = strSqlString
                    cmdSX.ExecuteNonQuery()
                Catch myE As Exception
                    MsgBox(myE.Message, MsgBoxStyle.Critical, "SIEMI")
                    mySqlConnectionXB.Close()
                    Exit Sub
                End Try

                ' After the form is cleared, a neighbouring project is loaded: the nearest code
                ' below the deleted one, or else the nearest one above it. For codes A, B, C,
                ' deleting B loads A and deleting A loads B. If the deleted code was the last one,
                ' nothing is loaded.
                FelderNeu()
                Try
                    strSqlString = "SELECT ProjekteCode From mProjekte Where FirmaId = @FirmaId AND ProjekteCode < @ProjekteCode order by ProjekteCode desc"
                    cmdSX.Connection = mySqlConnectionXB
                    cmdSX.CommandText = strSqlString
                    cmdSX.Parameters.AddWithValue("@ProjekteCode", strXCode)
                    cmdSX.Parameters.AddWithValue("@FirmaId", gFirma)
                    Dim myReader00 As SqlDataReader
                    myReader00 = cmdSX.ExecuteReader()
                    If myReader00.HasRows Then
                        bolFehler = False
                        While myReader00.Read()
                            strXCode = myReader00.GetString(0)
                            bolFehler = True
                            Exit While
                        End While
                        If bolFehler = True Then
                            DatenLesen(strXCode)
                        End If
                    Else
                        ' The first reader is closed before cmdSY runs because a connection allows
                        ' only one open data reader unless multiple active result sets are
                        ' enabled.
                        myReader00.Close()
                        Dim cmdSY As New SqlCommand
                        strSqlString = "SELECT ProjekteCode From mProjekte Where FirmaId = @FirmaId AND ProjekteCode > @ProjekteCode order by ProjekteCode"
                        cmdSY.Connection = mySqlConnectionXB
                        cmdSY.CommandText = strSqlString
                        cmdSY.Parameters.AddWithValue("@ProjekteCode", strXCode)
                        cmdSY.Parameters.AddWithValue("@FirmaId", gFirma)
                        myReader00 = cmdSY.ExecuteReader()
                        bolFehler = False
                        ' The loop condition stops after the first row, so only the smallest
                        ' higher code is taken.
                        While bolFehler = False And myReader00.Read()
                            strXCode = myReader00.GetString(0)
                            bolFehler = True
                        End While
                        If bolFehler = True Then
                            DatenLesen(strXCode)
                        End If
                    End If
                Catch myE As Exception
                    MsgBox(myE.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                ' Closing the connection also ends the reader left open in the lower-code branch.
                ' The page is then locked and the busy cursor reset. On the early exits above the
                ' cursor is not reset.
                mySqlConnectionXB.Close()
                Seite1Sperren()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End If

        Else
            MsgBox(gProjektBezeichnungEZ & " nicht gefunden!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

    End Sub

    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        Const STR_FctName As String = "btnNeu1_Click"

        ' The button text selects the action. "Speichern" saves the record, and any other text
        ' starts entry of a new project.
        If Me.btnNeu1.Text = "Speichern" Then
            ' If the save fails, the page stays in entry mode and the detail tab is shown again.
            If DatenSpeichern() = True Then
                'Funktionsabschluss
                Seite1Sperren()
                strModeP = ""

            Else
                'Fehler beim Speichern
                TabControl1.SelectedTab = TabPage2
            End If
        Else
            'Funktionsstart
            strProjekteCodeAlt = Me.txtProCode.Text.Trim
            strProjekteCodeMut = ""
            intProjekteId = 0
            FelderNeu()

            strModeP = "Neu"
            Me.btnNeu1.Text = "Speichern"
            Me.btnClose1.Text = "Abbrechen"
            ' Delete and all four navigation buttons are disabled, so no other record can be
            ' loaded over the unsaved entry.
            Me.btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False

            ToolTip1.SetToolTip(Me.btnNeu1, gProjektBezeichnungEZ & " speichern")
            ToolTip1.SetToolTip(Me.btnClose1, "Erfassung abbrechen")
            Me.txtProCode.Focus()

        End If

    End Sub

    Private Sub FelderNeu()

        ' The fields are reset while bolChange is False. It is set back to True before umeDatMut
        ' is cleared, so only that last reset happens with the flag on.
        bolChange = False

        Me.txtProCode.Text = ""
        Me.txtProNr.Text = ""
        Me.txtPersKonto.Text = "0"
        Me.txtFibu.Text = "0"
        Me.txtBemerkung1.Text = ""
        Me.txtBemerkung2.Text = ""
        Me.txtBemerkung3.Text = ""
        Me.txtBemerkung4.Text = ""
        Me.txtBemerkung5.Text = ""
        Me.txtBemerkung6.Text = ""
        Me.txtRapZusatz.Text = ""
        Me.cmbMitarbeiter.Text = ""
        Me.cmbAbteilung.Text = ""
        cmbAnsatz.Text = "1"
        ' The amount fields are filled through fncSetFormatControl rather than with a plain "0",
        ' so they get the same formatting as values loaded from the database.
        Me.txtAnsatzBetrag.Text = fncSetFormatControl("0")
        Me.txtBudget.Text = fncSetFormatControl("0")
        Me.txtBudgetStd.Text = fncSetFormatControl("0")
        Me.txtLimite.Text = fncSetFormatControl("0")
        Me.txtLimiteStd.Text = fncSetFormatControl("0")
        Me.cmbLeistungenGruppen.SelectedIndex = -1
        Me.cmbWaehrung.Text = ""
        Me.cbKeineMWST.Checked = False

        Me.cbProjektGesperrt.Checked = False
        Me.txtRabattRechnungen.Text = fncSetFormatControl("0")
        Me.txtRabattLeistungen.Text = fncSetFormatControl("0")

        ' Address id 0 and an empty group string mean nothing is selected. The list boxes are
        ' emptied along with them.
        intAdressenId = 0
        lblAdresse.Text = ""

        Me.lbProjektGruppen.Items.Clear()
        strProGru = ""
        Me.lbProjektLeistungen.Items.Clear()
        Me.lbProjektMitarbeiter.Items.Clear()

        bolChange = True
        Me.umeDatMut.Value = Nothing

        Me.Text = gProjektBezeichnungMZ & " bearbeiten"

    End Sub

    '---------------------
    ' Projekte Gruppen
    '---------------------
    Private Sub FormatDataGridProjektGruppen()
        Const STR_FctName As String = "FormatDataGridProjektGruppen"

        With DataGridProjektGruppen
            ' The column indexes follow the SELECT order in SqlStringProjektGruppen: id, code,
            ' description. The check skips formatting while the grid has no columns yet, before
            ' its first fill.
            If DataGridProjektGruppen.ColumnCount > 0 Then
                .Columns(0).Visible = False 'ProjekteGruppenId
                .Columns(1).HeaderText = "Code"
                .Columns(1).Width = 80
                .Columns(2).HeaderText = "Beschreibung"
                .Columns(2).Width = 400
            End If
        End With

    End Sub

    Private Sub DataGridProjektGruppen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A double-click opens the selected group for editing only when gSIEMIStation is False.
        If Not gSIEMIStation Then
            btnChange2_Click(sender, e)
        End If

    End Sub

    Private Sub DataGridProjektGruppen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Const STR_FctName As String = "DataGridProjektGruppen_MouseDown"

        Dim hti = DataGridProjektGruppen.HitTest(e.X, e.Y)

        ' A click on a column header only records the column index and a direction, and the grid
        ' is not requeried here. The values take effect the next time SqlStringProjektGruppen
        ' builds its ORDER BY. A grid with no sort or a descending sort gives ASC, and an
        ' ascending sort gives DESC.
        If hti.Type = DataGridViewHitTestType.ColumnHeader Then
            intSortExpression2 = CShort(hti.ColumnIndex)
            If DataGridProjektGruppen.SortOrder = System.Windows.Forms.SortOrder.None Then
                strSortDirection2 = "ASC"
            Else
                If DataGridProjektGruppen.SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                    strSortDirection2 = "DESC"
                Else
                    strSortDirection2 = "ASC"
                End If
            End If
        End If

    End Sub

    Private Sub PopulateProjektGruppen()
        Const STR_FctName As String = "PopulateProjektGruppen"

        ' The one-time setup runs only on the first call, guarded by bolFormatProjektGruppen.
        ' Without the guard each call would add the grid again and attach the handlers again, so a
        ' double-click would open the editor more than once.
        If bolFormatProjektGruppen = False Then
            TabPage3.Select()
            TabPage3.Controls.Add(DataGridProjektGruppen)

            ' The grid is sized from lblCode2's position and placed 30 pixels below the label. For
            ' example, with a tab 600 wide and the label at X = 10, the grid is 580 wide.
            DataGridProjektGruppen.Width = TabPage3.Width - 2 * lblCode2.Location.X
            DataGridProjektGruppen.Height = TabPage3.Height - 2 * lblCode2.Location.Y - 30
            DataGridProjektGruppen.Location = New System.Drawing.Point(lblCode2.Location.X, lblCode2.Location.Y + 30)


            DataGridFormatieren(DataGridProjektGruppen)
            ' Zum Öffnen des Details
            AddHandler DataGridProjektGruppen.DoubleClick, AddressOf DataGridProjektGruppen_DoubleClick
            AddHandler DataGridProjektGruppen.MouseDown, AddressOf DataGridProjektGruppen_MouseDown

            DataGridProjektGruppen.Show()
            ' The first load is sorted ascending by column 0, which SqlStringProjektGruppen treats
            ' as a sort by Code.
            intSortExpression2 = 0
            strSortDirection2 = "ASC"
            bolFormatProjektGruppen = True
        End If

        txtSucheCode.Text = fncText(txtSucheCode.Text)

        Dim mySqlConnection As New SqlConnection()
        mySqlConnection.ConnectionString = myConnectionString
        mySqlConnection.Open()

        Dim aDataAdapter As SqlDataAdapter
        SqlString = SqlStringProjektGruppen()

        aDataAdapter = New SqlDataAdapter

        aDataAdapter = CreateSqlDataAdapter(mySqlConnection)
        aDataAdapter.SelectCommand.CommandText = SqlString
        ' The @SucheCode parameter is added only when the SQL contains it, which is when the
        ' trimmed search text is not empty. This must match the condition in
        ' SqlStringProjektGruppen.
        If Me.txtSucheCode.Text.Trim.Length > 0 Then
            aDataAdapter.SelectCommand.Parameters.AddWithValue("@SucheCode", Me.txtSucheCode.Text.Trim)
        End If
        aDataAdapter.SelectCommand.ExecuteReader()
        aDataAdapter.SelectCommand.Connection.Close()

        Dim aTable As New DataTable
        aTable.Locale = CultureInfo.InvariantCulture
        ' Fill opens the closed connection itself, runs the query and returns the number of rows
        ' it loaded. That count drives the singular or plural status text.
        Dim inty As Integer = aDataAdapter.Fill(aTable)
        DataGridProjektGruppen.DataSource = aTable

        If inty = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf inty > 1 Then
            ToolStripStatusLabel2.Text = CStr(inty) & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = CStr(inty) & " Eintrag gefunden"
        End If

        mySqlConnection.Close()

        FormatDataGridProjektGruppen()

    End Sub

    ''' <summary>
    ''' Besides returning the SQL, this also assigns it to the shared SqlString field. The search is
    ''' a prefix match, so "AB" finds "AB1" and "ABC". Sort column 2 orders by Beschreibung, and
    ''' every other index, including the hidden id column 0, orders by Code.
    ''' </summary>
    Private Function SqlStringProjektGruppen() As String
        Const STR_FctName As String = "SqlStringProjektGruppen"

        SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "

        SqlString &= "FirmaID = " & gFirma

        If Me.txtSucheCode.Text.Trim.Length > 0 Then
            SqlString &= " And Code like @SucheCode + '%'"
        End If

        Select Case intSortExpression2
            Case 1
                SqlString &= " Order By Code " & strSortDirection2
            Case 2
                SqlString &= " Order By Beschreibung " & strSortDirection2
            Case Else
                SqlString &= " Order By Code " & strSortDirection2
        End Select

        Return SqlString

    End Function

    Private Sub btnNeu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu2.Click
        Const STR_FctName As String = "btnNeu2_Click"

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim strCode As String
        ' The group editor is opened in new mode with an empty code and cleared fields. Its code
        ' field is enabled only here, not when an existing group is changed.
        Dim MyForm As New frmProjekteGruppen
        MyForm.TopMost = True
        MyForm.Text = gProjektBezeichnungEZ & "gruppe bearbeiten"
        MyForm.strCode = ""
        MyForm.ToolStripStatusLabel1.Text = "Neu"
        MyForm.DatenLoeschen()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        MyForm.txtStelle.Enabled = True

        ' After OK the list is reloaded, and the row whose code the dialog returns is selected.
        If MyForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            PopulateProjektGruppen()
            strCode = MyForm.strCode
            ZeileMarkierenProjektGruppen(strCode)
        End If

        MyForm.Dispose()
    End Sub

    Private Sub btnChange2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange2.Click
        Const STR_FctName As String = "btnChange2_Click"
        Dim strCode As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        ' CurrentCellAddress.Y is -1 when the grid has no current cell, and then nothing happens.
        Dim iRow As Integer = DataGridProjektGruppen.CurrentCellAddress.Y
        If iRow >= 0 Then
            Dim myFrm As New frmProjekteGruppen
            myFrm.Text = gProjektBezeichnungEZ & "gruppe bearbeiten"
            ' The code is taken from column 1 of the current row and loaded into the editor before
            ' the dialog opens. After OK the list is reloaded and the same code is selected again.
            strCode = DataGridProjektGruppen.Item(1, iRow).Value
            myFrm.strCode = strCode
            myFrm.ToolStripStatusLabel1.Text = "Ändern"
            myFrm.DatenLesen()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            If myFrm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                PopulateProjektGruppen()
                ZeileMarkierenProjektGruppen(strCode)
            End If

            myFrm.Dispose()
        End If

    End Sub

End Class
