' Partial form logic for the report overview: it tracks grid sorting, refreshes the detail area
' for the current entry, fills the employee lists, and copies or deletes the selected report
' entries. It also switches between the entry and evaluation tabs, changes the entry type and
' marks rows by report ID. The flows share form state. rb_Click sets strRapportArt1/2 and
' gFakturenArt before PopulateDataGrid reloads the grid, and SaldoHeute later reads gFakturenArt.
' Copy and delete both gather IDs from column 0 of the selected grid rows, change the data, reload
' the grid, then call ZeileMarkieren, DatenAnzeigen, SeiteFrei and AnzeigeTagessaldo in that
' order. bolChange is held False around reloads and set True again afterwards.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Shared

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stores the sort state of band 0. intSortExpression gets the index of the first sorted
    ''' column, and strSortDirection gets "1" for ascending or "2" for any other indicator.
    ''' </summary>
    Private Sub DataGridRapport_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns Then
            Dim objSortColumns As SortedColumnsCollection = DataGridRapport.DisplayLayout.Bands(0).SortedColumns
            If objSortColumns.Count > 0 Then
                ' Only the first sorted column is kept; any further sort columns are ignored.
                intSortExpression = objSortColumns(0).Index
                If DataGridRapport.DisplayLayout.Bands(0).Columns.Item(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the current entry through DatenLesen first, because every later step (weekday, project
    ''' info, the status labels) depends on the values it loads.
    ''' </summary>
    Private Sub DatenAnzeigen()
        Dim myDate As Date
        DatenLesen()

        myDate = dtpRapDat.Value
        dtpRapDat.Value = myDate
        ' DayOfWeek is passed as-is to WochenTag, so the label follows the date picker.
        lblTag.Text = WochenTag(myDate.DayOfWeek)
        ' The menu toggle chooses between full and short project info. Neither is loaded when no
        ' project code is entered.
        If Me.mnuProInfoAusEin.Checked Then
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                ProInfoEinlesen(cmbProjekteCode.Text.Trim)
            End If
        Else
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
            End If
        End If
        If mnuProVorschau.Checked Then
            LetzteProjektLeistungenAnzeigen(ProjekteIdLesen(cmbProjekteCode.Text.Trim))
        End If
        ' Puts the form back into browse mode: no edit mode, the button offers "&Neu" (Alt+N
        ' accelerator), and quit is disabled.
        strMode = ""
        btnNeuSave.Text = "&Neu"
        btnNeuSave.Enabled = True
        btnQuit.Enabled = False
        ' The invoiced label takes precedence. Only when neither invoiced nor Visum1 is set are
        ' both labels hidden and AnzeigeWennStdEinAus called. If the entry is invoiced,
        ' lblVisum1abgegeben keeps its previous visibility.
        If bolFakturiert Then
            lblFakturiert.Visible = True
        Else
            If bolVisum1abgegeben Then
                lblVisum1abgegeben.Visible = True
            Else
                lblFakturiert.Visible = False
                lblVisum1abgegeben.Visible = False
                AnzeigeWennStdEinAus()
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Fills both employee combo boxes with the short codes of one firm. Only rows with Status '0'
    ''' are read, ADMIN is excluded, and the codes are sorted.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim sqlcn As New SqlConnection
            Dim sqlcd As New SqlCommand
            Dim sqlrd As SqlDataReader

            SqlString = "Select Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
            SqlString = SqlString & " And Status='0' AND Kurzzeichen<>'ADMIN'"
            SqlString = SqlString & " ORDER BY Kurzzeichen"

            sqlcn.ConnectionString = myConnectionString
            sqlcn.Open()

            Try
                sqlcd.Connection = sqlcn
                sqlcd.CommandText = SqlString
                ' gFirma is bound as a parameter, not concatenated into the SQL text.
                sqlcd.Parameters.AddWithValue("@FirmaId", gFirma)

                sqlrd = sqlcd.ExecuteReader

                ' The combos are cleared only after ExecuteReader succeeds, so a failing query
                ' leaves their old contents in place.
                cmbKurzzeichen.Items.Clear()
                cmbKurzzeichen1.Items.Clear()

                While sqlrd.Read

                    ' When gEigeneDaten is set, only the code equal to strKurzzRapErf (after
                    ' trimming) is added, so each combo ends up with at most that one user.
                    If gEigeneDaten Then
                        If sqlrd.GetString(0).Trim = strKurzzRapErf Then
                            cmbKurzzeichen.Items.Add(sqlrd.GetString(0))
                            cmbKurzzeichen1.Items.Add(sqlrd.GetString(0))
                        End If
                    Else
                        cmbKurzzeichen.Items.Add(sqlrd.GetString(0))
                        cmbKurzzeichen1.Items.Add(sqlrd.GetString(0))
                    End If

                End While
                sqlrd.Close()


            Catch objException As Exception
                ' Errors are only shown in a message box. The connection is still closed
                ' afterwards, because Close sits outside the Try.
                MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlcn.Close()
            sqlcn.Dispose()

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' When leaving the report number field, the detail area is cleared, and a zero number is
    ''' rejected. The value is reset to 1 and focus returns to the field. Otherwise focus moves on
    ''' to btnQuit.
    ''' </summary>
    Private Sub uneRapNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.Leave
        If bolFertig Then
            DatenAnzeigeLoeschen()
            If uneRapNr.Value = 0 Then
                MsgBox("Bitte Rapport-Nr. eingeben", MsgBoxStyle.Exclamation, "SIEMI")
                uneRapNr.Value = 1
                uneRapNr.Focus()
            Else
                btnQuit.Focus()
            End If
        End If
        ' The tab index is read late-bound from sender and recorded even when bolFertig is False.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Switching employee reloads everything for that code. bolChange is False during the reload
    ''' and set True only after StdAnsMitLesen.
    ''' </summary>
    Private Sub cmbKurzzeichen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKurzzeichen.SelectionChanged
        If bolFertig Then
            Cursor.Current = Cursors.AppStarting

            bolChange = False
            DatenAnzeigeLoeschen()
            ' RapporteNrLesen is called with the type pair "0","1", the same codes rb_Click uses
            ' for the Rapport type. If it yields 0, RapportNummerSetzen supplies a number instead.
            uneRapNr.Value = RapporteNrLesen(cmbKurzzeichen.Text, "0", "1")
            If uneRapNr.Value = 0 Then
                uneRapNr.Value = RapportNummerSetzen(cmbKurzzeichen.Text)
            End If

            PopulateDataGrid()
            ' gRapporteKurzz is updated after PopulateDataGrid, so the grid load does not see the
            ' new value here.
            gRapporteKurzz = cmbKurzzeichen.Text.Trim

            StdAnsMitLesen(gRapporteKurzz)
            bolChange = True
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Copying requires gStatus below 8. It builds a comma list of the selected report IDs from
    ''' column 0, then opens the copy dialog with the current employee as both source and target.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        If gStatus < 8 Then
            Dim strRapporte As String = ""
            Dim scrollPos As Integer = DataGridRapport.ActiveRowScrollRegion.ScrollPosition
            Dim i, j, k, l, intRows As Integer
            bolChange = False
            ' i is the row count of the bound list; it limits the loops over DisplayLayout.Rows.
            i = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
            If i > 0 Then
                j = DataGridRapport.ActiveRow.Index
                If j >= 0 And j < i Then
                    l = DataGridRapport.Selected.Rows.Count
                    ' With several rows selected, intRows keeps the ID of the first selected row
                    ' in grid order, not a row index. Example: selected IDs 12 and 15 give
                    ' "12,15," and the trailing comma is then cut to "12,15".
                    If l > 1 Then
                        For k = 0 To i - 1
                            If DataGridRapport.DisplayLayout.Rows(k).Selected = True Then
                                If intRows = 0 Then
                                    intRows = CInt(DataGridRapport.DisplayLayout.Rows(k).Cells(0).Value)
                                End If
                                strRapporte = strRapporte & CStr(DataGridRapport.DisplayLayout.Rows(k).Cells(0).Value) & ","
                            End If
                        Next
                        If strRapporte.Trim.Length > 0 Then
                            ' Mid drops the last character, which is the trailing comma added in
                            ' the loop.
                            strRapporte = Mid(strRapporte, 1, strRapporte.Trim.Length - 1)
                        End If
                    ElseIf l = 1 Then
                        ' With a single selection, the list is just that row's ID. If nothing is
                        ' selected (l = 0), strRapporte stays empty and intRows stays 0.
                        For k = 0 To i - 1
                            If DataGridRapport.DisplayLayout.Rows(k).Selected = True Then
                                intRows = CInt(DataGridRapport.DisplayLayout.Rows(k).Cells(0).Value)
                                Exit For
                            End If
                        Next
                        strRapporte = CStr(intRows)
                    End If
                    gRapporteNr = CStr(Me.uneRapNr.Value)
                    gRapporteKurzz = cmbKurzzeichen.Text.Trim
                    
                    Dim intCount As New frmRapporteAuswahlKopieren
                    intCount.strRapporteIds = strRapporte
                    ' intArt follows the type radio: 1 = Rapport, 2 = Aufgaben, 3 = Budget.
                    If rbRapport.Checked Then
                        intCount.intArt = 1
                    ElseIf rbAufgaben.Checked Then
                        intCount.intArt = 2
                    Else
                        intCount.intArt = 3
                    End If
                    intCount.txtVonMit.Text = cmbKurzzeichen.Text
                    intCount.cmbNachMit.Text = cmbKurzzeichen.Text
                    ' The dialog's fields and ID list must be set before PopulateDaten, which runs
                    ' before ShowDialog.
                    intCount.PopulateDaten()
                    Cursor.Current = Cursors.Default
                    ' The grid is reloaded only when the dialog returns OK. The dialog is disposed
                    ' in either case.
                    If intCount.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        DatenAnzeigeLoeschen()
                        PopulateDataGrid()
                    End If
                    intCount.Dispose()
                End If
                ' Re-marks the first copied source entry by its ID. With intRows = 0,
                ' ZeileMarkieren falls back to selecting the first row.
                gRapporteId = intRows
                ZeileMarkieren(gRapporteId)
                DatenAnzeigen()
                SeiteFrei()
                AnzeigeTagessaldo()
            End If
            bolChange = True
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Sie haben keine Rechte zum Kopieren der Leistungen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected report entries after a lock check and a confirmation. Attachments are
    ''' removed first, then the report rows. The grid is then reloaded and a neighbouring row is
    ''' reselected.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        Dim strSql As String
        Dim sqlrd As SqlDataReader
        Dim i, j, intRows, intRowsCount, intPrevRapId, scrollPos As Integer
        Dim k As Int16
        Dim strMessage As String = ""
        Dim strRapporte As String = ""
        Dim bolNotChange As Boolean = False
        Dim strAnhangIDs As String = ""

        scrollPos = DataGridRapport.ActiveRowScrollRegion.ScrollPosition

        i = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If i > 0 Then
            strRapporte = ""
            ' in aktuelle Zeilennummer holen
            j = DataGridRapport.Selected.Rows.Count
            ' Multi-selection: intRows takes the active row's grid index, not an ID. Each selected
            ' row's date (cell 1) and Visum1 flag (cell 18, DBNull counted as False) are checked.
            If j > 1 Then
                For k = 0 To i - 1
                    If DataGridRapport.DisplayLayout.Rows(k).Selected = True Then
                        If intRows = 0 Then
                            intRows = Me.DataGridRapport.ActiveRow.Index
                        End If
                        strRapporte = strRapporte & CStr(DataGridRapport.DisplayLayout.Rows(k).Cells(0).Value) & ","
                        Dim dtRapDat As Date = CDate(DataGridRapport.DisplayLayout.Rows(k).Cells(1).Value)
                        If IsDBNull(DataGridRapport.DisplayLayout.Rows(k).Cells(18).Value) Then
                            bolVisum1abgegeben = False
                        Else
                            bolVisum1abgegeben = CBool(DataGridRapport.DisplayLayout.Rows(k).Cells(18).Value)
                        End If
                        ' An entry is locked when its date lies before gSIEMISperrenBis or its
                        ' Visum1 flag is set. The lock blocks deletion only for users with gStatus
                        ' above 2. One locked row blocks the whole batch.
                        If dtRapDat < gSIEMISperrenBis Or bolVisum1abgegeben Then
                            If gStatus > 2 Then
                                bolNotChange = True
                            End If
                        End If
                    End If
                Next
                If strRapporte.Trim.Length > 0 Then
                    strRapporte = Mid(strRapporte, 1, strRapporte.Trim.Length - 1)
                End If
            Else
                ' Single selection: intRows is the grid index, intRowsCount the report ID, and
                ' intPrevRapId the ID of the row above, or -1 for the top row. intPrevRapId is
                ' used after the reload to re-mark that row.
                For k = 0 To i - 1
                    If DataGridRapport.DisplayLayout.Rows(k).Selected = True Then
                        intRows = k
                        intRowsCount = CInt(DataGridRapport.DisplayLayout.Rows(k).Cells(0).Value)
                        If k > 0 Then
                            intPrevRapId = CInt(DataGridRapport.DisplayLayout.Rows(k - 1).Cells(0).Value)
                        Else
                            intPrevRapId = -1
                        End If
                        Exit For
                    End If
                Next
                strRapporte = CStr(intRowsCount)
                Dim dtRapDat As Date = CDate(DataGridRapport.DisplayLayout.Rows(intRows).Cells(1).Value)
                ' Here the Visum1 cell is only consulted when gVisum1 is set. The multi-row branch
                ' reads it in every case.
                If gVisum1 Then
                    If IsDBNull(DataGridRapport.DisplayLayout.Rows(intRows).Cells(18).Value) Then
                        bolVisum1abgegeben = False
                    Else
                        bolVisum1abgegeben = CBool(DataGridRapport.DisplayLayout.Rows(intRows).Cells(18).Value)
                    End If
                Else
                    bolVisum1abgegeben = False
                End If
                If dtRapDat < gSIEMISperrenBis Or bolVisum1abgegeben Then
                    If gStatus > 2 Then
                        bolNotChange = True
                    End If
                End If
            End If
            If bolNotChange Then
                If j > 1 Then
                    MsgBox("Mindestens ein Rapportdatum ist ausserhalb des gültigen Zeitbereichs!", MsgBoxStyle.Critical, "SIEMI")
                Else
                    MsgBox("Rapportdatum ausserhalb des gültigen Zeitbereichs!", MsgBoxStyle.Critical, "SIEMI")
                End If
            Else
                ' The single-row prompt also shows cell 2 of the row next to its ID.
                If j > 1 Then
                    strMessage = "Wollen Sie die Leistungen mit den Rapport-IDs  " & strRapporte
                    strMessage = strMessage & "  löschen?"
                Else
                    strMessage = "Wollen Sie die Leistung mit der Rapport-ID " & strRapporte
                    strMessage = strMessage & " / " & DataGridRapport.DisplayLayout.Rows(intRows).Cells(2).Value
                    strMessage = strMessage & " löschen?"
                End If
            End If


            If Not bolNotChange Then

                If MsgBox(strMessage, MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    If myDatabase = "MSSQL" Then

                        Dim sqlcn As New SqlConnection
                        Dim sqlcd As New SqlCommand

                        sqlcn.ConnectionString = myConnectionString
                        Try
                        sqlcn.Open()

                        ' Anhänge löschen

                        strSql = "Select AnhangDatenId,RapporteId from mAnhang where RapporteId In (" & strRapporte & ")"
                        sqlcd.Connection = sqlcn
                        sqlcd.CommandText = strSql

                        sqlrd = sqlcd.ExecuteReader
                        strAnhangIDs = ""
                        Do While sqlrd.Read
                            If Not sqlrd.IsDBNull(0) Then
                                strAnhangIDs = strAnhangIDs & CStr(sqlrd.GetValue(0)) & ","
                            End If
                        Loop
                        sqlrd.Close()
                        Catch ex As Exception
                            ' If reading the attachment IDs fails, the whole delete is abandoned
                            ' and the report rows stay untouched.
                            MsgBox("Fehler beim Löschen der Anhänge der Leistungen: " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
                            sqlcn.Close()
                            sqlcn.Dispose()
                            Exit Sub
                        End Try
                        ' Both attachment DELETEs are sent as one batch. The mAnhang rows go
                        ' before the mAnhangDaten rows they point to. A failure here is only
                        ' reported, and the report rows are still deleted.
                        If strAnhangIDs.Length > 0 Then
                            strAnhangIDs = Microsoft.VisualBasic.Left(strAnhangIDs, strAnhangIDs.Length - 1)
                            strSql = "DELETE FROM mAnhang Where AnhangDatenId in (" & strAnhangIDs & ")"
                            strSql = strSql & "DELETE FROM mAnhangDaten Where AnhangDatenId in (" & strAnhangIDs & ")"
                            Try
                                sqlcd.Connection = sqlcn
                                sqlcd.CommandText = strSql

                                sqlcd.ExecuteNonQuery()
                                ' Disposing the command here still leaves it usable below, where
                                ' it is reassigned for the mRapporte delete.
                                sqlcd.Dispose()
                            Catch ex As Exception
                                MsgBox("Fehler beim Löschen der Anhänge der Leistungen: " & ex.Message)
                            End Try
                        End If
                        ' Rapporte löschen
                        strSql = "DELETE FROM mRapporte Where RapporteId in (" & strRapporte & ")"
                        Try
                            sqlcd.Connection = sqlcn
                            sqlcd.CommandText = strSql

                            sqlcd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen der Leistung: " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
                        End Try
                        sqlcn.Close()
                        sqlcn.Dispose()

                        PopulateDataGrid()
                        ' Zeile selektieren
                        Try

                            ' After the reload, the row one position above the deleted one is
                            ' selected and the earlier scroll position restored. Example: deleting
                            ' grid row 5 selects row 4. Deleting row 0 gives -1, which falls back
                            ' to row 0. Errors while reselecting are ignored.
                            intRows = intRows - 1
                            If intRows >= 0 Then
                                strAktion = "keine"
                                DataGridRapport.Rows(intRows).Selected = True
                                Me.DataGridRapport.ActiveRowScrollRegion.ScrollRowIntoView(DataGridRapport.Rows(intRows))
                                Me.DataGridRapport.ActiveRowScrollRegion.ScrollPosition = scrollPos
                            ElseIf i > 0 Then
                                DataGridRapport.Rows(0).Selected = True
                            End If
                        Catch ex As Exception

                        End Try
                    ElseIf myDatabase = "Pervasive" Then
                    End If

                    DatenAnzeigeLoeschen()
                    ' The selection made above is cleared here. Only ZeileMarkieren, run with
                    ' intPrevRapId, decides the final marked row. In the multi-row case
                    ' intPrevRapId is 0, so the first row is marked.
                    DataGridRapport.Selected.Rows.Clear()
                    
                    If intPrevRapId >= 0 Then
                        gRapporteId = intPrevRapId
                        ZeileMarkieren(gRapporteId)
                    End If

                    DatenAnzeigen()
                    SeiteFrei()
                    AnzeigeTagessaldo()

                    bolChange = True
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tab 0 restores the entry buttons, reloads the grid for the current type through rb_Click,
    ''' and re-marks gRapporteId. Tab 1 carries over the employee and report number, starts the date
    ''' range at gBeginnGeschaeftsJahr, and computes the business years and the holiday balance.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        If TabControl1.SelectedIndex = 0 Then
            Me.AcceptButton = btnNeuSave
            Me.CancelButton = btnClose
            rb_Click(sender, e)

            ZeileMarkieren(gRapporteId)

        ElseIf TabControl1.SelectedIndex = 1 Then
            Cursor.Current = Cursors.AppStarting
            Me.CancelButton = btnClose1
            Me.ToolStripStatusLabel1.Text = "Rapportauswertung"
            cmbKurzzeichen1.Text = cmbKurzzeichen.Text
            uneRapNr1.Value = uneRapNr.Value
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            rbRapport.Checked = True
            ' intMitarbeiterId must be set from the copied short code before PopulateGJahr and
            ' BerechneSaldoFerien are called.
            intMitarbeiterId = MitarbeiterIdLesen(cmbKurzzeichen1.Text)
            PopulateGJahr()
            BerechneSaldoFerien()

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Sets the type code pair for the grid query: Rapport "0"/"1", Aufgaben "8"/"8", Budget
    ''' "9"/"9". The first code is copied into gFakturenArt, which SaldoHeute reads. The detail area
    ''' is cleared before the grid reloads.
    ''' </summary>
    Private Sub rb_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbBudget.Click, rbAufgaben.Click, rbRapport.Click
        Cursor.Current = Cursors.AppStarting
        If rbRapport.Checked = True Then
            strRapportArt1 = "0"
            strRapportArt2 = "1"
            Me.ToolStripStatusLabel1.Text = "Rapport"
            lblRapportArt.Text = ""
            lblRapportArt.Visible = False
            lblFakturiert.Visible = False
        ElseIf rbAufgaben.Checked = True Then
            strRapportArt1 = "8"
            strRapportArt2 = "8"
            Me.ToolStripStatusLabel1.Text = "Aufgabenliste"
            lblRapportArt.Text = "*  A u f g a b e n e i n t r a g  *"
            lblRapportArt.Visible = True
            lblFakturiert.Visible = False
        Else
            strRapportArt1 = "9"
            strRapportArt2 = "9"
            Me.ToolStripStatusLabel1.Text = "Budget"
            lblRapportArt.Text = "*  B u d g e t e i n t r a g  *"
            lblRapportArt.Visible = True
            lblFakturiert.Visible = False
        End If
        gFakturenArt = strRapportArt1

        DatenAnzeigeLoeschen()

        PopulateDataGrid()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Selects the grid row whose column 0 equals the given report ID and scrolls it into view. If
    ''' no row matches, or the ID is not positive, the first row is selected when the grid has rows.
    ''' </summary>
    Private Sub ZeileMarkieren(intRapporteId As Integer)

        Dim i As Integer
        Dim bolFound As Boolean
        i = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If intRapporteId > 0 Then
            bolChange = False
            bolFound = False
            ' bolFound is forced True at the end of the body, so the loop body runs exactly once.
            Do While Not bolFound
                Dim j As Integer
                For j = 0 To i - 1
                    If intRapporteId = DataGridRapport.Rows(j).Cells(0).Value Then
                        ' strAktion is "keine" only while the selection changes, and is reset to
                        ' "" directly afterwards.
                        strAktion = "keine"
                        DataGridRapport.Rows(j).Selected = True
                        Me.DataGridRapport.ActiveRowScrollRegion.ScrollRowIntoView(DataGridRapport.Rows(j))
                        strAktion = ""
                        bolFound = True
                        Exit For
                    End If
                Next

                If Not bolFound And i > 0 Then
                    DataGridRapport.Rows(0).Selected = True
                End If
                bolFound = True

            Loop

        Else
            If i > 0 Then
                DataGridRapport.Rows(0).Selected = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the selection of every row within the bound list's count.
    ''' </summary>
    Private Sub ZeileDeMarkieren()
        Dim j As Integer
        For j = 0 To DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count - 1
            If DataGridRapport.Rows(j).Selected Then
                DataGridRapport.Rows(j).Selected = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sums Anzahl of today's entries for the employee in cmbKurzzeichen and shows it with the week
    ''' number in the status bar. Only service codes in the ranges 100000–399999 and 900000–999999
    ''' are counted.
    ''' </summary>
    Private Sub SaldoHeute()
        Dim strSql As String
        Dim dblAnzahl As Double = 0
        Dim datHeute As Date

        datHeute = Today

        intMitarbeiterId = MitarbeiterIdLesen(cmbKurzzeichen.Text)

        strSql = "SELECT Sum(Anzahl)AS SumAnzahl from mRapporte"
        strSql = strSql & " inner join mLeistungen on mRapporte.LeistungenId=mLeistungen.LeistungenId"
        strSql = strSql & " where MitarbeiterId = @MitarbeiterId"
        strSql = strSql & " and RapporteDatum = @RapporteDatum"
        ' Type "0" stands for the Rapport pair set in rb_Click, so it matches FakturenArt 0 and 1.
        ' Any other type matches its single code through @FakturenArt.
        If CStr(gFakturenArt) = "0" Then
            strSql = strSql & " and (FakturenArt = 0 or FakturenArt = 1)"
        Else
            strSql = strSql & " and FakturenArt = @FakturenArt"
        End If
        strSql = strSql & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"
        If myDatabase = "MSSQL" Then
            Dim sqlcn As New SqlConnection
            Dim sqlcd As New SqlCommand

            sqlcn.ConnectionString = myConnectionString
            sqlcn.Open()

            Try
                sqlcd.Connection = sqlcn
                sqlcd.CommandText = strSql
                sqlcd.Parameters.AddWithValue("@MitarbeiterId", intMitarbeiterId)
                sqlcd.Parameters.AddWithValue("@RapporteDatum", datHeute)
                ' The @FakturenArt parameter is added in every case, even when the SQL text does
                ' not use it.
                sqlcd.Parameters.AddWithValue("@FakturenArt", CStr(gFakturenArt))

                Dim sqlrd As SqlDataReader = sqlcd.ExecuteReader

                While sqlrd.Read
                    ' SUM returns NULL when no rows match; dblAnzahl then stays 0, and the label
                    ' shows 0 hours.
                    If Not sqlrd.IsDBNull(0) Then
                        dblAnzahl = sqlrd.GetDouble(0)
                    End If
                End While
                sqlrd.Close()

            Catch ex As Exception

                MsgBox("Fehler bei der Berechnung des Tagestotales: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")

            End Try
            sqlcn.Close()
            sqlcn.Dispose()

        ElseIf myDatabase = "Pervasive" Then

        End If

        ToolStripStatusLabel3.Text = "KW " & CStr(gKW) & "   Heute " & fncSetFormatControl(CStr(dblAnzahl)) & " Std."
    End Sub

    ''' <summary>
    ''' Opens the print form as a child of the same MDI parent. The employee range and report number
    ''' are filled in after Show, so the form is already visible when they are set.
    ''' </summary>
    Private Sub btnDrucken_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDrucken.Click
        Cursor.Current = Cursors.AppStarting
        Dim Ausgabe As New frmAusRapMit1
        Ausgabe.MdiParent = Me.MdiParent
        Ausgabe.Show()
        Ausgabe.cmbVonMit.Text = cmbKurzzeichen.Text
        Ausgabe.cmbBisMit.Text = cmbKurzzeichen.Text
        Ausgabe.uneRapNr.Value = uneRapNr.Value
        Cursor.Current = Cursors.Default
    End Sub

End Class
