' Loads and saves one employee record for this form against SQL Server, and only does so when
' myDatabase is "MSSQL". DatenLesen runs a search on Kurzzeichen, joins mMitarbeiter with
' mAdressen and mAbteilung, and fills the text boxes, hourly-rate editors, blocked checkbox,
' address label and date editors from the result. DatenSpeichern reads the same controls back and
' writes them through a parameterised UPDATE when strModeM is "Edit", or an INSERT when it is
' "Neu". The two methods share the form-level ids, the three date fields with dtpLeer as the "no
' date" marker, and strModeM, which a save clears once it has written.
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmMitarbeiter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from the employee whose Kurzzeichen matches strSuche (a LIKE pattern) within
    ''' company gFirma, then refreshes the Soll/Ist grid and the state of btnNeu1.
    ''' </summary>
    Sub DatenLesen(ByVal strSuche As String)
        ' Stays False for the whole fill and is only set back to True as the last step, so
        ' anything reading it while controls are being assigned sees False.
        bolChange = False


        Dim strSQL As String

        Dim strName As String = ""
        Dim strClean As String = ""


        ' An apostrophe becomes the LIKE wildcard %, so "O'B" searches as "O%B" and matches both
        ' "OB" and "OXXB"; the value is then passed as the @Suche parameter, not pasted into the
        ' SQL text.
        strSuche = Replace(strSuche, "'", "%")

        ' Column order here fixes the reader ordinals used below (0 MitarbeiterId ... 30
        ' DatumVisum1), so a column added or moved in this list must be matched in every GetXxx(n)
        ' call; mAbteilung is an outer join, so AbteilungName can be NULL when no department is
        ' set.
        strSQL = "SELECT mMitarbeiter.MitarbeiterId, mMitarbeiter.AdressenId, mMitarbeiter.Kurzzeichen, mMitarbeiter.FirmaId, " _
                & "mMitarbeiter.Funktion, mMitarbeiter.Bemerkungen1, mMitarbeiter.Bemerkungen2, mMitarbeiter.Bemerkungen3, mMitarbeiter.Bemerkungen4, mMitarbeiter.AbteilungId, mMitarbeiter.StundenAnsatz1, " _
                & " mMitarbeiter.StundenAnsatz2, mMitarbeiter.StundenAnsatz3, mMitarbeiter.StundenAnsatz4, mMitarbeiter.StundenAnsatz5, " _
                & " mMitarbeiter.StundenAnsatz6, mMitarbeiter.StundenAnsatz7, mMitarbeiter.StundenAnsatz8, " _
                & " mMitarbeiter.Status, mAbteilung.AbteilungName, " _
                & " mAdressen.VorName, mAdressen.Name, mAdressen.Zusatz1, mAdressen.Zusatz2, " _
                & "  mAdressen.Strasse, mAdressen.Postfach, mAdressen.PLZ, mAdressen.Ort, " _
                & " mMitarbeiter.Eintritt, mMitarbeiter.Austritt, mMitarbeiter.DatumVisum1  " _
                & "FROM mMitarbeiter INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId LEFT OUTER JOIN " _
                & "mAbteilung ON mMitarbeiter.AbteilungId = mAbteilung.AbteilungId " _
                & "WHERE mMitarbeiter.Kurzzeichen LIKE @Suche AND mMitarbeiter.FirmaId = " & gFirma
        ' Unless cbMitGesp is ticked, the search is limited to rows with Status '0'; the save
        ' stores 1 for a blocked employee, so blocked ones are hidden by default.
        If Not cbMitGesp.Checked Then
            strSQL = strSQL & "AND mMitarbeiter.Status = '0'"
        End If
        ' Every database step of the method sits inside this branch; for any other myDatabase
        ' value only the window title is reset.
        If myDatabase = "MSSQL" Then
            Dim myConn As New SqlConnection
            Dim myda1 As New SqlDataAdapter
            Dim readerM As SqlDataReader
            Dim cmdM As SqlCommand

            myConn.ConnectionString = myConnectionString
            myConn.Open()

            cmdM = New SqlCommand()
            cmdM.Connection = myConn
            cmdM.CommandText = strSQL
            ' Passed as VarChar, so the pattern from strSuche is compared as-is, including any %
            ' the caller or the apostrophe replacement supplied.
            cmdM.Parameters.Add("@Suche", SqlDbType.VarChar).Value = strSuche

            readerM = cmdM.ExecuteReader()
            Try
                ' Datensatz lesen 
                While readerM.Read                        ' Leseschleife

                    ' Each row overwrites the same form fields, so with several matches the last
                    ' row read is what the form shows; with no match the loop body never runs and
                    ' the ids, dates and controls keep their values from before.
                    If readerM.IsDBNull(0) Then
                        intMitarbeiterId = 0
                    Else
                        intMitarbeiterId = readerM.GetInt32(0)
                    End If
                    If readerM.IsDBNull(1) Then
                        intAdressenId = 0
                    Else
                        intAdressenId = readerM.GetInt32(1)
                    End If
                    If readerM.IsDBNull(2) Then
                        txtKurzzeichen.Text = ""
                    Else
                        txtKurzzeichen.Text = readerM.GetString(2)
                    End If
                    If readerM.IsDBNull(3) Then
                        intFirmaId = 0
                    Else
                        intFirmaId = readerM.GetInt32(3)
                    End If
                    If readerM.IsDBNull(4) Then
                        txtFunktion.Text = ""
                    Else
                        txtFunktion.Text = readerM.GetString(4)
                    End If

                    If readerM.IsDBNull(5) Then
                        txtBemerkung1.Text = ""
                    Else
                        txtBemerkung1.Text = readerM.GetString(5)
                    End If
                    If readerM.IsDBNull(6) Then
                        txtBemerkung2.Text = ""
                    Else
                        txtBemerkung2.Text = readerM.GetString(6)
                    End If
                    If readerM.IsDBNull(7) Then
                        txtBemerkung3.Text = ""
                    Else
                        txtBemerkung3.Text = readerM.GetString(7)
                    End If
                    If readerM.IsDBNull(8) Then
                        txtBemerkung4.Text = ""
                    Else
                        txtBemerkung4.Text = readerM.GetString(8)
                    End If

                    If readerM.IsDBNull(9) Then
                        intAbteilungId = 0
                    Else
                        intAbteilungId = readerM.GetInt32(9)
                    End If
                    ' A NULL hourly rate shows as 0, so after a later save the database holds 0
                    ' rather than NULL for that rate.
                    If readerM.IsDBNull(10) Then
                        uneStundenAnsatz1.Value = 0
                    Else
                        uneStundenAnsatz1.Value = readerM.GetDouble(10)
                    End If
                    If readerM.IsDBNull(11) Then
                        uneStundenAnsatz2.Value = 0
                    Else
                        uneStundenAnsatz2.Value = readerM.GetDouble(11)
                    End If
                    If readerM.IsDBNull(12) Then
                        uneStundenAnsatz3.Value = 0
                    Else
                        uneStundenAnsatz3.Value = readerM.GetDouble(12)
                    End If
                    If readerM.IsDBNull(13) Then
                        uneStundenAnsatz4.Value = 0
                    Else
                        uneStundenAnsatz4.Value = readerM.GetDouble(13)
                    End If
                    If readerM.IsDBNull(14) Then
                        uneStundenAnsatz5.Value = 0
                    Else
                        uneStundenAnsatz5.Value = readerM.GetDouble(14)
                    End If
                    If readerM.IsDBNull(15) Then
                        uneStundenAnsatz6.Value = 0
                    Else
                        uneStundenAnsatz6.Value = readerM.GetDouble(15)
                    End If
                    If readerM.IsDBNull(16) Then
                        uneStundenAnsatz7.Value = 0
                    Else
                        uneStundenAnsatz7.Value = readerM.GetDouble(16)
                    End If
                    If readerM.IsDBNull(17) Then
                        uneStundenAnsatz8.Value = 0
                    Else
                        uneStundenAnsatz8.Value = readerM.GetDouble(17)
                    End If

                    ' Status is read as a string and only the exact value "1" ticks the blocked
                    ' checkbox; NULL, "0" or any other text leaves it unticked.
                    If readerM.IsDBNull(18) Then
                        cbMitarbeiterGesperrt.Checked = False
                    ElseIf readerM.GetString(18) = "1" Then
                        cbMitarbeiterGesperrt.Checked = True
                    Else
                        cbMitarbeiterGesperrt.Checked = False
                    End If
                    If readerM.IsDBNull(19) Then
                        strAbteilungName = ""
                    Else
                        strAbteilungName = readerM.GetString(19)
                    End If

                    ' Builds the display name: both parts give "Vorname Name", a blank or NULL
                    ' Vorname gives just Name, and a NULL Name gives just Vorname.
                    strName = ""
                    If readerM.IsDBNull(20) Then
                        If Not readerM.IsDBNull(21) Then
                            strName = readerM.GetString(21)
                        End If
                    Else
                        If readerM.IsDBNull(21) Then
                            strName = readerM.GetString(20)
                        Else
                            If readerM.GetString(20).Trim.Length > 0 Then
                                strName = readerM.GetString(20) + " " + readerM.GetString(21)
                            Else
                                strName = readerM.GetString(21)
                            End If

                        End If
                    End If
                    ' strClean keeps the name without the address lines; it becomes the window
                    ' title at the end of the method.
                    strClean = strName
                    ' Zusatz1, Zusatz2, Strasse and Postfach are each added on a new line only
                    ' when they hold non-blank text, so empty parts leave no blank lines.
                    If Not readerM.IsDBNull(22) Then
                        If readerM.GetString(22).Trim.Length > 0 Then
                            strName = strName + vbCrLf + readerM.GetString(22)
                        End If
                    End If
                    If Not readerM.IsDBNull(23) Then
                        If readerM.GetString(23).Trim.Length > 0 Then
                            strName = strName + vbCrLf + readerM.GetString(23)
                        End If
                    End If


                    If Not readerM.IsDBNull(24) Then
                        If readerM.GetString(24).Trim.Length > 0 Then
                            strName = strName + vbCrLf + readerM.GetString(24)
                        End If
                    End If
                    If Not readerM.IsDBNull(25) Then
                        If readerM.GetString(25).Trim.Length > 0 Then
                            strName = strName + vbCrLf + readerM.GetString(25)
                        End If
                    End If

                    ' PLZ and Ort share the last line: a PLZ is followed by a space, and without
                    ' one the line starts straight with Ort. For example Vorname "Anna", Name
                    ' "Muster", Strasse "Weg 1", PLZ "8000" and Ort "Bern" give "Anna Muster",
                    ' "Weg 1" and "8000 Bern" on three lines.
                    If Not readerM.IsDBNull(26) Then
                        If readerM.GetString(26).Trim.Length > 0 Then
                            strName = strName + vbCrLf + readerM.GetString(26) + " "
                        Else
                            strName = strName + vbCrLf
                        End If
                    Else
                        strName = strName + vbCrLf
                    End If
                    ' Ort is appended without a blank-check, so a NULL Ort still leaves the final
                    ' line break that was added above.
                    If Not readerM.IsDBNull(27) Then
                        strName = strName + readerM.GetString(27)
                    End If

                    lblAdresse.Text = strName

                    ' A NULL date is stored as dtpLeer, which the rest of the form treats as "no
                    ' date"; the editors are set only after the loop.
                    If Not readerM.IsDBNull(28) Then
                        dtpEinDat = readerM.GetDateTime(28)
                    Else
                        dtpEinDat = dtpLeer
                    End If
                    If Not readerM.IsDBNull(29) Then
                        dtpAusDat = readerM.GetDateTime(29)
                    Else
                        dtpAusDat = dtpLeer
                    End If
                    If Not readerM.IsDBNull(30) Then
                        dtpDatumVisum1 = readerM.GetDateTime(30)
                    Else
                        dtpDatumVisum1 = dtpLeer
                    End If

                End While
                ' Controls that depend on the whole result (department combo, Kurzzeichen copies,
                ' date editors) are set after the reader is closed, from whatever the last row
                ' left in the fields.
                readerM.Close()


                cmbAbteilung.Text = strAbteilungName
                ' strKurzzeichenAlt and strKurzzeichenMut both start as the loaded Kurzzeichen,
                ' trimmed, so the two are equal right after a load.
                strKurzzeichenAlt = txtKurzzeichen.Text.Trim
                strKurzzeichenMut = strKurzzeichenAlt
                ' The dtpLeer marker is turned into an empty editor (Nothing) rather than shown as
                ' a date; the same applies to Austritt and DatumVisum1 below.
                If dtpEinDat <> dtpLeer Then
                    umeEinDat.Value = dtpEinDat
                Else
                    umeEinDat.Value = Nothing
                End If
                If dtpAusDat <> dtpLeer Then
                    umeAusDat.Value = dtpAusDat
                Else
                    umeAusDat.Value = Nothing
                End If
                If dtpDatumVisum1 <> dtpLeer Then
                    umeDatumVisum1.Value = dtpDatumVisum1
                Else
                    umeDatumVisum1.Value = Nothing
                End If

                ' Liste Soll Ist
                PopulateSollIstGrid(intMitarbeiterId)

                ' btnNeu1 follows the result of AnzMitarbeiterUeberpruefen(False): enabled when it
                ' returns True, disabled when it returns False.
                If AnzMitarbeiterUeberpruefen(False) = False Then
                    btnNeu1.Enabled = False
                Else
                    btnNeu1.Enabled = True
                End If

            Catch ex As Exception
                ' Errors raised while reading rows or filling controls are shown in a message box
                ' and not passed on; the connection is still closed and the title and bolChange
                ' still updated afterwards.
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
            myConn.Close()
            myConn.Dispose()


        End If
        ' Uses strClean, the name without address lines, so the title stays on a single line.
        Me.Text = "Mitarbeiter bearbeiten - " & strClean

        bolChange = True

    End Sub

    ''' <summary>
    ''' Writes the form back to mMitarbeiter and returns True on success; it returns False when
    ''' validation fails, the duplicate-Kurzzeichen check fails or the SQL command throws.
    ''' </summary>
    Function DatenSpeichern() As Boolean
        Dim returnvalue As Boolean = True
        Dim strSQL As String
        ' The timestamp is taken once and turned into text here; that text is sent as the DateTime
        ' value for UpdatedDate in both the UPDATE and the INSERT.
        Dim DateValue = DateTime.Now
        Dim strDateValue As String = DateValue      ' Datum updateDate
        Dim intLastId As Integer
        Dim strName As String
        ' Kurzzeichen is passed through fncText2 and written back to the text box before
        ' validation, so DatenUeberpruefung and the duplicate check see the processed value.
        txtKurzzeichen.Text = fncText2(txtKurzzeichen.Text)
        If DatenUeberpruefung() = True Then

            Try
                ' An editor whose text is ".." or blank counts as having no date and becomes
                ' dtpLeer; if CDate cannot convert the value, the Catch also falls back to dtpLeer
                ' rather than stopping the save.
                If umeEinDat.Text.Trim = ".." Or umeEinDat.Text.Trim = "" Then
                    dtpEinDat = dtpLeer
                Else
                    dtpEinDat = CDate(umeEinDat.Value)
                End If
            Catch ex As Exception
                dtpEinDat = dtpLeer
            End Try
            Try
                If umeAusDat.Text.Trim = ".." Or umeAusDat.Text.Trim = "" Then
                    dtpAusDat = dtpLeer
                Else
                    dtpAusDat = CDate(umeAusDat.Value)
                End If
            Catch ex As Exception
                dtpAusDat = dtpLeer
            End Try
            Try
                If umeDatumVisum1.Text.Trim = ".." Or umeDatumVisum1.Text.Trim = "" Then
                    dtpDatumVisum1 = dtpLeer
                Else
                    dtpDatumVisum1 = CDate(umeDatumVisum1.Value)
                End If
            Catch ex As Exception
                dtpDatumVisum1 = dtpLeer
            End Try

            ' Edit mode only writes when a record was loaded (intMitarbeiterId > 0); "Edit" with
            ' id 0 writes nothing yet still returns True and resets the title.
            If strModeM = "Edit" And intMitarbeiterId > 0 Then
                If myDatabase = "MSSQL" Then
                    Dim myConnM As New SqlConnection
                    Dim CmdM As New SqlCommand
                    myConnM.ConnectionString = myConnectionString
                    myConnM.Open()
                    ' When TestObMitarbeiterVorhanden returns False, DialogResult None keeps the
                    ' form open, and Exit Function returns the function's default False, not
                    ' returnvalue.
                    If TestObMitarbeiterVorhanden(txtKurzzeichen.Text.Trim, intMitarbeiterId) = False Then
                        DialogResult = Windows.Forms.DialogResult.None
                        myConnM.Dispose()
                        Exit Function
                    End If

                    ' The department is looked up by the text in cmbAbteilung; a result of 0 or
                    ' less is stored as a NULL AbteilungId in the SQL below.
                    intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)
                    strSQL = "UPDATE mMitarbeiter" _
                    & " Set AdressenId=" & intAdressenId & "," _
                    & " Kurzzeichen= @Kurzzeichen," _
                    & " FirmaId=" & gFirma & "," _
                    & " Funktion = @Funktion," _
                    & " Bemerkungen1 = @Bemerkungen1," _
                    & " Bemerkungen2 = @Bemerkungen2," _
                    & " Bemerkungen3 = @Bemerkungen3," _
                    & " Bemerkungen4 = @Bemerkungen4,"
                    ' AdressenId, FirmaId, AbteilungId, UpdatedBy and MitarbeiterId go into the
                    ' SQL text as numbers, while text, rates and dates go in as parameters.
                    If intAbteilungId > 0 Then
                        strSQL = strSQL & " AbteilungId=" & intAbteilungId & ","
                    Else
                        strSQL = strSQL & " AbteilungId = NULL,"
                    End If
                    strSQL = strSQL & " StundenAnsatz1 = @StundenAnsatz1,"
                    strSQL = strSQL & " StundenAnsatz2 = @StundenAnsatz2,"
                    strSQL = strSQL & " StundenAnsatz3 = @StundenAnsatz3,"
                    strSQL = strSQL & " StundenAnsatz4 = @StundenAnsatz4,"
                    strSQL = strSQL & " StundenAnsatz5 = @StundenAnsatz5,"
                    strSQL = strSQL & " StundenAnsatz6 = @StundenAnsatz6,"
                    strSQL = strSQL & " StundenAnsatz7 = @StundenAnsatz7,"
                    strSQL = strSQL & " StundenAnsatz8 = @StundenAnsatz8,"
                    ' Each date either adds its parameter to CmdM now or writes NULL into the SQL,
                    ' so a cleared editor also clears the stored date; adding parameters before
                    ' CommandText is set is fine because the collection is separate from the text.
                    If dtpEinDat <> dtpLeer Then
                        strSQL = strSQL & " Eintritt = @Eintritt,"
                        CmdM.Parameters.Add("@Eintritt", SqlDbType.DateTime).Value = dtpEinDat
                    Else
                        strSQL = strSQL & " Eintritt = NULL,"
                    End If
                    If dtpAusDat <> dtpLeer Then
                        strSQL = strSQL & " Austritt = @Austritt,"
                        CmdM.Parameters.Add("@Austritt", SqlDbType.DateTime).Value = dtpAusDat
                    Else
                        strSQL = strSQL & " Austritt = NULL,"
                    End If
                    If dtpDatumVisum1 <> dtpLeer Then
                        strSQL = strSQL & " DatumVisum1 = @DatumVisum1,"
                        CmdM.Parameters.Add("@DatumVisum1", SqlDbType.DateTime).Value = dtpDatumVisum1
                    Else
                        strSQL = strSQL & " DatumVisum1 = NULL,"
                    End If
                    strSQL = strSQL & " UpdatedBy = " & gUserId & ","
                    strSQL = strSQL & " UpdatedDate = @UpdatedDate,"
                    ' The blocked checkbox is stored as 1 and an unblocked employee as 0, which is
                    ' the value the DatenLesen filter keeps by default.
                    If cbMitarbeiterGesperrt.Checked = True Then
                        strSQL = strSQL & " Status = 1"
                    Else
                        strSQL = strSQL & " Status = 0"
                    End If
                    strSQL = strSQL & " Where MitarbeiterId = " & intMitarbeiterId
                    Try
                        CmdM.Connection = myConnM
                        CmdM.CommandText = strSQL
                        ' Kurzzeichen is stored upper-cased and trimmed, so "ab " and "AB" end up
                        ' as the same stored value.
                        CmdM.Parameters.Add("@Kurzzeichen", SqlDbType.VarChar).Value = txtKurzzeichen.Text.ToUpper.Trim
                        CmdM.Parameters.Add("@Funktion", SqlDbType.VarChar).Value = txtFunktion.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen1", SqlDbType.VarChar).Value = txtBemerkung1.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen2", SqlDbType.VarChar).Value = txtBemerkung2.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen3", SqlDbType.VarChar).Value = txtBemerkung3.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen4", SqlDbType.VarChar).Value = txtBemerkung4.Text.Trim
                        CmdM.Parameters.Add("@StundenAnsatz1", SqlDbType.Float).Value = uneStundenAnsatz1.Value
                        CmdM.Parameters.Add("@StundenAnsatz2", SqlDbType.Float).Value = uneStundenAnsatz2.Value
                        CmdM.Parameters.Add("@StundenAnsatz3", SqlDbType.Float).Value = uneStundenAnsatz3.Value
                        CmdM.Parameters.Add("@StundenAnsatz4", SqlDbType.Float).Value = uneStundenAnsatz4.Value
                        CmdM.Parameters.Add("@StundenAnsatz5", SqlDbType.Float).Value = uneStundenAnsatz5.Value
                        CmdM.Parameters.Add("@StundenAnsatz6", SqlDbType.Float).Value = uneStundenAnsatz6.Value
                        CmdM.Parameters.Add("@StundenAnsatz7", SqlDbType.Float).Value = uneStundenAnsatz7.Value
                        CmdM.Parameters.Add("@StundenAnsatz8", SqlDbType.Float).Value = uneStundenAnsatz8.Value
                        CmdM.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = strDateValue
                        CmdM.ExecuteNonQuery()

                    Catch ex As Exception
                        ' A failed UPDATE is reported and turns the result to False, but the steps
                        ' below still lock the page and clear strModeM, so the form leaves edit
                        ' mode either way.
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        returnvalue = False
                    End Try

                    CmdM.Dispose()
                    myConnM.Close()
                    myConnM.Dispose()

                    ' Unlike the INSERT path, a successful UPDATE sets no DialogResult, so the
                    ' form stays open after saving an edit.
                    Seite1Sperren()
                    strModeM = ""
                End If

            ElseIf strModeM = "Neu" Then

                ' Insert neu
                If myDatabase = "MSSQL" Then
                    Dim myConnM As New SqlConnection
                    Dim CmdM As New SqlCommand
                    myConnM.ConnectionString = myConnectionString
                    myConnM.Open()

                    ' Same duplicate check as in edit mode; in "Neu" mode intMitarbeiterId is
                    ' passed at whatever value it holds when the save starts.
                    If TestObMitarbeiterVorhanden(txtKurzzeichen.Text.Trim, intMitarbeiterId) = False Then
                        DialogResult = Windows.Forms.DialogResult.None
                        myConnM.Dispose()
                        Exit Function
                    End If

                    intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)

                    ' Two INSERT forms exist so that AbteilungId is only listed, and @AbteilungId
                    ' only bound, when a department was found; otherwise the column is left out of
                    ' the statement.
                    If intAbteilungId > 0 Then
                        strSQL = "Insert Into mMitarbeiter " _
                        & "(AdressenId,Kurzzeichen,FirmaId,Funktion,Bemerkungen1,Bemerkungen2,Bemerkungen3,Bemerkungen4,AbteilungId,StundenAnsatz1,StundenAnsatz2,StundenAnsatz3,StundenAnsatz4,StundenAnsatz5,StundenAnsatz6,StundenAnsatz7,StundenAnsatz8," _
                        & ""
                        ' Each optional date adds its column name here and its placeholder in the
                        ' VALUES part in the same order; the two lists must stay aligned, or
                        ' values land in the wrong columns.
                        If dtpEinDat <> dtpLeer Then
                            strSQL = strSQL & " Eintritt,"
                        End If
                        If dtpAusDat <> dtpLeer Then
                            strSQL = strSQL & " Austritt,"
                        End If
                        If dtpDatumVisum1 <> dtpLeer Then
                            strSQL = strSQL & " DatumVisum1,"
                        End If
                        strSQL = strSQL & " UpdatedBy,UpdatedDate,Status)"
                        strSQL = strSQL & " Values (@AdressenId,@Kurzzeichen,@FirmaId,@Funktion,@Bemerkungen1,@Bemerkungen2,@Bemerkungen3,@Bemerkungen4,@AbteilungId,@StundenAnsatz1,@StundenAnsatz2,@StundenAnsatz3,@StundenAnsatz4,@StundenAnsatz5,@StundenAnsatz6,@StundenAnsatz7,@StundenAnsatz8,"
                        If dtpEinDat <> dtpLeer Then
                            strSQL = strSQL & " @Eintritt,"
                        End If
                        If dtpAusDat <> dtpLeer Then
                            strSQL = strSQL & " @Austritt,"
                        End If
                        If dtpDatumVisum1 <> dtpLeer Then
                            strSQL = strSQL & " @DatumVisum1,"
                        End If
                        strSQL = strSQL & " @UpdatedBy,@UpdatedDate,@Status) "
                    Else
                        strSQL = "Insert Into mMitarbeiter " _
                        & "(AdressenId,Kurzzeichen,FirmaId,Funktion,Bemerkungen1,Bemerkungen2,Bemerkungen3,Bemerkungen4,StundenAnsatz1,StundenAnsatz2,StundenAnsatz3,StundenAnsatz4,StundenAnsatz5,StundenAnsatz6,StundenAnsatz7,StundenAnsatz8," _
                        & ""
                        If dtpEinDat <> dtpLeer Then
                            strSQL = strSQL & " Eintritt,"
                        End If
                        If dtpAusDat <> dtpLeer Then
                            strSQL = strSQL & " Austritt,"
                        End If
                        If dtpDatumVisum1 <> dtpLeer Then
                            strSQL = strSQL & " DatumVisum1,"
                        End If
                        strSQL = strSQL & " UpdatedBy,UpdatedDate,Status)"
                        strSQL = strSQL & " Values (@AdressenId,@Kurzzeichen,@FirmaId,@Funktion,@Bemerkungen1,@Bemerkungen2,@Bemerkungen3,@Bemerkungen4,@StundenAnsatz1,@StundenAnsatz2,@StundenAnsatz3,@StundenAnsatz4,@StundenAnsatz5,@StundenAnsatz6,@StundenAnsatz7,@StundenAnsatz8, "
                        If dtpEinDat <> dtpLeer Then
                            strSQL = strSQL & " @Eintritt,"
                        End If
                        If dtpAusDat <> dtpLeer Then
                            strSQL = strSQL & " @Austritt,"
                        End If
                        If dtpDatumVisum1 <> dtpLeer Then
                            strSQL = strSQL & " @DatumVisum1,"
                        End If
                        strSQL = strSQL & " @UpdatedBy,@UpdatedDate,@Status) "
                    End If
                    Try
                        CmdM.Connection = myConnM
                        CmdM.CommandText = strSQL

                        ' Size and source-column arguments are given for each parameter, but with
                        ' a plain ExecuteNonQuery only the name, type and Value take effect.
                        CmdM.Parameters.Add("@AdressenId", SqlDbType.Int, 8, "AdressenId").Value = intAdressenId
                        CmdM.Parameters.Add("@Kurzzeichen", SqlDbType.VarChar, 6, "Kurzzeichen").Value = txtKurzzeichen.Text.Trim.ToUpper
                        CmdM.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        CmdM.Parameters.Add("@Funktion", SqlDbType.VarChar, 100, "Funktion").Value = txtFunktion.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen1", SqlDbType.VarChar, 100, "Bemerkungen1").Value = txtBemerkung1.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen2", SqlDbType.VarChar, 100, "Bemerkungen2").Value = txtBemerkung2.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen3", SqlDbType.VarChar, 100, "Bemerkungen3").Value = txtBemerkung3.Text.Trim
                        CmdM.Parameters.Add("@Bemerkungen4", SqlDbType.VarChar, 100, "Bemerkungen4").Value = txtBemerkung4.Text.Trim

                        ' Bound only in the branch whose SQL names @AbteilungId, so the parameter
                        ' list matches the statement text.
                        If intAbteilungId > 0 Then
                            CmdM.Parameters.Add("@AbteilungId", SqlDbType.Int, 8, "AbteilungId").Value = intAbteilungId
                        End If

                        CmdM.Parameters.Add("@StundenAnsatz1", SqlDbType.Float, 0, "StundenAnsatz1").Value = uneStundenAnsatz1.Value
                        CmdM.Parameters.Add("@StundenAnsatz2", SqlDbType.Float, 0, "StundenAnsatz2").Value = uneStundenAnsatz2.Value
                        CmdM.Parameters.Add("@StundenAnsatz3", SqlDbType.Float, 0, "StundenAnsatz3").Value = uneStundenAnsatz3.Value
                        CmdM.Parameters.Add("@StundenAnsatz4", SqlDbType.Float, 0, "StundenAnsatz4").Value = uneStundenAnsatz4.Value
                        CmdM.Parameters.Add("@StundenAnsatz5", SqlDbType.Float, 0, "StundenAnsatz5").Value = uneStundenAnsatz5.Value
                        CmdM.Parameters.Add("@StundenAnsatz6", SqlDbType.Float, 0, "StundenAnsatz6").Value = uneStundenAnsatz6.Value
                        CmdM.Parameters.Add("@StundenAnsatz7", SqlDbType.Float, 0, "StundenAnsatz7").Value = uneStundenAnsatz7.Value
                        CmdM.Parameters.Add("@StundenAnsatz8", SqlDbType.Float, 0, "StundenAnsatz8").Value = uneStundenAnsatz8.Value

                        If dtpEinDat <> dtpLeer Then
                            CmdM.Parameters.Add("@Eintritt", SqlDbType.DateTime, 0, "Eintritt").Value = dtpEinDat
                        End If

                        If dtpAusDat <> dtpLeer Then
                            CmdM.Parameters.Add("@Austritt", SqlDbType.DateTime, 0, "Austritt").Value = dtpAusDat
                        End If

                        If dtpDatumVisum1 <> dtpLeer Then
                            CmdM.Parameters.Add("@DatumVisum1", SqlDbType.DateTime, 0, "DatumVisum1").Value = dtpDatumVisum1
                        End If

                        CmdM.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        CmdM.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDateValue
                        ' A new employee is always inserted with Status 0, so it is not blocked
                        ' and appears in the default search.
                        CmdM.Parameters.Add("@Status", SqlDbType.Int, 0, "Status").Value = "0"

                        CmdM.ExecuteNonQuery()
                        ' Setting DialogResult to OK on a modal form closes it, so a successful
                        ' insert ends the dialog while an update leaves it open.
                        DialogResult = Windows.Forms.DialogResult.OK
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                        returnvalue = False
                    End Try
                    CmdM.Dispose()
                    myConnM.Close()
                    myConnM.Dispose()
                    ' As in edit mode, the page is locked and strModeM cleared even when the
                    ' INSERT threw.
                    Seite1Sperren()
                    strModeM = ""
                End If

            End If
            ' The title is rebuilt from the address record via VornameNameLesen(intAdressenId)
            ' rather than from the label text, so address lines never reach it.
            strName = VornameNameLesen(intAdressenId)
            Me.Text = "Mitarbeiter bearbeiten - " & strName
        Else
            ' Validation failure writes nothing and leaves strModeM and the window title as they
            ' were.
            returnvalue = False
        End If

        Return returnvalue
    End Function

End Class
