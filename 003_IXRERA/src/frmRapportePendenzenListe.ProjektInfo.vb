' Builds a project information panel and handles several list actions on the pending-items form.
' For a project code it fills lblProInfo with address lines, the responsible person, remarks,
' project groups and address groups. It also keeps the project code and number combo boxes in step
' and soft-deletes or copies items in DataGridPendenzenAbt. After a change it reloads the grid of
' the current tab and reselects a row by its ID. Handlers act only when the form-level bolChange
' flag is True, and only the "MSSQL" branches of myDatabase do any database work.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Menu
Imports System.Drawing.Printing
Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form


    ' -----------------------------------------------------------
    ' Programm     : frmPendenzenListe.frm
    ' Datum        : 3.3.2011 
    ' Beschreibung : Pendenzen mit verschiedenen Suchkriterien           
    ' -----------------------------------------------------------

    Private Sub PopulatePrioritaet()
        '/// Items für Prioritaet festlegen
        cmbPrioritaet.Items.Clear()
        ' The empty first entry lets the user pick no priority at all.
        cmbPrioritaet.Items.Add("")
        cmbPrioritaet.Items.Add("A")
        cmbPrioritaet.Items.Add("B")
        cmbPrioritaet.Items.Add("C")
        cmbPrioritaet.Items.Add("D")

        ' Mid(i, 2, 3) drops the leading "1", so the loop yields zero-padded three-digit entries:
        ' 1007 becomes "1007" and then "007", and 1999 becomes "999".
        Dim i As Int16
        For i = 1001 To 1999
            cmbPrioritaet.Items.Add(Mid(i, 2, 3))
        Next
    End Sub

    ''' <summary>
    ''' After any date picker's dropdown closes, the page of the active tab is marked as changed:
    ''' index 0 calls Seite1Geaendert, 1 calls Seite2Geaendert, and every other index calls
    ''' Seite3Geaendert.
    ''' </summary>
    Private Sub dtp_AfterCloseUp(sender As Object, e As EventArgs) Handles dtpDatErfasst.AfterCloseUp, dtpDatErledigt.AfterCloseUp, dtpDatFrist.AfterCloseUp, dtpDatEingang.AfterCloseUp, dtpDatFristIntern.AfterCloseUp
        If TabControl1.SelectedIndex = 0 Then
            Call Seite1Geaendert()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Call Seite2Geaendert()
        Else
            Call Seite3Geaendert()
        End If
    End Sub

    ''' <summary>
    ''' Clears lblProInfo and refills it for one project in a fixed order: address, responsible
    ''' person, remarks, project groups, then address groups. An empty or blank code leaves the list
    ''' empty.
    ''' </summary>
    Private Sub LesenProInfo(strProjekteCode As String)
        Dim strProjektGruppen As String
        Dim strProjektAdressenGruppe As String
        Dim intAdressenId As Integer

        intAdressenId = 0

        lblProInfo.Items.Clear()

        If strProjekteCode.Trim.Length > 0 Then
            ' Only the MSSQL branch reads the project row. For any other database the address,
            ' person and remark blocks are skipped, but the two group sections below are still
            ' appended.
            If myDatabase = "MSSQL" Then
                Dim cn As New SqlClient.SqlConnection
                Dim cmd As New SqlClient.SqlCommand
                Dim dr As SqlClient.SqlDataReader

                Dim arrAdresse() As String

                Dim i As Integer

                Dim bolBem As Boolean = False

                cn.ConnectionString = myConnectionString
                ' The connection is opened before the Try, so only errors from the query and
                ' reading go to the message box below.
                cn.Open()

                Try

                    '/// Wenn Adresslistennummer von Ziff10 ausgefüllt ist, dann wird der Name und die Adresse aus der Adressliste gelesen
                    If strProjekteCode.Trim.Length > 0 Then
                        SqlString = "SELECT AdressenId, Bemerkungen1, Bemerkungen2, Bemerkungen3, Bemerkungen4, Zustaendig, AbteilungId "
                        SqlString &= " from mProjekte where ProjekteCode = @ProjekteCode"
                        cmd.Connection = cn
                        cmd.CommandText = SqlString
                        ' The project code is passed as a parameter, not joined into the SQL text.
                        cmd.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                        dr = cmd.ExecuteReader()

                        ' Each matching project row appends its own block of lines to the list.
                        While dr.Read
                            ''/// Adresse Lesen
                            If dr.IsDBNull(0) Then
                                ' A null AdressenId becomes 0 and is still passed to
                                ' AdressenLesen.
                                intAdressenId = 0
                            Else
                                intAdressenId = dr.GetInt32(0)
                            End If

                            '/// Adresse
                            arrAdresse = Split(AdressenLesen(intAdressenId, True, False, False), vbCrLf)
                            For i = 0 To arrAdresse.Length - 1
                                lblProInfo.Items.Add(arrAdresse(i))
                            Next

                            '/// Person Lesen
                            lblProInfo.Items.Add("")
                            ' The value is written to the form-level intMitarbeiterId, so the last
                            ' row read leaves its responsible person there. The "Zuständig" line
                            ' appears only for IDs above 0.
                            If Not dr.IsDBNull(5) Then
                                intMitarbeiterId = dr.GetInt32(5)
                                If intMitarbeiterId > 0 Then
                                    lblProInfo.Items.Add("Zuständig: " & vbTab & MitarbeiterLesen(intMitarbeiterId))
                                    lblProInfo.Items.Add("")
                                End If
                            End If

                            '/// Bemerkung lesen
                            bolBem = False ' Hat es nur eine Bemerkung, wird Überschrift "Bemerkungen:" nicht doppelt geschrieben
                            ' bolBem records whether remark 1 already wrote the heading. With
                            ' remark 1 "a" and remark 2 "b" the output is heading, a, b, blank
                            ' line. With remark 1 null and remark 2 "b" it is heading, b, blank
                            ' line. The blank line is added even when both non-null remarks are
                            ' whitespace only.
                            If Not dr.IsDBNull(1) Or Not dr.IsDBNull(2) Then
                                If Not dr.IsDBNull(1) Then
                                    If dr.GetString(1).Trim.Length > 0 Then
                                        bolBem = True
                                        lblProInfo.Items.Add("Bemerkungen: ")
                                        lblProInfo.Items.Add(dr.GetString(1))
                                    End If
                                End If
                                If Not dr.IsDBNull(2) Then
                                    If dr.GetString(2).Trim.Length > 0 Then
                                        If bolBem = False Then
                                            lblProInfo.Items.Add("Bemerkungen: ")
                                        End If
                                        lblProInfo.Items.Add(dr.GetString(2))
                                    End If
                                End If
                                lblProInfo.Items.Add("")
                            End If

                        End While

                        dr.Close()


                    End If

                    cmd.Dispose()

                Catch ex As Exception
                    ' After the message the code still falls through to close and dispose the
                    ' connection.
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                cn.Close()
                cn.Dispose()
            ElseIf myDatabase = "Pervasive" Then

            End If

            ' Runs after the database block whatever myDatabase is. The group code string is
            ' turned into display lines by ProjekteGruppenSchreiben.
            strProjektGruppen = ProjekteGruppeLesen(strProjekteCode)
            lblProInfo.Items.Add(gProjektBezeichnungEZ & "gruppe(n)")
            Call ProjekteGruppenSchreiben(strProjektGruppen)

            '/// Adressen Gruppe lesen
            strProjektAdressenGruppe = AdressenGruppeLesen(AdresseZuProjektLesen(strProjekteCode))
            lblProInfo.Items.Add("")
            lblProInfo.Items.Add("Adressgruppe(n)")
            Call AdressenGruppenSchreiben(strProjektAdressenGruppe)

        End If

    End Sub

    ''' <summary>
    ''' Appends one line per project group of the current firm (gFirma), sorted by code, in the form
    ''' "- Code&lt;Tab&gt;Beschreibung". It appends "- keine" when ProjektGruppenReturn gives an
    ''' empty result.
    ''' </summary>
    Private Sub ProjekteGruppenSchreiben(strProjektGruppen As String)
        Dim cn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim strSQLProjektGruppen As String = ""
        Dim strTxt As String

        If myDatabase = "MSSQL" Then

            '/// damit strGruppen nicht leer ist
            If strProjektGruppen = "" Then
                ' The placeholder ensures ProjektGruppenReturn is still called when the project
                ' has no groups.
                strProjektGruppen = "........................................"
            End If

            '/// Projektgruppencodes laden
            If strProjektGruppen <> "" Then
                ' The returned text is placed between the brackets of the IN clause, so it must
                ' already be a valid SQL value list.
                strSQLProjektGruppen = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            ' An empty conversion result skips the query and writes "- keine" instead.
            If strSQLProjektGruppen <> "" Then
                Dim strSQLGruppen As String
                strSQLGruppen = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                strSQLGruppen = strSQLGruppen & "FirmaID = @FirmaID and Code In ("
                strSQLGruppen = strSQLGruppen & strSQLProjektGruppen & ") Order By Code"

                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    cmd.Connection = cn
                    cmd.CommandText = strSQLGruppen
                    ' The FirmaID filter limits the groups to the firm currently selected in the
                    ' program.
                    cmd.Parameters.AddWithValue("@FirmaID", gFirma)
                    dr = cmd.ExecuteReader

                    While dr.Read
                        ' GetString throws on a null Code or Beschreibung. The Catch then shows
                        ' the message, and the list stops at that row.
                        strTxt = "- " & dr.GetString(1)
                        strTxt = strTxt & vbTab & dr.GetString(2)
                        lblProInfo.Items.Add(strTxt)
                    End While
                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                cn.Close()
                cn.Dispose()
            Else
                strTxt = "- keine"
                lblProInfo.Items.Add(strTxt)
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Same flow as ProjekteGruppenSchreiben, but for address groups. It uses AdressGruppenReturn
    ''' and mAdressenGruppen and also falls back to "- keine".
    ''' </summary>
    Private Sub AdressenGruppenSchreiben(strAdressenGruppen As String)
        Dim cn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        Dim strSQLAdressenGruppen As String = ""
        Dim strTxt As String

        If myDatabase = "MSSQL" Then

            '/// damit strGruppen nicht leer ist
            If strAdressenGruppen = "" Then
                ' Placeholder so that AdressGruppenReturn is still called when the address has no
                ' groups.
                strAdressenGruppen = "........................................"
            End If

            '/// Adressgruppencodes laden
            If strAdressenGruppen <> "" Then
                ' The result is placed directly inside the IN (...) list of the query below.
                strSQLAdressenGruppen = AdressGruppenReturn(strAdressenGruppen.Trim)
            End If

            If strSQLAdressenGruppen <> "" Then
                Dim strSQLGruppen As String
                strSQLGruppen = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQLGruppen = strSQLGruppen & "FirmaID = @FirmaID and Code In ("
                strSQLGruppen = strSQLGruppen & strSQLAdressenGruppen & ") Order By Code"

                cn.ConnectionString = myConnectionString
                cn.Open()
                Try
                    cmd.Connection = cn
                    cmd.CommandText = strSQLGruppen
                    cmd.Parameters.AddWithValue("@FirmaID", gFirma)
                    dr = cmd.ExecuteReader

                    While dr.Read
                        strTxt = "- " & dr.GetString(1)
                        strTxt = strTxt & vbTab & dr.GetString(2)
                        lblProInfo.Items.Add(strTxt)
                    End While
                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                cn.Close()
                cn.Dispose()
            Else
                strTxt = "- keine"
                lblProInfo.Items.Add(strTxt)
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Applies only on the second tab. When the user leaves the clerk box and the project code
    ''' field is still blank, the project code chosen in the search area is copied into it.
    ''' </summary>
    Private Sub cmbSachbearbeiter_Leave(sender As Object, e As EventArgs) Handles cmbSachbearbeiter.Leave
        If TabControl1.SelectedIndex = 1 Then
            '/// angaben von Suce übertragen
            If cmbProjekteCode.Text.Trim.Length = 0 Then
                cmbProjekteCode.Text = cmbProjektCodeSuche.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the WiederholungAddJahre value of a pending-item type from mPendenzArten. The result
    ''' is 0 for a blank type, a database other than MSSQL, no matching row, a null value, or an
    ''' error after its message box. If several rows match, the last one read wins.
    ''' </summary>
    Private Function LesenWiederholungAddJahre(strArt As String) As Integer
        Dim cn As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader

        LesenWiederholungAddJahre = 0

        If strArt.Trim.Length > 0 Then
            If myDatabase = "MSSQL" Then
                SqlString = "SELECT WiederholungAddJahre "
                SqlString = SqlString & " from mPendenzArten where Art = @Art"

                cn.ConnectionString = myConnectionString
                cn.Open()

                Try
                    cmd.Connection = cn
                    cmd.CommandText = SqlString
                    cmd.Parameters.AddWithValue("@Art", strArt)
                    dr = cmd.ExecuteReader()
                    While dr.Read
                        If Not (dr.IsDBNull(0)) Then
                            ' GetValue returns an Object, which is converted implicitly to the
                            ' Integer return value.
                            LesenWiederholungAddJahre = dr.GetValue(0)
                        Else
                            LesenWiederholungAddJahre = 0
                        End If
                    End While
                    dr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                cmd.Dispose()
                cn.Close()
            End If
        End If

    End Function

    ''' <summary>
    ''' Selects the first two characters when the picker gets focus, so typing overwrites them right
    ''' away. The other date pickers' Enter handlers below do the same.
    ''' </summary>
    Private Sub dtpDatEingang_Enter(sender As Object, e As EventArgs) Handles dtpDatEingang.Enter
        dtpDatEingang.SelectionStart = 0
        dtpDatEingang.SelectionLength = 2
    End Sub

    Private Sub dtpDatErfasst_Enter(sender As Object, e As EventArgs) Handles dtpDatErfasst.Enter
        dtpDatErfasst.SelectionStart = 0
        dtpDatErfasst.SelectionLength = 2
    End Sub

    Private Sub dtpDatFrist_Enter(sender As Object, e As EventArgs) Handles dtpDatFrist.Enter
        dtpDatFrist.SelectionStart = 0
        dtpDatFrist.SelectionLength = 2
    End Sub

    Private Sub dtpDatErledigt_Enter(sender As Object, e As EventArgs) Handles dtpDatErledigt.Enter
        dtpDatErledigt.SelectionStart = 0
        dtpDatErledigt.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Reopens the active item of DataGridPendenzenMit. It remembers the row's ID from cell 0,
    ''' marks page 1 as changed, clears the done date and saves. It then reloads the grid for the
    ''' current tab and reselects the row by the remembered ID.
    ''' </summary>
    Private Sub btnErledigtNein_Click(sender As Object, e As EventArgs) Handles btnErledigtNein.Click
        Dim intRow As Integer
        Dim i As Integer
        Dim strPosR As Integer
        ' The count comes from the bound data source, not from the visible rows.
        i = DataGridPendenzenMit.BindingContext(DataGridPendenzenMit.DataSource, DataGridPendenzenMit.DataMember).Count
        If i > 0 Then
            ' Without a selection or an active row, intRow keeps its default 0, so the first row's
            ' ID is used.
            If DataGridPendenzenMit.Selected.Rows.Count > 0 AndAlso Not (IsNothing(DataGridPendenzenMit.ActiveRow)) Then
                intRow = DataGridPendenzenMit.ActiveRow.Index
            End If
            If i > 0 And intRow < 0 Then
                intRow = 0
            End If
            ' Cell 0 holds the item ID that ZeileMarkierenMit later uses to find the row again
            ' after the reload.
            strPosR = DataGridPendenzenMit.DisplayLayout.Rows(intRow).Cells(0).Value
        Else
            strPosR = 0
        End If

        Call Seite1Geaendert()

        ' The done date must be cleared before DatenSpeichern so the save picks up the empty
        ' value.
        dtpDatErledigt.Value = Nothing
        Call DatenSpeichern()

        If TabControl1.SelectedIndex = 0 Then
            Call PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Call PopulateDataGridPendenzenPro()
        Else
            Call PopulateDataGridPendenzenAbt()
        End If

        ' The reload rebuilds the grid, so the row is found again by its ID rather than by its old
        ' index.
        Call ZeileMarkierenMit(strPosR)
        dtpDatErledigt.Focus()
    End Sub

    ''' <summary>
    ''' Soft-deletes the selected items of DataGridPendenzenAbt by setting Status to '1' after a
    ''' Yes/No prompt. With several rows selected, their cell-0 IDs are collected into a comma list.
    ''' With one row, the active row's ID is used and also stored in intPendenzenListeId.
    ''' </summary>
    Private Sub btnDelete3_Click(sender As Object, e As EventArgs) Handles btnDelete3.Click
        Dim intRow As Integer
        Dim strSQL As String
        Dim strAn As String
        Dim i, u As Integer
        Dim s As Short
        Dim strPosRs As String
        strAn = ""
        strPosRs = ""

        i = DataGridPendenzenAbt.BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
        If i > 0 Then
            strPosRs = ""
            u = DataGridPendenzenAbt.Selected.Rows.Count
            If u > 1 Then
                ' Walks every bound row and keeps those marked Selected, appending each ID
                ' followed by a comma.
                For s = 0 To i - 1
                    If DataGridPendenzenAbt.DisplayLayout.Rows(s).Selected = True Then
                        strPosRs = strPosRs & DataGridPendenzenAbt.DisplayLayout.Rows(s).Cells(0).Value & ","
                    End If
                Next s

                If strPosRs.Trim.Length > 0 Then
                    ' Removes the trailing comma, so "12,15," becomes "12,15".
                    strPosRs = Mid(strPosRs, 1, strPosRs.Trim.Length - 1)
                End If
            Else
                If DataGridPendenzenAbt.Selected.Rows.Count > 0 AndAlso Not (IsNothing(DataGridPendenzenAbt.ActiveRow)) Then
                    intRow = DataGridPendenzenAbt.ActiveRow.Index
                End If
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(intRow).Cells(0).Value
                strPosRs = CStr(intPendenzenListeId)
            End If

            '/// Messagebox
            If u > 1 Then
                strAn = "Wollen Sie die Pendenzen mit den IDs ' " & strPosRs
                strAn = strAn & " ' löschen?"
            Else
                ' The single-item prompt also shows cell 1 of that row next to its ID.
                strAn = "Wollen Sie die Pendenz mit der ID/PendenzArt ' " & strPosRs
                strAn = strAn & " / " & DataGridPendenzenAbt.DisplayLayout.Rows(intRow).Cells(1).Value
                strAn = strAn & " ' löschen?"
            End If
            If MsgBox(strAn, MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

                If myDatabase = "MSSQL" Then

                    ' The detail display is cleared before the update so it no longer shows a
                    ' record that is being removed.
                    Call DatenAnzeigeLoeschen()

                    Dim cn As New SqlClient.SqlConnection
                    Dim cmd As New SqlClient.SqlCommand

                    cn.ConnectionString = myConnectionString
                    cn.Open()

                    ' The ID list goes into the IN clause, and all listed items get Status '1' in
                    ' one statement. The rows stay in the table.
                    strSQL = "Update mPendenzenListe Set Status='1' Where PendenzenListeId in (" & strPosRs & ")"
                    Try
                        cmd.Connection = cn
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Fehler beim Löschen der Pendenzen: " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
                    End Try
                    cn.Close()
                    cn.Dispose()

                    ' The grid is reloaded whether or not the update succeeded.
                    Call PopulateDataGridPendenzenAbt()

                    Try
                        ' After the reload, the row above the deleted one is selected. When the
                        ' first row was deleted and more than one row existed, the index jumps to
                        ' the last row of the reloaded grid.
                        intRow = intRow - 1
                        ' With one row before the delete, intRow becomes -1 and the Else branch
                        ' runs. After a multi-row delete intRow is still 0, so it becomes -1 as
                        ' well, and if the grid had more than one row the last row is selected.
                        If intRow < 0 And i > 1 Then intRow = DataGridPendenzenAbt.Rows.Count - 1
                        If intRow >= 0 Then
                            DataGridPendenzenAbt.Rows(intRow).Selected = True
                            DataGridPendenzenAbt.Rows(intRow).Activate()

                            intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(intRow).Cells(0).Value
                            ' The newly selected row's record is loaded into the detail fields.
                            Call DatenLesen(intPendenzenListeId)

                            Call Seite1Frei()
                        Else
                            ' No row is left to select, so the current ID and mode are reset and
                            ' saving is disabled.
                            intPendenzenListeId = 0
                            Call Seite1Frei()
                            strMode = ""
                            btnNeuSave.Enabled = False
                        End If
                    Catch ex As Exception
                        ' Any error in the reselection, such as an index beyond the reloaded rows,
                        ' resets the form the same way as an empty grid and then shows the
                        ' message.
                        intPendenzenListeId = 0
                        Call DatenAnzeigeLoeschen()
                        Call Seite1Frei()
                        strMode = ""
                        btnNeuSave.Enabled = False
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try

                ElseIf myDatabase = "Pervasive" Then
                    ' For a Pervasive database only the display is cleared, and nothing is
                    ' written.
                    Call DatenAnzeigeLoeschen()
                End If
            End If
        Else
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected items of DataGridPendenzenAbt through DatenKopieren, reloads the grid
    ''' and selects the row whose ID is in intPendenzenListeIdNeu. IDs are collected the same way as
    ''' in btnDelete3_Click.
    ''' </summary>
    Private Sub btnCopy3_Click(sender As Object, e As EventArgs) Handles btnCopy3.Click
        Dim i, intRow As Integer
        Dim s As Short
        Dim strPosRs As String
        strPosRs = ""

        i = DataGridPendenzenAbt.BindingContext(DataGridPendenzenAbt.DataSource, DataGridPendenzenAbt.DataMember).Count
        If i > 0 Then
            strPosRs = ""
            If DataGridPendenzenAbt.Selected.Rows.Count > 1 Then
                For s = 0 To i - 1
                    If DataGridPendenzenAbt.DisplayLayout.Rows(s).Selected = True Then
                        strPosRs = strPosRs & DataGridPendenzenAbt.DisplayLayout.Rows(s).Cells(0).Value & ","
                    End If
                Next s

                If strPosRs.Trim.Length > 0 Then
                    strPosRs = Mid(strPosRs, 1, strPosRs.Trim.Length - 1)
                End If
            Else
                If DataGridPendenzenAbt.Selected.Rows.Count > 0 AndAlso Not (IsNothing(DataGridPendenzenAbt.ActiveRow)) Then
                    intRow = DataGridPendenzenAbt.ActiveRow.Index
                End If
                intPendenzenListeId = DataGridPendenzenAbt.DisplayLayout.Rows(intRow).Cells(0).Value
                strPosRs = CStr(intPendenzenListeId)
            End If
            ' Reset before the copy. The value read after DatenKopieren is the one selected, so if
            ' it is still 0, ZeileMarkierenMit receives 0.
            intPendenzenListeIdNeu = 0
            Call DatenKopieren(strPosRs, Date.MinValue, 0, "")
            Call PopulateDataGridPendenzenAbt()
            ' The display is cleared after the reload, and the row is then marked by ID.
            Call DatenAnzeigeLoeschen()
            intPendenzenListeId = intPendenzenListeIdNeu
            Call ZeileMarkierenMit(intPendenzenListeId)

            Call Seite1Frei()

        Else
            MsgBox("Bitte zuerst eine Pendenz wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Guarded by bolChange so the grid is not reloaded while the form itself sets control values.
    ''' </summary>
    Private Sub cbmitErledigt3_CheckedChanged(sender As Object, e As EventArgs)
        If bolChange = True Then
            Call DatenAnzeigeLoeschen()

            Call PopulateDataGridPendenzenPro()
        End If
    End Sub

    ''' <summary>
    ''' A new department filter clears the details and reloads the department grid.
    ''' </summary>
    Private Sub cmbAbteilung3_SelectionChanged(sender As Object, e As EventArgs) Handles cmbAbteilung3.SelectionChanged
        If bolChange = True Then
            Call DatenAnzeigeLoeschen()

            Call PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' The save button showing "&amp;Speichern" while enabled means there are unsaved edits. On Yes
    ''' the form closes only if DatenSpeichern returns True. On No it closes without saving.
    ''' </summary>
    Private Sub btnQuit3_Click(sender As Object, e As EventArgs) Handles btnQuit3.Click
        If btnNeuSave.Enabled = True And btnNeuSave.Text = "&Speichern" Then
            If MsgBox("Wollen Sie die Änderung(en) speichern?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                If DatenSpeichern() Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Switches the project sort to "pro" and highlights this label in blue while resetting the
    ''' other label. It also sets cmbProjekteNummer's TabIndex to 105. Clicking the already active
    ''' label does nothing, because its colour is no longer ControlText.
    ''' </summary>
    Private Sub lblProjekt_Click(sender As Object, e As EventArgs) Handles lblProjekt.Click
        If lblProjekt.ForeColor = SystemColors.ControlText Then
            lblProjekt.ForeColor = Color.Blue
            lblProjektNr.ForeColor = SystemColors.ControlText
            cmbProjekteNummer.TabIndex = 105
            strSortPro = "pro"
        End If

    End Sub

    Private Sub btnValidieren_Click(sender As Object, e As EventArgs) Handles btnValidieren.Click
        ' The spell-check dialog can change the comment text, so the active tab's page is marked
        ' as changed afterwards with the same dispatch as the date pickers.
        UltraSpellChecker.ShowSpellCheckDialog(txtKommentar)

        If TabControl1.SelectedIndex = 0 Then
            Call Seite1Geaendert()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Call Seite2Geaendert()
        Else
            Call Seite3Geaendert()
        End If
    End Sub

    Private Sub btnValidieren2_Click(sender As Object, e As EventArgs) Handles btnValidieren2.Click
        ' Same as btnValidieren_Click, but for the remarks text box.
        UltraSpellChecker.ShowSpellCheckDialog(txtBemerkungen)

        If TabControl1.SelectedIndex = 0 Then
            Call Seite1Geaendert()
        ElseIf TabControl1.SelectedIndex = 1 Then
            Call Seite2Geaendert()
        Else
            Call Seite3Geaendert()
        End If
    End Sub

    ''' <summary>
    ''' Each filter combo reloads only its own grid: the employee grid here, then the project grid,
    ''' then the department grid below.
    ''' </summary>
    Private Sub cmbWelchePendenzen_ValueChanged(sender As Object, e As EventArgs) Handles cmbWelchePendenzen.ValueChanged
        If bolChange = True Then
            Call PopulateDataGridPendenzenMit()
        End If
    End Sub

    Private Sub cmbWelchePendenzen2_ValueChanged(sender As Object, e As EventArgs) Handles cmbWelchePendenzen2.ValueChanged
        If bolChange = True Then
            Call PopulateDataGridPendenzenPro()
        End If
    End Sub

    Private Sub cmbWelchePendenzen3_ValueChanged(sender As Object, e As EventArgs) Handles cmbWelchePendenzen3.ValueChanged
        If bolChange = True Then
            Call PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of lblProjekt_Click: it sorts by "pronr" and sets cmbProjekteNummer's TabIndex
    ''' to 4.
    ''' </summary>
    Private Sub lblProjektNr_Click(sender As Object, e As EventArgs) Handles lblProjektNr.Click
        If lblProjektNr.ForeColor = SystemColors.ControlText Then
            lblProjektNr.ForeColor = Color.Blue
            lblProjekt.ForeColor = SystemColors.ControlText
            cmbProjekteNummer.TabIndex = 4
            strSortPro = "pronr"
        End If
    End Sub

    ''' <summary>
    ''' Selects the cmbProjekteCode item whose DataValue equals the selected project number's
    ''' DataValue. It searches linearly from item 0. With no selection or a non-numeric value, item
    ''' 0 is selected.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        Dim intNummer As Integer
        Dim i As Integer

        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then

            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                intNummer = cmbProjekteNummer.SelectedItem.DataValue
                '/// das passende Codeitem suchen
                i = 0
                While cmbProjekteCode.Items(i).DataValue <> intNummer
                    i = i + 1
                End While
                cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(i)
            Else
                cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
            End If
        Else
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of setProjekteCodeItem: selects the cmbProjekteNummer item whose DataValue matches
    ''' the selected code item, or item 0 otherwise.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        Dim intCode As Integer
        Dim i As Integer

        If Not IsNothing(cmbProjekteCode.SelectedItem) Then

            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                intCode = cmbProjekteCode.SelectedItem.DataValue
                '/// das passende Nummernitem suchen
                i = 0
                While cmbProjekteNummer.Items(i).DataValue <> intCode
                    i = i + 1
                End While
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(i)
            Else
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
            End If
        Else
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Same matching for the search combo boxes, but the loop also stops once i reaches the item
    ''' count.
    ''' </summary>
    Private Sub setProjekteCodeSucheItem()
        Dim intNummer As Integer
        Dim i As Integer

        If Not IsNothing(cmbProjektNummerSuche.SelectedItem) Then
            If IsNumeric(cmbProjektNummerSuche.SelectedItem.DataValue) Then
                intNummer = cmbProjektNummerSuche.SelectedItem.DataValue
                '/// das passende Codeitem suchen
                i = 0
                While i < cmbProjektCodeSuche.Items.Count And cmbProjektCodeSuche.Items(i).DataValue <> intNummer
                    i = i + 1
                End While
                cmbProjektCodeSuche.SelectedItem = cmbProjektCodeSuche.Items(i)
            Else
                cmbProjektCodeSuche.SelectedItem = cmbProjektCodeSuche.Items(0)
            End If
        Else
            cmbProjektCodeSuche.SelectedItem = cmbProjektCodeSuche.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' When focus leaves the code box, a listed selection is copied to the number box. Typed text
    ''' that matches no item is cleared, and both boxes end with no selection.
    ''' </summary>
    Private Sub cmbProjekteCode_Leave(sender As Object, e As EventArgs) Handles cmbProjekteCode.Leave
        If bolChange = True Then
            If cmbProjekteCode.SelectedIndex >= 0 Then
                Call setProjekteNummerItem()
            Else
                cmbProjekteCode.Text = ""
                cmbProjekteCode.SelectedIndex = -1

                cmbProjekteNummer.SelectedIndex = -1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counterpart for the number box: a listed selection updates the code box, otherwise the text
    ''' of both boxes is cleared.
    ''' </summary>
    Private Sub cmbProjekteNummer_Leave(sender As Object, e As EventArgs) Handles cmbProjekteNummer.Leave
        If bolChange = True Then
            If cmbProjekteNummer.SelectedIndex >= 0 Then
                Call setProjekteCodeItem()
            Else
                cmbProjekteNummer.Text = ""
                cmbProjekteCode.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Like the other date pickers, the first two characters are selected on entry.
    ''' </summary>
    Private Sub dtpDatFristIntern_Enter(sender As Object, e As EventArgs) Handles dtpDatFristIntern.Enter
        dtpDatFristIntern.SelectionStart = 0
        dtpDatFristIntern.SelectionLength = 2
    End Sub

End Class
