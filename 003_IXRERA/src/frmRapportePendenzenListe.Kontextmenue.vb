' Shows or hides the detail-form controls of a pending item according to the per-type settings
' table mPendenzArten, and loads that type's defaults into form fields. Those defaults are copied
' into the input controls only while the form is in save mode. A separate helper returns the
' highest PendenzenListeId for an employee and project pair. Every context-menu handler flips its
' own Checked state and then rebuilds the grid that belongs to the currently selected tab. The
' database work runs only when myDatabase is "MSSQL"; for any other setting the queries are
' skipped.
Imports GemBox.Document
Imports Infragistics.Win
Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the single settings row for strArt and drives control visibility from its boolean
    ''' columns. It also fills strPrioritaet, intWiederholungDef, intWiederholungAddJahre,
    ''' intTageAusblenden and intAnzeigeTageVorher. bolWechseln forces the type's default repetition
    ''' to replace a value already entered.
    ''' </summary>
    Private Sub FelderAnzeigenFuer(strArt As String, Optional bolWechseln As Boolean = False)
        ' A blank or whitespace-only type skips everything, including the tab-dependent enabling
        ' at the end.
        If strArt.Trim.Length > 0 Then
            If myDatabase = "MSSQL" Then
                Dim strSelect As String
                Dim cn As New SqlClient.SqlConnection
                Dim cmd As New SqlClient.SqlCommand
                strSelect = "SELECT DatumEingang, DatumErfassung, DatumErledigt, Prioritaet, PrioritaetDef, "
                strSelect &= "Wiederholung, WiederholungDef, WiederholungAddJahre, "
                strSelect &= "Monat1, Monat2, FallNr, Jahr, AusblendenNachTage, TageAusblenden, ProzentErledigt, TageVorherAnzeigen, AnzeigeTageVorher, FristIntern, Dauer"
                strSelect &= " from mPendenzArten where Art = @Art"
                cn.ConnectionString = myConnectionString
                ' The connection is opened before the Try, so a failed Open reaches the caller
                ' instead of the message box.
                cn.Open()
                Try
                    With cmd
                        .Connection = cn
                        .CommandText = strSelect
                        .Parameters.AddWithValue("@Art", strArt)
                    End With
                    Dim myReader As SqlClient.SqlDataReader = cmd.ExecuteReader
                    ' If several rows match, the last row's non-null values win. If no row
                    ' matches, every control and field keeps its previous state.
                    While myReader.Read
                        ' For these flags a NULL column leaves the control's current visibility
                        ' untouched rather than hiding it.
                        If Not myReader.IsDBNull(0) Then
                            dtpDatEingang.Visible = myReader.GetBoolean(0)
                            lbDatEingang.Visible = myReader.GetBoolean(0)
                            btnEingang.Visible = myReader.GetBoolean(0)
                        End If
                        If Not myReader.IsDBNull(1) Then
                            dtpDatErfasst.Visible = myReader.GetBoolean(1)
                            lbDatErfasst.Visible = myReader.GetBoolean(1)
                            btnErfassung.Visible = myReader.GetBoolean(1)
                        End If
                        If Not myReader.IsDBNull(2) Then
                            dtpDatErledigt.Visible = myReader.GetBoolean(2)
                            lbDatErledigt.Visible = myReader.GetBoolean(2)
                            btnErledigt.Visible = myReader.GetBoolean(2)
                            btnErledigtNein.Visible = myReader.GetBoolean(2)
                        End If
                        If Not myReader.IsDBNull(3) Then
                            cmbPrioritaet.Visible = myReader.GetBoolean(3)
                            lbPrioritaet.Visible = myReader.GetBoolean(3)
                        End If
                        ' A NULL default priority leaves strPrioritaet at whatever an earlier call
                        ' stored.
                        If Not myReader.IsDBNull(4) Then
                            strPrioritaet = myReader.GetString(4)
                        End If
                        If Not myReader.IsDBNull(5) Then
                            uneWiederholung.Visible = myReader.GetBoolean(5)
                            lbWiederholung.Visible = myReader.GetBoolean(5)
                            lbWiederholungMte.Visible = myReader.GetBoolean(5)
                        End If
                        If Not myReader.IsDBNull(6) Then
                            ' An entered repetition is kept unless it is 0 or the type is being
                            ' switched. Example: uneWiederholung shows 3, bolWechseln is False and
                            ' the table holds 12, so 3 is kept. With 0 shown or bolWechseln True,
                            ' 12 is taken.
                            If uneWiederholung.Value = 0 Or bolWechseln = True Then
                                intWiederholungDef = myReader.GetValue(6)
                            Else
                                intWiederholungDef = uneWiederholung.Value
                            End If
                        Else
                            intWiederholungDef = 0
                        End If
                        ' This value is only stored here; nothing in this method applies it to a
                        ' control.
                        If Not myReader.IsDBNull(7) Then
                            intWiederholungAddJahre = myReader.GetValue(7)
                        Else
                            intWiederholungAddJahre = 0
                        End If
                        If Not myReader.IsDBNull(8) Then
                            cmbErfasstBis.Visible = myReader.GetBoolean(8)
                            lbErfasstBis.Visible = myReader.GetBoolean(8)
                        End If
                        If Not myReader.IsDBNull(9) Then
                            cmbEingangBis.Visible = myReader.GetBoolean(9)
                            lbEingangBis.Visible = myReader.GetBoolean(9)
                        End If
                        If Not myReader.IsDBNull(10) Then
                            uneFallNr.Visible = myReader.GetBoolean(10)
                            lbFallNr.Visible = myReader.GetBoolean(10)
                        End If
                        If Not myReader.IsDBNull(11) Then
                            uneJahr.Visible = myReader.GetBoolean(11)
                            lbJahr.Visible = myReader.GetBoolean(11)
                        End If
                        If Not myReader.IsDBNull(12) Then
                            uneAusbAnzTage.Visible = myReader.GetBoolean(12)
                            lbAusbAnzTage.Visible = myReader.GetBoolean(12)
                        End If
                        If Not myReader.IsDBNull(13) Then
                            ' A NULL column resets the field to 0 rather than keeping the earlier
                            ' value, unlike strPrioritaet.
                            intTageAusblenden = myReader.GetValue(13)
                        Else
                            intTageAusblenden = 0
                        End If
                        If Not myReader.IsDBNull(14) Then
                            uneProzentErledigt.Visible = myReader.GetBoolean(14)
                            lbProzentErledigt.Visible = myReader.GetBoolean(14)
                        End If
                        If Not myReader.IsDBNull(15) Then
                            uneAnzeigeTageVorher.Visible = myReader.GetBoolean(15)
                            lbAnzeigeTageVorher.Visible = myReader.GetBoolean(15)
                        End If
                        If Not myReader.IsDBNull(16) Then
                            intAnzeigeTageVorher = myReader.GetValue(16)
                        Else
                            intAnzeigeTageVorher = 0
                        End If
                        ' Unlike the earlier flags, a NULL here hides the internal-deadline picker
                        ' and its label.
                        If Not myReader.IsDBNull(17) Then
                            dtpDatFristIntern.Visible = myReader.GetBoolean(17)
                            lblFristIntern.Visible = myReader.GetBoolean(17)
                        Else
                            dtpDatFristIntern.Visible = False
                            lblFristIntern.Visible = False
                        End If
                        ' NULL hides the duration input and label, matching the deadline handling
                        ' above.
                        If Not myReader.IsDBNull(18) Then
                            uneDauer.Visible = myReader.GetBoolean(18)
                            lblDauer.Visible = myReader.GetBoolean(18)
                        Else
                            uneDauer.Visible = False
                            lblDauer.Visible = False
                        End If
                    End While
                    myReader.Close()
                Catch exc As Exception
                    ' After an error the remaining assignments are skipped and the reader is not
                    ' closed. The method then continues with cleanup and the default copying.
                    MsgBox(exc.Message)
                End Try
                ' Runs whether or not the query failed, releasing the command and closing the
                ' connection.
                cmd.Dispose()
                cn.Close()
                ' The caption is compared exactly, including the ampersand mnemonic. With any
                ' other caption the loaded defaults stay in the fields without reaching the
                ' controls.
                If btnNeuSave.Text = "&Speichern" Then
                    cmbPrioritaet.Text = strPrioritaet
                    uneWiederholung.Value = intWiederholungDef
                    uneAnzeigeTageVorher.Value = intAnzeigeTageVorher
                    uneAusbAnzTage.Value = intTageAusblenden
                End If
                ' This only ever disables the done button. When the value is not a date, both
                ' buttons keep their previous enabled state.
                If IsDate(dtpDatErledigt.Value) Then
                    btnErledigt.Enabled = False
                    btnErledigtNein.Enabled = True
                End If
            ElseIf myDatabase = " ThenPervasive" Then
            End If
            ' Runs regardless of the database setting. Tab 1 locks both project selectors; tab 0
            ' and any other index enable all three combos.
            If TabControl1.SelectedIndex = 0 Then
                cmbProjekteCode.Enabled = True
                cmbProjekteNummer.Enabled = True
                cmbAbteilung.Enabled = True
            ElseIf TabControl1.SelectedIndex = 1 Then
                cmbProjekteCode.Enabled = False
                cmbProjekteNummer.Enabled = False
                cmbAbteilung.Enabled = True
            Else
                cmbProjekteCode.Enabled = True
                cmbProjekteNummer.Enabled = True
                cmbAbteilung.Enabled = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns the highest PendenzenListeId for the given employee and project. Example: ids 4, 9
    ''' and 12 give 12. The result is 0 when nothing matches, when the query fails, or when the
    ''' database is not MSSQL.
    ''' </summary>
    Private Function PendenzenListeLetzteNr(intMitId As Integer, intProId As Integer) As Integer
        Dim intNr As Integer = 0
        If myDatabase = "MSSQL" Then
            Dim strSelect As String
            Dim cn As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            ' MAX returns one row holding NULL when no record matches, so the NULL check below
            ' leaves intNr at 0.
            strSelect = "Select Max(PendenzenListeId) from mPendenzenListe where MitarbeiterId = @MitId"
            strSelect &= " And ProjekteId = @ProId"
            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                With cmd
                    .Connection = cn
                    .CommandText = strSelect
                    .Parameters.AddWithValue("@MitId", intMitId)
                    .Parameters.AddWithValue("@ProId", intProId)
                End With
                Dim myReader As SqlClient.SqlDataReader = cmd.ExecuteReader
                While myReader.Read
                    If Not myReader.IsDBNull(0) Then
                        ' GetInt32 requires the column to be a 32-bit integer; any other type
                        ' throws and ends in the message box with 0 returned.
                        intNr = myReader.GetInt32(0)
                    End If
                End While
                myReader.Close()
            Catch exc As Exception
                ' The error is only reported, so callers cannot tell a failure from an empty
                ' result.
                MsgBox(exc.Message)
            End Try
            cmd.Dispose()
            cn.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If

        ' The Pervasive branch does nothing, so intNr is still 0 there.
        Return intNr
    End Function


    ''' <summary>
    ''' Each column toggle flips its menu item first and only then rebuilds the grid. Tab 0 uses the
    ''' employee grid, tab 1 the project grid and every other index the department grid.
    ''' </summary>
    Private Sub cmDatumEingang_Click(sender As Object, e As EventArgs) Handles cmDatumEingang.Click
        cmDatumEingang.Checked = Not cmDatumEingang.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same toggle-then-rebuild pattern for the captured-date column.
    ''' </summary>
    Private Sub cmDatumErfasst_Click(sender As Object, e As EventArgs) Handles cmDatumErfasst.Click
        cmDatumErfasst.Checked = Not cmDatumErfasst.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the first month column.
    ''' </summary>
    Private Sub cmMonat1_Click(sender As Object, e As EventArgs) Handles cmMonat1.Click
        cmMonat1.Checked = Not cmMonat1.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the second month column.
    ''' </summary>
    Private Sub cmMonat2_Click(sender As Object, e As EventArgs) Handles cmMonat2.Click
        cmMonat2.Checked = Not cmMonat2.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the case-number column.
    ''' </summary>
    Private Sub cmFallNr_Click(sender As Object, e As EventArgs) Handles cmFallNr.Click
        cmFallNr.Checked = Not cmFallNr.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the year column.
    ''' </summary>
    Private Sub cmJahr_Click(sender As Object, e As EventArgs) Handles cmJahr.Click
        cmJahr.Checked = Not cmJahr.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the repetition-months column.
    ''' </summary>
    Private Sub cmWiederholungAnzMte_Click(sender As Object, e As EventArgs) Handles cmWiederholungAnzMte.Click
        cmWiederholungAnzMte.Checked = Not cmWiederholungAnzMte.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the updated-date column.
    ''' </summary>
    Private Sub cmUpdatedDate_Click(sender As Object, e As EventArgs) Handles cmUpdatedDate.Click
        cmUpdatedDate.Checked = Not cmUpdatedDate.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the new-date column.
    ''' </summary>
    Private Sub cmDatumNeu_Click(sender As Object, e As EventArgs) Handles cmDatumNeu.Click
        cmDatumNeu.Checked = Not cmDatumNeu.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the hide-after-days column.
    ''' </summary>
    Private Sub cmAusblendenNachTage_Click(sender As Object, e As EventArgs) Handles cmAusblendenNachTage.Click
        cmAusblendenNachTage.Checked = Not cmAusblendenNachTage.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the department column; on the department tab this rebuilds the department
    ''' grid itself.
    ''' </summary>
    Private Sub cmAbteilung_Click(sender As Object, e As EventArgs) Handles cmAbteilung.Click
        cmAbteilung.Checked = Not cmAbteilung.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the percent-done column.
    ''' </summary>
    Private Sub cmProzentErledigt_Click(sender As Object, e As EventArgs) Handles cmProzentErledigt.Click
        cmProzentErledigt.Checked = Not cmProzentErledigt.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the responsible-person column.
    ''' </summary>
    Private Sub cmVerantwortlicher_Click(sender As Object, e As EventArgs) Handles cmVerantwortlicher.Click
        cmVerantwortlicher.Checked = Not cmVerantwortlicher.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the internal-deadline column.
    ''' </summary>
    Private Sub cmFristIntern_Click(sender As Object, e As EventArgs) Handles cmFristIntern.Click
        cmFristIntern.Checked = Not cmFristIntern.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the duration column; any tab index other than 0 or 1 falls through to the
    ''' department grid.
    ''' </summary>
    Private Sub cmDauer_Click(sender As Object, e As EventArgs) Handles cmDauer.Click
        cmDauer.Checked = Not cmDauer.Checked
        If TabControl1.SelectedIndex = 0 Then
            PopulateDataGridPendenzenMit()
        ElseIf TabControl1.SelectedIndex = 1 Then
            PopulateDataGridPendenzenPro()
        Else
            PopulateDataGridPendenzenAbt()
        End If
    End Sub
End Class
