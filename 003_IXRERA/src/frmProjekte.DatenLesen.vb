' Loads the project whose code matches a search text into this form's controls. DatenLesen runs a
' parameterised query that joins the project with its address, department, employee and currency
' rows. It copies each column into text boxes, check boxes, date editors and form fields, and
' builds a multi-line address label. It then sets the combo boxes and calls the group, service and
' staff readers with the loaded ids. bolChange is False while the fields are filled, and errors
' raised after the reader opens are shown in a message box instead of reaching the caller.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes a project code pattern, resets the form, reads the matching row and fills every field,
    ''' then loads the dependent lists and updates the window title.
    ''' </summary>
    Public Sub DatenLesen(ByVal strSuche As String)

        'Daten lesen und in die Felder laden

        Dim cnnPro As SqlConnection
        Dim dadPro As SqlDataAdapter
        Dim retPro As SqlDataReader
        Dim comPro As SqlCommand
        Dim strAdresse As String

        ' Each apostrophe becomes the LIKE wildcard %, so a search for O'Neil matches O%Neil. No
        ' other wildcard is added, so input without % or an apostrophe needs the whole code to
        ' match.
        strSuche = Replace(strSuche, "'", "%")

        ' The form is reset before reading, and strProjekteCode is emptied. If no row matches, the
        ' title at the end shows no code.
        FelderNeu()
        bolChange = False
        strProjekteCode = ""

        ' The reader reads by ordinal, so the order of this select list is the contract for every
        ' GetXxx(n) below, and inserting a column shifts them all. Ordinals 11, 12 and 21 are
        ' selected but not read. The INNER JOIN drops projects without a matching address row,
        ' while the LEFT JOINs give NULL department, employee or currency columns (22 to 24) when
        ' no match exists.
        Dim strSQL As String = "SELECT mProjekte.ProjekteId, mProjekte.ProjekteCode, mProjekte.AdressenId, mProjekte.ProjekteNummer, mProjekte.PersonenKOnto, mProjekte.FibuKonto, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, mProjekte.Bemerkungen3,mProjekte.Bemerkungen4, mProjekte.ProjekteGruppen, mProjekte.Zustaendig, mProjekte.AbteilungId, mProjekte.AnsatzNummer, mProjekte.AnsatzBetrag, mProjekte.Budget, mProjekte.BudgetStd, mProjekte.Limite, mProjekte.LimiteStd, mProjekte.MWSTberechnen, mProjekte.Gesperrt, mProjekte.Status,  mAbteilung.AbteilungName,mMitarbeiter.Kurzzeichen,mWaehrung.Code,  mAdressen.Name, mAdressen.VorName, mAdressen.Zusatz1, mAdressen.Zusatz2,  mAdressen.Strasse, mAdressen.Postfach, mAdressen.PLZ, mAdressen.Ort, mProjekte.RapportJahr, mProjekte.Bemerkungen5, mProjekte.Bemerkungen6, mProjekte.LeistungenGruppenId,  mProjekte.RabattRechnungen, mProjekte.RabattLeistungen, mProjekte.Auftragseingang, mProjekte.UpdatedDate, mProjekte.Auftragsende  FROM mProjekte INNER JOIN mAdressen ON mProjekte.AdressenId = mAdressen.AdressenId LEFT OUTER JOIN mAbteilung ON mProjekte.AbteilungId = mAbteilung.AbteilungId   LEFT OUTER JOIN mMitarbeiter ON mProjekte.Zustaendig = mMitarbeiter.MitarbeiterId  LEFT OUTER JOIN mWaehrung ON mProjekte.WaehrungId = mWaehrung.WaehrungId  WHERE mProjekte.ProjekteCode LIKE @Suche AND mProjekte.FirmaId = @FirmaId"
        cnnPro = New SqlConnection
        dadPro = New SqlDataAdapter

        cnnPro.ConnectionString = myConnectionString
        ' Opening the connection and executing the reader happen outside the Try, so a failure
        ' there goes to the caller instead of the message box.
        cnnPro.Open()

        comPro = New SqlCommand
        comPro.Connection = cnnPro
        comPro.CommandText = strSQL
        comPro.Parameters.AddWithValue("@Suche", strSuche)
        ' Limits the search to the current firm held in gFirma.
        comPro.Parameters.AddWithValue("@FirmaId", gFirma)

        retPro = comPro.ExecuteReader

        Try
            ' A LIKE pattern can match several projects. Each row overwrites the same controls and
            ' fields, so the last row read is the one shown.
            Do While retPro.Read

                'ProjekteId
                If retPro.IsDBNull(0) Then
                    intProjekteId = 0
                Else
                    intProjekteId = retPro.GetInt32(0)
                End If
                'ProjekteCode
                If retPro.IsDBNull(1) Then
                    strProjekteCode = ""
                    txtProCode.Text = ""
                Else
                    ' Only the code goes through fncText. The result is kept in strProjekteCode
                    ' for the title and also shown in the text box.
                    strProjekteCode = fncText(retPro.GetString(1))
                    txtProCode.Text = strProjekteCode
                End If
                'AdressenId
                If retPro.IsDBNull(2) Then
                    intAdressenId = 0
                Else
                    intAdressenId = retPro.GetInt32(2)
                End If
                'Projektnummer
                If retPro.IsDBNull(3) Then
                    txtProNr.Text = ""
                Else
                    txtProNr.Text = retPro.GetString(3)
                End If
                'Personen Konto
                If retPro.IsDBNull(4) Then
                    txtPersKonto.Text = ""
                Else
                    ' The integer is assigned straight to Text and relies on VB's implicit
                    ' conversion to a string. The Fibu column below is handled the same way.
                    txtPersKonto.Text = retPro.GetInt32(4)
                End If
                'Fibu
                If retPro.IsDBNull(5) Then
                    txtFibu.Text = ""
                Else
                    txtFibu.Text = retPro.GetInt32(5)
                End If
                'Bemerkungen1
                If retPro.IsDBNull(6) Then
                    txtBemerkung1.Text = ""
                Else
                    txtBemerkung1.Text = retPro.GetString(6)
                End If
                'Bemerkungen2
                If retPro.IsDBNull(7) Then
                    txtBemerkung2.Text = ""
                Else
                    txtBemerkung2.Text = retPro.GetString(7)
                End If
                'Bemerkungen3
                If retPro.IsDBNull(8) Then
                    txtBemerkung3.Text = ""
                Else
                    txtBemerkung3.Text = retPro.GetString(8)
                End If
                'Bemerkungen4
                If retPro.IsDBNull(9) Then
                    txtBemerkung4.Text = ""
                Else
                    txtBemerkung4.Text = retPro.GetString(9)
                End If
                'Projektgruppen
                If retPro.IsDBNull(10) Then
                    ' A NULL group column becomes a fixed row of dots, which ProjektGruppenLesen
                    ' receives after the loop.
                    strProGru = "........................................"
                Else
                    strProGru = retPro.GetString(10)
                End If
                'AnsatzNr
                If retPro.IsDBNull(13) Then
                    ' A NULL rate number defaults to 1. It is applied to cmbAnsatz after the loop.
                    intAnsatzNr = 1
                Else
                    intAnsatzNr = retPro.GetInt32(13)
                End If
                'AnsatzBetrag
                If retPro.IsDBNull(14) Then
                    ' NULL amounts are formatted as 0, so an empty column and a stored zero look
                    ' the same on screen.
                    txtAnsatzBetrag.Text = fncSetFormatControl(0)
                Else
                    txtAnsatzBetrag.Text = fncSetFormatControl(retPro.GetDouble(14))
                End If
                'Budget
                If retPro.IsDBNull(15) Then
                    txtBudget.Text = fncSetFormatControl(0)
                Else
                    txtBudget.Text = fncSetFormatControl(retPro.GetDouble(15))
                End If
                'BudgetStd
                If retPro.IsDBNull(16) Then
                    txtBudgetStd.Text = fncSetFormatControl(0)
                Else
                    txtBudgetStd.Text = fncSetFormatControl(retPro.GetDouble(16))
                End If
                'Limite
                If retPro.IsDBNull(17) Then
                    txtLimite.Text = fncSetFormatControl(0)
                Else
                    txtLimite.Text = fncSetFormatControl(retPro.GetDouble(17))
                End If
                'LimiteStd
                If retPro.IsDBNull(18) Then
                    txtLimiteStd.Text = fncSetFormatControl(0)
                Else
                    txtLimiteStd.Text = fncSetFormatControl(retPro.GetDouble(18))
                End If
                'MWSTberechnen
                If retPro.IsDBNull(19) Then
                    ' The flag is stored as text, and only the exact string "1" checks the box.
                    ' NULL or any other value leaves it unchecked.
                    cbKeineMWST.Checked = False
                ElseIf retPro.GetString(19) = "1" Then
                    cbKeineMWST.Checked = True
                Else
                    cbKeineMWST.Checked = False
                End If
                'Gesperrt
                If retPro.IsDBNull(20) Then
                    cbProjektGesperrt.Checked = False
                ElseIf retPro.GetString(20) = "1" Then
                    cbProjektGesperrt.Checked = True
                Else
                    cbProjektGesperrt.Checked = False
                End If

                'AbteilungName
                If retPro.IsDBNull(22) Then
                    ' Department, employee short code and currency are kept in fields and written
                    ' to their combo boxes only after the reader is closed.
                    strAbteilungName = ""
                Else
                    strAbteilungName = retPro.GetString(22)
                End If
                'Kurzzeichen
                If retPro.IsDBNull(23) Then
                    strKurzzeichen = ""
                Else
                    strKurzzeichen = retPro.GetString(23)
                End If
                'Wahrung
                If retPro.IsDBNull(24) Then
                    strWaehrung = ""
                Else
                    strWaehrung = retPro.GetString(24)
                End If
                'Adresse
                strAdresse = ""
                ' Name is ordinal 25 and first name is ordinal 26. Both give "first name" plus a
                ' space plus "name". A blank first name gives the name alone, and a NULL name with
                ' a first name gives the first name alone.
                If retPro.IsDBNull(25) Then
                    If Not retPro.IsDBNull(26) Then
                        strAdresse = retPro.GetString(26)
                    End If
                Else
                    If Not retPro.IsDBNull(26) Then
                        If retPro.GetString(26).Trim.Length > 0 Then
                            strAdresse = retPro.GetString(26) & " " & retPro.GetString(25)
                        Else
                            strAdresse = retPro.GetString(25)
                        End If
                    Else
                        strAdresse = retPro.GetString(25)
                    End If
                End If
                ' Each of the two extra lines, street and post box is appended on its own line
                ' only when it is non-NULL and not blank.
                If Not retPro.IsDBNull(27) Then
                    If retPro.GetString(27).Trim.Length > 0 Then
                        strAdresse = strAdresse & vbCrLf & retPro.GetString(27)
                    End If
                End If
                If Not retPro.IsDBNull(28) Then
                    If retPro.GetString(28).Trim.Length > 0 Then
                        strAdresse = strAdresse & vbCrLf & retPro.GetString(28)
                    End If
                End If
                If Not retPro.IsDBNull(29) Then
                    If retPro.GetString(29).Trim.Length > 0 Then
                        strAdresse = strAdresse & vbCrLf & retPro.GetString(29)
                    End If
                End If
                If Not retPro.IsDBNull(30) Then
                    If retPro.GetString(30).Trim.Length > 0 Then
                        strAdresse = strAdresse & vbCrLf & retPro.GetString(30)
                    End If
                End If
                ' The postcode line is always started, even when the postcode is empty, so the
                ' town always ends up on the last line. For example, with first name X, name Y,
                ' street Weg 1, postcode 8000 and town Bern, the label reads "X Y", "Weg 1", "8000
                ' Bern".
                If Not retPro.IsDBNull(31) Then
                    If retPro.GetString(31).Trim.Length > 0 Then
                        strAdresse = strAdresse & vbCrLf & retPro.GetString(31) & " "
                    Else
                        strAdresse = strAdresse & vbCrLf
                    End If
                Else
                    strAdresse = strAdresse & vbCrLf
                End If
                If Not retPro.IsDBNull(32) Then
                    strAdresse = strAdresse & retPro.GetString(32)
                End If
                lblAdresse.Text = strAdresse
                'RapportZusatz
                If retPro.IsDBNull(33) Then
                    txtRapZusatz.Text = ""
                Else
                    ' Ordinal 33 is the RapportJahr column, shown in txtRapZusatz.
                    txtRapZusatz.Text = retPro.GetString(33)
                End If
                'Bemerkungen5 und 6
                If retPro.IsDBNull(34) Then
                    txtBemerkung5.Text = ""
                Else
                    txtBemerkung5.Text = retPro.GetString(34)
                End If
                If retPro.IsDBNull(35) Then
                    txtBemerkung6.Text = ""
                Else
                    txtBemerkung6.Text = retPro.GetString(35)
                End If
                'LstGruppenId
                If retPro.IsDBNull(36) Then
                    intLstGruppenId = 0
                Else
                    intLstGruppenId = retPro.GetInt32(36)
                End If
                'RabattRechnungen
                If retPro.IsDBNull(37) Then
                    txtRabattRechnungen.Value = 0
                Else
                    ' The raw column value goes straight into the editor's Value, with no
                    ' conversion.
                    txtRabattRechnungen.Value = retPro.GetValue(37)
                End If
                'RabattLeistungen
                If retPro.IsDBNull(38) Then
                    txtRabattLeistungen.Value = 0
                Else
                    txtRabattLeistungen.Value = retPro.GetValue(38)
                End If
                'Auftragseingang
                If retPro.IsDBNull(39) Then
                    ' Setting Nothing clears the date editor when the column is NULL.
                    umeDatEroeffnung.Value = Nothing
                Else
                    umeDatEroeffnung.Value = retPro.GetDateTime(39)
                End If
                'UpdatedDate
                If retPro.IsDBNull(40) Then
                    umeDatMut.Value = Nothing
                Else
                    umeDatMut.Value = retPro.GetDateTime(40)
                End If
                'Auftragsende
                If retPro.IsDBNull(41) Then
                    umeDatEnde.Value = Nothing
                Else
                    umeDatEnde.Value = retPro.GetDateTime(41)
                End If

            Loop

            ' The reader and connection are closed here, before the combo boxes are set and the
            ' dependent readers run.
            retPro.Close()
            cnnPro.Close()
            cnnPro.Dispose()

            cmbAbteilung.Text = strAbteilungName
            cmbMitarbeiter.Text = strKurzzeichen
            cmbWaehrung.Text = strWaehrung
            ' The rate number is converted implicitly to text to select the combo entry.
            cmbAnsatz.Text = intAnsatzNr

            ' LstGruppenLesen is called only for a positive id, and a NULL id (stored as 0) clears
            ' the combo. The three calls that follow use strProGru and intProjekteId as the loop
            ' left them.
            If intLstGruppenId > 0 Then

                strLstGruppen = LstGruppenLesen(intLstGruppenId)
                cmbLeistungenGruppen.Text = strLstGruppen
            Else
                cmbLeistungenGruppen.Text = ""
            End If

            'Projektgruppen lesen
            ProjektGruppenLesen(strProGru)

            'Projektleistungsposten lesen
            ProjektLeistungenLesen(intProjekteId)

            'Projektmitarbeiterpositionen lesen
            ProjektMitarbeiterLesen(intProjekteId)

            ' The old and changed code both start as the trimmed text of the code box.
            strProjekteCodeAlt = txtProCode.Text.Trim
            strProjekteCodeMut = strProjekteCodeAlt

        Catch ex As Exception

            ' The error is only shown. Execution then continues to re-enable bolChange and set the
            ' title.
            MsgBox(ex.Message, vbCritical, "SIEMI")

        End Try

        ' bolChange is set back to True on both the success and error paths, so it is False only
        ' while this method fills the fields.
        bolChange = True
        ' With no match, strProjekteCode is still empty, so the title ends after the dash.
        Me.Text = gProjektBezeichnungMZ & " bearbeiten - " & strProjekteCode

    End Sub

End Class
