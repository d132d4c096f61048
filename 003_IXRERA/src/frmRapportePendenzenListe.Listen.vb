' Fills the form's project, department and month combo boxes, routes field edits to the change
' handler of the active tab, and cancels an edit by restoring the grid selection and reloading the
' record. The project and department lists are read from SQL Server only when myDatabase is
' "MSSQL", filtered by the current firm in gFirma. All handlers share three pieces of form state.
' bolChange gates event handling so programmatic updates do not count as edits.
' intPendenzenListeId is the current record id, which the row-marking methods may overwrite.
' strMode is "", "Neu" or "Ändern" and drives the Save/New button.
Imports HashEncryption
Imports System.Data.SqlClient
Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Listen"
    ''' <summary>
    ''' Loads the active projects of the current firm into two pairs of combos. The edit pair is
    ''' cmbProjekteCode/cmbProjekteNummer and the search pair is
    ''' cmbProjektCodeSuche/cmbProjektNummerSuche. Every item uses ProjekteId as its value, so a
    ''' code item and a number item for the same project share one key.
    ''' </summary>
    Private Sub PopulateProjekte()
        Select Case myDatabase
            Case "MSSQL"
                Dim strSQL As String
                Dim conPE As New SqlConnection
                Dim cmdPE As New SqlCommand

                ' Only the firm filter is a parameter; the Gesperrt filter and the ordering are
                ' fixed text, so the query shape never changes between calls.
                strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
                strSQL = strSQL & " FirmaId= @FirmaId"

                strSQL = strSQL & " AND Gesperrt = '0'"

                strSQL = strSQL & " order by ProjekteCode asc"
                conPE.ConnectionString = myConnectionString
                ' The connection is opened outside the Try, and Close/Dispose run after the Try. A
                ' read error is shown in a message box and the connection is still closed.
                conPE.Open()
                Try

                    Dim datProjekte As SqlDataReader
                    cmdPE.Connection = conPE
                    cmdPE.CommandText = strSQL
                    cmdPE.Parameters.AddWithValue("@FirmaId", gFirma)
                    datProjekte = cmdPE.ExecuteReader
                    ' The lists are cleared before the reader is consumed, so repeated calls
                    ' replace the entries rather than append to them.
                    cmbProjekteCode.Items.Clear()
                    cmbProjekteNummer.Items.Clear()

                    cmbProjektCodeSuche.Items.Clear()
                    ' The search combos get a leading entry with value 0 and text "ALLE" ahead of
                    ' the project rows; the edit combos get no such entry.
                    cmbProjektCodeSuche.Items.Add(0, "ALLE")
                    cmbProjektNummerSuche.Items.Clear()
                    cmbProjektNummerSuche.Items.Add(0, "ALLE")

                    If datProjekte.HasRows Then
                        While datProjekte.Read
                            ' A NULL code or number still adds an item with empty text. Both
                            ' combos of each pair therefore receive one item per row, with the
                            ' same ProjekteId keys in the same order.
                            If Not datProjekte.IsDBNull(0) Then
                                cmbProjekteCode.Items.Add(datProjekte.GetValue(2), datProjekte.GetString(0))

                                cmbProjektCodeSuche.Items.Add(datProjekte.GetValue(2), datProjekte.GetString(0))
                            Else
                                cmbProjekteCode.Items.Add(datProjekte.GetValue(2), "")

                                cmbProjektCodeSuche.Items.Add(datProjekte.GetValue(2), "")
                            End If
                            If Not datProjekte.IsDBNull(1) Then
                                cmbProjekteNummer.Items.Add(datProjekte.GetValue(2), datProjekte.GetString(1))

                                cmbProjektNummerSuche.Items.Add(datProjekte.GetValue(2), datProjekte.GetString(1))
                            Else
                                cmbProjekteNummer.Items.Add(datProjekte.GetValue(2), "")

                                cmbProjektNummerSuche.Items.Add(datProjekte.GetValue(2), "")
                            End If
                        End While
                    End If
                    datProjekte.Close()
                Catch myException As Exception
                    MsgBox(myException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "NORRATIA")
                End Try
                conPE.Close()
                conPE.Dispose()
            Case "Pervasive"
        End Select
    End Sub

    ''' <summary>
    ''' Fills the two department combos (edit page and third tab) with the department names of the
    ''' current firm, sorted by AbteilungName.
    ''' </summary>
    Private Sub PopulateAbteilung()
        Select Case myDatabase
            Case "MSSQL"
                Dim conPE As New SqlConnection
                Dim cmdPE As New SqlCommand
                Dim datAbteilung As SqlDataReader

                ' The query selects all columns, so the reads below depend on the department name
                ' being the third column (ordinal 2) of mAbteilung.
                SqlString = "SELECT * from mAbteilung where FirmaId = @FirmaId "
                SqlString &= "ORDER BY AbteilungName"

                conPE.ConnectionString = myConnectionString
                conPE.Open()
                Try
                    cmdPE.Connection = conPE
                    cmdPE.CommandText = SqlString
                    cmdPE.Parameters.AddWithValue("@FirmaId", gFirma)
                    datAbteilung = cmdPE.ExecuteReader
                    cmbAbteilung.Items.Clear()
                    cmbAbteilung3.Items.Clear()
                    ' In own-data mode (gEigeneDaten) no blank entry is offered, so the user
                    ' cannot clear the department. Otherwise index 0 is an empty string.
                    If Not gEigeneDaten Then
                        cmbAbteilung.Items.Add("")
                        cmbAbteilung3.Items.Add("")
                    End If
                    While datAbteilung.Read
                        ' With gEigeneDaten set, only the row equal to strAbteilungMitarbeiter is
                        ' added. With departments "Bau" and "Einkauf" and strAbteilungMitarbeiter
                        ' = "Einkauf", both combos end up holding just "Einkauf". Without the flag
                        ' they hold "", "Bau", "Einkauf".
                        If gEigeneDaten Then
                            If (datAbteilung.GetSqlString(2) = strAbteilungMitarbeiter) Then
                                cmbAbteilung.Items.Add(datAbteilung.GetSqlString(2))
                                cmbAbteilung3.Items.Add(datAbteilung.GetSqlString(2))
                            End If
                        Else
                            cmbAbteilung.Items.Add(datAbteilung.GetSqlString(2))
                            cmbAbteilung3.Items.Add(datAbteilung.GetSqlString(2))
                        End If
                    End While
                    datAbteilung.Close()
                Catch myException As Exception
                    MsgBox(myException.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "NORRATIA")
                End Try
                conPE.Close()
            Case "Pervasive"
        End Select
    End Sub

    ''' <summary>
    ''' Reacts only while bolChange is set and the combo has focus, so programmatic selection
    ''' changes are ignored.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        If bolChange Then
            If cmbProjekteCode.Focused Then
                ' setProjekteNummerItem runs before LesenProInfo and before the tab's change
                ' handler, which are both given or may read the selected project.
                setProjekteNummerItem()
                LesenProInfo(cmbProjekteCode.Text)
                ' Tab index 0 maps to Seite1Geaendert, 1 to Seite2Geaendert, and any other index
                ' to Seite3Geaendert. The same dispatch is repeated in every change handler below.
                If (TabControl1.SelectedIndex = 0) Then
                    Seite1Geaendert()
                ElseIf (TabControl1.SelectedIndex = 1) Then
                    Seite2Geaendert()
                Else
                    Seite3Geaendert()
                End If


            End If
        End If
    End Sub

    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If bolChange Then
            If cmbProjekteNummer.Focused Then

                ' setProjekteCodeItem runs first because LesenProInfo is passed
                ' cmbProjekteCode.Text, not the number combo's text.
                setProjekteCodeItem()
                LesenProInfo(cmbProjekteCode.Text)


                If (TabControl1.SelectedIndex = 0) Then
                    Seite1Geaendert()
                ElseIf (TabControl1.SelectedIndex = 1) Then
                    Seite2Geaendert()
                Else
                    Seite3Geaendert()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills both month combos with a blank first entry followed by the twelve German month names.
    ''' The item index therefore equals the month number (index 3 is "März"), and index 0 means no
    ''' month chosen.
    ''' </summary>
    Private Sub PopulateMonate()

        cmbErfasstBis.Items.Clear()
        cmbErfasstBis.Items.Add("")
        cmbErfasstBis.Items.Add("Januar")
        cmbErfasstBis.Items.Add("Februar")
        cmbErfasstBis.Items.Add("März")
        cmbErfasstBis.Items.Add("April")
        cmbErfasstBis.Items.Add("Mai")
        cmbErfasstBis.Items.Add("Juni")
        cmbErfasstBis.Items.Add("Juli")
        cmbErfasstBis.Items.Add("August")
        cmbErfasstBis.Items.Add("September")
        cmbErfasstBis.Items.Add("Oktober")
        cmbErfasstBis.Items.Add("November")
        cmbErfasstBis.Items.Add("Dezember")

        cmbEingangBis.Items.Clear()
        cmbEingangBis.Items.Add("")
        cmbEingangBis.Items.Add("Januar")
        cmbEingangBis.Items.Add("Februar")
        cmbEingangBis.Items.Add("März")
        cmbEingangBis.Items.Add("April")
        cmbEingangBis.Items.Add("Mai")
        cmbEingangBis.Items.Add("Juni")
        cmbEingangBis.Items.Add("Juli")
        cmbEingangBis.Items.Add("August")
        cmbEingangBis.Items.Add("September")
        cmbEingangBis.Items.Add("Oktober")
        cmbEingangBis.Items.Add("November")
        cmbEingangBis.Items.Add("Dezember")

    End Sub

#End Region

#Region "Aktion wenn Feld ändert"
    ''' <summary>
    ''' Shared handler for date, numeric, checkbox and text edits. It marks the active tab as
    ''' changed only for user input.
    ''' </summary>
    Private Sub on_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDatErfasst.ValueChanged, dtpDatFrist.ValueChanged, dtpDatErledigt.ValueChanged _
                                                                                           , dtpDatFristIntern.ValueChanged, dtpDatEingang.ValueChanged, uneFallNr.ValueChanged _
                                                                                           , uneJahr.ValueChanged, uneAusbAnzTage.ValueChanged, uneProzentErledigt.ValueChanged _
                                                                                           , uneWiederholung.ValueChanged, uneAnzeigeTageVorher.ValueChanged, cbgelesen.CheckedChanged _
                                                                                           , txtBemerkungen.TextChanged, txtKommentar.TextChanged, uneDauer.ValueChanged
        ' sender is typed Object, so Focused is resolved at run time. Because And does not
        ' short-circuit, Focused is read even when bolChange is False.
        If bolChange And sender.Focused Then


            If (TabControl1.SelectedIndex = 0) Then
                Seite1Geaendert()
            ElseIf (TabControl1.SelectedIndex = 1) Then
                Seite2Geaendert()
            Else
                Seite3Geaendert()
            End If


        End If
    End Sub
    ''' <summary>
    ''' Same dispatch as on_valuechanged for the listed combos. cmbArt has its own handler because
    ''' it also changes which fields are shown.
    ''' </summary>
    Private Sub on_cmb_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEingangBis.SelectionChanged, cmbErfasstBis.SelectionChanged _
                                                                                                      , cmbSachbearbeiter.SelectionChanged, cmbPrioritaet.SelectionChanged _
                                                                                                      , cmbVerantwortlicher.SelectionChanged, cmbAbteilung.SelectionChanged

        If bolChange And sender.Focused Then

            If (TabControl1.SelectedIndex = 0) Then
                Seite1Geaendert()
            ElseIf (TabControl1.SelectedIndex = 1) Then
                Seite2Geaendert()
            Else
                Seite3Geaendert()
            End If
        End If
    End Sub

    Private Sub on_Art_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbArt.SelectionChanged

        If bolChange And sender.Focused Then
            If (TabControl1.SelectedIndex = 0) Then
                Seite1Geaendert()
            ElseIf (TabControl1.SelectedIndex = 1) Then
                Seite2Geaendert()
            Else
                Seite3Geaendert()
            End If

            ' FelderAnzeigenFuer runs after the tab is marked changed and receives the newly
            ' selected type text.
            FelderAnzeigenFuer(cmbArt.Text, True)
        End If
    End Sub

#End Region

#Region "Quit und Abbrechen"

    ''' <summary>
    ''' Cancels the current edit. It clears the display, re-selects the record in the active tab's
    ''' grid, reloads it, resets strMode and re-enables that tab's controls. The bolChange value
    ''' from entry is saved so it can be put back at the end, whatever the called methods set.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Dim bolchangeAltwert As Boolean
        Dim i As Integer
        Cursor.Current = Cursors.AppStarting
        bolchangeAltwert = bolChange
        DatenAnzeigeLoeschen()
        If TabControl1.SelectedIndex = 0 Then
            ' i is the number of rows bound to the grid. It guards access to row 0, which would
            ' fail on an empty grid.
            i = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count

            If intPendenzenListeId = 0 And i > 0 Then
                ' With no current record, the first row's id (cell 0) becomes the current one.
                intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows.Item(0).Cells(0).Value
            End If

            If intPendenzenListeId > 0 And i > 0 Then
                ' ZeileMarkierenMit may replace intPendenzenListeId with the first row's id if the
                ' old id is no longer in the grid. DatenLesen reads the field afterwards, so it
                ' loads the row that was actually selected.
                ZeileMarkierenMit(intPendenzenListeId)
                DatenLesen(intPendenzenListeId)
            End If

            strMode = ""
            AnzeigeBearbeitenAnpassen()
            DataGridPendenzenMit.Focus()
            Seite1Frei()
        ElseIf TabControl1.SelectedIndex = 1 Then
            i = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
            ' Unlike the other two tabs, there is no row-count check here. A failed read of row 0
            ' on an empty grid is caught and leaves the id at 0, which then skips the marking and
            ' loading below.
            If intPendenzenListeId = 0 Then
                Try
                    intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows.Item(0).Cells(0).Value
                Catch myException As Exception
                    intPendenzenListeId = 0
                End Try
            End If
            If intPendenzenListeId > 0 And i > 0 Then
                ZeileMarkierenPro(intPendenzenListeId)
                DatenLesen(intPendenzenListeId)
            End If

            strMode = ""
            AnzeigeBearbeitenAnpassen()
            DataGridPendenzenPro.Focus()
            Seite2Frei()
        Else
            i = DataGridPendenzenAbt.BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count

            If intPendenzenListeId = 0 And i > 0 Then
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows.Item(0).Cells(0).Value
            End If

            If intPendenzenListeId > 0 And i > 0 Then
                ZeileMarkierenAbt(intPendenzenListeId)
                DatenLesen(intPendenzenListeId)
            End If

            strMode = ""
            AnzeigeBearbeitenAnpassen()
            DataGridPendenzenAbt.Focus()
            Seite3Frei()
        End If
        bolChange = bolchangeAltwert
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Puts tab 1 back into browse mode. The button reads "&amp;Neu", Cancel is disabled, and the
    ''' grid, list filters and edit panel are enabled again.
    ''' </summary>
    Private Sub Seite1Frei()

        strMode = ""

        btnNeuSave.Text = "&Neu"
        btnNeuSave.Enabled = True
        btnQuit.Enabled = False
        ' Escape is mapped to btnQuit1 while browsing.
        Me.CancelButton = btnQuit1

        cmbKurzzeichen.Enabled = True
        btnQuit1.Enabled = True
        btnCopy1.Enabled = True
        btnDelete1.Enabled = True
        btnPrint1.Enabled = True
        DataGridPendenzenMit.Enabled = True
        cmbWelchePendenzen.Enabled = True
        cbFensterPendenzenAus.Enabled = True
        PanelBearbeiten.Enabled = True
        AnzeigeBearbeitenAnpassen()
    End Sub

    ''' <summary>
    ''' Browse-mode reset for tab 2, re-enabling the project search combos and that tab's buttons
    ''' and grid.
    ''' </summary>
    Private Sub Seite2Frei()

        strMode = ""

        btnNeuSave.Text = "&Neu"
        btnNeuSave.Enabled = True
        btnQuit.Enabled = False
        Me.CancelButton = btnQuit1
        cmbProjektCodeSuche.Enabled = True
        cmbProjektNummerSuche.Enabled = True
        btnQuit2.Enabled = True
        btnCopy2.Enabled = True
        btnDelete2.Enabled = True
        btnPrint2.Enabled = True
        DataGridPendenzenPro.Enabled = True
        cmbWelchePendenzen2.Enabled = True
        PanelBearbeiten.Enabled = True
        AnzeigeBearbeitenAnpassen()
    End Sub

    ''' <summary>
    ''' Browse-mode reset for tab 3, re-enabling the department filter and that tab's buttons and
    ''' grid.
    ''' </summary>
    Private Sub Seite3Frei()

        strMode = ""

        btnNeuSave.Text = "&Neu"
        btnNeuSave.Enabled = True
        btnQuit.Enabled = False
        Me.CancelButton = btnQuit1
        cmbAbteilung3.Enabled = True
        btnQuit3.Enabled = True
        btnCopy3.Enabled = True
        btnDelete3.Enabled = True
        btnPrint3.Enabled = True
        DataGridPendenzenAbt.Enabled = True
        cmbWelchePendenzen3.Enabled = True
        PanelBearbeiten.Enabled = True
        AnzeigeBearbeitenAnpassen()
    End Sub

    ''' <summary>
    ''' Switches the New button to "&amp;Speichern" and enables Cancel while a record is being
    ''' created, or while an existing record (id &gt; 0) is being changed. In browse mode it leaves
    ''' the buttons as the caller set them.
    ''' </summary>
    Private Sub AnzeigeBearbeitenAnpassen()
        Dim bolchangeAltwert As Boolean

        bolchangeAltwert = bolChange
        ' bolChange is cleared while buttons are updated so any events raised meanwhile are
        ' ignored, then restored to its previous value.
        bolChange = False
        If (intPendenzenListeId > 0) And (strMode = "Ändern") Then

            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True


        ElseIf (strMode = "Neu") Then

            btnNeuSave.Text = "&Speichern"
            btnNeuSave.Enabled = True
            btnQuit.Enabled = True

        End If
        bolChange = bolchangeAltwert
    End Sub

    ''' <summary>
    ''' Selects, activates and scrolls to the row of tab 1's grid whose first cell equals the given
    ''' id. If the id is 0 or not present, row 0 is selected and its id is written to
    ''' intPendenzenListeId.
    ''' </summary>
    Private Sub ZeileMarkierenMit(ByVal intPendListeId As Integer)
        Dim intI As Integer
        Dim intRowCount As Integer
        Dim boolFound As Boolean
        boolFound = False
        DataGridPendenzenMit.Selected.Rows.Clear()
        intRowCount = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
        If intPendListeId > 0 And intRowCount > 0 Then
            For intI = 0 To intRowCount - 1
                ' The loop runs over the bound row count and compares cell 0 of each display row.
                ' For rows with ids 12, 57 and 80, an argument of 57 stops at index 1, while 99 is
                ' not found and falls back to row 0 with id 12.
                If intPendListeId = DataGridPendenzenMit.DisplayLayout.Rows.Item(intI).Cells(0).Value Then
                    DataGridPendenzenMit.Rows(intI).Selected = True
                    DataGridPendenzenMit.Rows(intI).Activate()
                    DataGridPendenzenMit.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenMit.Rows(intI))
                    boolFound = True
                    Exit For
                End If
            Next
        End If
        If boolFound = False And intRowCount > 0 Then
            DataGridPendenzenMit.Rows(0).Selected = True
            DataGridPendenzenMit.Rows(0).Activate()
            DataGridPendenzenMit.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenMit.Rows(0))
            intPendenzenListeId = DataGridPendenzenMit.DisplayLayout.Rows.Item(0).Cells(0).Value
        End If

    End Sub

    ''' <summary>
    ''' Same as ZeileMarkierenMit for tab 2's grid. An empty grid skips both the loop and the
    ''' fallback.
    ''' </summary>
    Private Sub ZeileMarkierenPro(ByVal intPendListeId As Integer)
        Dim intI As Integer
        Dim intRowCount As Integer
        Dim boolFound As Boolean
        boolFound = False
        DataGridPendenzenPro.Selected.Rows.Clear()
        intRowCount = DataGridPendenzenPro.BindingContext(DataGridPendenzenPro.DataSource, DataGridPendenzenPro.DataMember).Count
        If intPendListeId > 0 Then
            For intI = 0 To intRowCount - 1
                If intPendListeId = DataGridPendenzenPro.DisplayLayout.Rows.Item(intI).Cells(0).Value Then
                    DataGridPendenzenPro.Rows(intI).Selected = True
                    DataGridPendenzenPro.Rows(intI).Activate()
                    DataGridPendenzenPro.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenPro.Rows(intI))
                    boolFound = True
                    Exit For
                End If
            Next
        End If
        If boolFound = False And intRowCount > 0 Then
            DataGridPendenzenPro.Rows(0).Selected = True
            DataGridPendenzenPro.Rows(0).Activate()
            DataGridPendenzenPro.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenPro.Rows(0))
            intPendenzenListeId = DataGridPendenzenPro.DisplayLayout.Rows.Item(0).Cells(0).Value
        End If

    End Sub

    ''' <summary>
    ''' Same as ZeileMarkierenMit for tab 3's grid. The fallback also sets intPendenzenListeId to
    ''' the first row's id.
    ''' </summary>
    Private Sub ZeileMarkierenAbt(ByVal intPendListeId As Integer)
        Dim intI As Integer
        Dim intRowCount As Integer
        Dim boolFound As Boolean
        boolFound = False
        DataGridPendenzenAbt.Selected.Rows.Clear()
        intRowCount = DataGridPendenzenAbt.BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
        If intPendListeId > 0 Then
            For intI = 0 To intRowCount - 1
                If intPendListeId = DataGridPendenzenAbt.DisplayLayout.Rows.Item(intI).Cells(0).Value Then
                    DataGridPendenzenAbt.Rows(intI).Selected = True
                    DataGridPendenzenAbt.Rows(intI).Activate()
                    DataGridPendenzenAbt.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenAbt.Rows(intI))
                    boolFound = True
                    Exit For
                End If
            Next
        End If
        If boolFound = False And intRowCount > 0 Then
            DataGridPendenzenAbt.Rows(0).Selected = True
            DataGridPendenzenAbt.Rows(0).Activate()
            DataGridPendenzenAbt.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzenAbt.Rows(0))
            intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows.Item(0).Cells(0).Value
        End If

    End Sub

    ''' <summary>
    ''' Changing the selection clears the shown record and reloads tab 1's grid. Unlike the other
    ''' handlers, it checks only bolChange, not focus, so a programmatic change reloads the grid too
    ''' while bolChange is set.
    ''' </summary>
    Private Sub cmbKurzzeichen_SelectionChanged(sender As Object, e As EventArgs) Handles cmbKurzzeichen.SelectionChanged
        If bolChange Then
            DatenAnzeigeLoeschen()
            PopulateDataGridPendenzenMit()
        End If
    End Sub

#End Region

End Class
