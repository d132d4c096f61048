' Validates a report entry before it is saved, fills the project, currency and service lists from
' SQL Server, and loads hourly rates for an employee, a service and a project into form-level
' arrays and fields. PopulateProjekte and PopulateLeistungen store each row's database id as the
' item value and a display text, and DatenUeberpruefung later reads that text back, so the two
' must agree on its format. StdAnsMitLesen fills dblstdAnsMit and ProjekteStdAns_Nr_Lesen sets
' intStdAnsProNr and dblstdAnsPro; BerechnenP combines them into uneAnsatzBetrag, so those readers
' have to run before it. Every reader opens and closes its own connection, and each one does
' database work only under the "MSSQL" setting, since its "Pervasive" branch is empty.
Imports Infragistics.Win

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

#Region "Deklarationen"

#End Region

#Region "Private Funktionen"
    ''' <summary>
    ''' Returns True only if every check passes. The first If/ElseIf chain stops at the first
    ''' failing field, shows one message and moves focus there. The report-suffix check and the
    ''' service-permission check after it run only while blnDataOk is still True, so the user sees
    ''' at most one message per call.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim blnDataOk As Boolean = True
        Dim intProjekteId As Integer
        Dim intLeistungId As Integer

        ' A time field whose trimmed text is only the ":" separator is cleared so that it counts
        ' as empty.
        If txtZeitVon.Text.Trim = ":" Then
            txtZeitVon.Text = ""
        End If
        If txtZeitBis.Text.Trim = ":" Then
            txtZeitBis.Text = ""
        End If
        ' Projekt-Code
        If cmbProjekteCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            blnDataOk = False
            cmbProjekteCode.Focus()
        ElseIf uneRapNr.Value = 0 Then
            MsgBox("Bitte Rapport-Nr. wählen!" + vbLf + "Die Rapport-Nr. darf nicht 0 sein!", MsgBoxStyle.Exclamation, "SIEMI")
            blnDataOk = False
            btnQuit.Focus()
        ElseIf cmbLeistungscode.Text.Trim.Length = 0 Or cmbLeistungscode.SelectedIndex < 0 Then
            MsgBox("Bitte Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            blnDataOk = False
            If cmbLeistungscode.Items.Count <= 1 Then
                PopulateLeistungen()
            End If
            cmbLeistungscode.Focus()
        ElseIf cmbAnsatzNr.Text.Trim.Length = 0 Then
            MsgBox("Bitte Ansatz-Nr wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            blnDataOk = False
            cmbAnsatzNr.Focus()
        ElseIf dtpRapDat.Value < gSIEMISperrenBis And gStatus > 2 Then
            If gStatus > 2 Then
                MsgBox("Datum ausserhalb des gültigen Bereiches!", MsgBoxStyle.Exclamation, "SIEMI")
                blnDataOk = False
                dtpRapDat.Focus()
            End If
        ElseIf Not IsNumeric(uneAnzahl.Value) Then
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            blnDataOk = False
            uneAnzahl.SelectAll()
            uneAnzahl.Focus()
        ElseIf IsNumeric(uneAnzahl.Value) Then
            ' Answering No or Cancel to the zero-quantity question fails validation. Only Yes
            ' keeps the entry.
            If uneAnzahl.Value = 0 Then
                If MsgBox("Wollen Sie die Leistung mit Anzahl 0 speichern?", MsgBoxStyle.YesNoCancel, "SIEMI") <> MsgBoxResult.Yes Then
                    blnDataOk = False
                    uneAnzahl.SelectAll()
                    uneAnzahl.Focus()
                End If
            End If
        End If
        If blnDataOk Then
            ' OK wenn keine Rapportierung pro Projekt
            ' sonst, gRapportJahrPro ist die Rapport-Jahr-Nr., muss grösser sein als alle bis jetzt für das Projekt existierenden Rapporte
            If funkRapJahr(cmbProjekteCode.Text) = "" Then
                gRapportJahrPro = 0
            Else
                gRapportJahrPro = CInt(funkRapJahr(cmbProjekteCode.Text))
            End If
            ' With gRapportJahr = 1 a report suffix is always required. With 2 it is required only
            ' when the project has a report year. Example: gRapportJahrPro = 24, suffix "23" → 23
            ' < 24 → blocked; "24" passes; a non-numeric suffix makes CInt throw, and the Catch
            ' shows the same blocked message.
            If gRapportJahr = 1 Or (gRapportJahr = 2 And gRapportJahrPro > 0) Then
                If txtRapZusatz.Text.Trim.Length = 0 Then
                    MsgBox("Bitte Rapportzusatz eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
                    blnDataOk = False
                    txtRapZusatz.Focus()
                ElseIf gRapportJahr = 2 And gRapportJahrPro > 0 Then
                    Try
                        If CInt(txtRapZusatz.Text) < gRapportJahrPro And gRapportJahr = 2 Then
                            MsgBox("Rapportzusatz für dieses Projekt gesperrt!", MsgBoxStyle.Exclamation, "SIEMI")
                            blnDataOk = False
                            txtRapZusatz.Focus()
                        End If
                    Catch excError As Exception
                        MsgBox("Rapportzusatz für dieses Projekt gesperrt!", MsgBoxStyle.Exclamation, "SIEMI")
                        blnDataOk = False
                        txtRapZusatz.Focus()
                    End Try
                End If
            End If
        End If
        ' Eingegebene Leistung ist erlaubt für das Projekt
        If blnDataOk Then
            ' Parses the part before " - " of the list text, which is built as "code -
            ' description"; this is the LeistungenCode, not the LeistungenId held as the item
            ' value. Example: "123456 - Montage" gives 123456.
            intLeistungId = CInt(Split(cmbLeistungscode.Text, " - ")(0))
            ' The parsed service code and the id of the typed project code go to
            ' LeistungZugelassen. A False result fails validation and returns focus to the service
            ' list.
            intProjekteId = ProjekteIdLesen(cmbProjekteCode.Text)
            If LeistungZugelassen(intLeistungId, intProjekteId) = False Then
                MsgBox("Bitte eine gültige Leistung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                blnDataOk = False
                cmbLeistungscode.Focus()
            End If
        End If

        ' Assigning to the function name sets the return value. The function still ends normally
        ' after this line.
        DatenUeberpruefung = blnDataOk

    End Function

    ''' <summary>
    ''' Reloads both project combos. Each item's value is ProjekteId (column 2) and its text is the
    ''' code or the number. The employee id from gKurzz is used only by the query for gStatus 6 and
    ''' above.
    ''' </summary>
    Private Sub PopulateProjekte()
        Dim strSQL1 As String
        Dim intMitId As Integer
        Dim objreader As SqlClient.SqlDataReader

        intMitId = MitarbeiterIdLesen(gKurzz)

        If myDatabase = "MSSQL" Then
            ' SQL-Server Statement

            Dim conSQL As New SqlClient.SqlConnection
            Dim cmdSQL As New SqlClient.SqlCommand

            ' Below status 6 every unlocked project of the firm is listed. From status 6 on, the
            ' left outer join keeps projects that have no employee assignment (MitarbeiterId null)
            ' plus those assigned to this employee, so projects assigned only to other employees
            ' are hidden.
            If gStatus < 6 Then
                ' alle Projekte auflisten
                strSQL1 = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
                strSQL1 = strSQL1 & " FirmaId= " & gFirma
                strSQL1 = strSQL1 + " AND Gesperrt = '0'"
            Else
                ' nur einem Mitarbeiter zugeordenete Projekte auflisten
                strSQL1 = "Select mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId"
                strSQL1 = strSQL1 + " from mProjekte left outer join mProjekteMitarbeiter On mProjekte.ProjekteId = mProjekteMitarbeiter.ProjekteID "
                strSQL1 = strSQL1 + "where (mProjekteMitarbeiter.MitarbeiterId Is null Or mProjekteMitarbeiter.MitarbeiterId = " & intMitId & ") "
                strSQL1 = strSQL1 & " AND mProjekte.FirmaId= " & gFirma
                strSQL1 = strSQL1 + " AND mProjekte.Gesperrt = '0'"
            End If
            conSQL.ConnectionString = myConnectionString
            ' Open is outside the Try, so a connection failure is not shown by this method's
            ' message box and reaches the caller.
            conSQL.Open()
            Try

                cmdSQL.Connection = conSQL
                cmdSQL.CommandText = strSQL1
                objreader = cmdSQL.ExecuteReader()

                'Füllen der Projekte ComboBoxen
                cmbProjekteCode.Items.Clear()
                cmbProjekteNummer.Items.Clear()

                If objreader.HasRows Then
                    ' Projekte einlesen 
                    While objreader.Read
                        ' A null code adds no code item, but the number list still gets an entry
                        ' (empty text when the number is null). With null codes the two lists
                        ' therefore differ in length.
                        If Not objreader.IsDBNull(0) Then
                            cmbProjekteCode.Items.Add(objreader.GetValue(2), objreader.GetString(0))
                        End If
                        If Not objreader.IsDBNull(1) Then
                            cmbProjekteNummer.Items.Add(objreader.GetValue(2), objreader.GetString(1))
                        Else
                            cmbProjekteNummer.Items.Add(objreader.GetValue(2), "")
                        End If
                    End While
                End If

                ' The reader is closed only when no exception occurs. The connection is closed
                ' after the Try in either case.
                objreader.Close()

            Catch excError As Exception
                MsgBox(excError.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            conSQL.Close()
            conSQL.Dispose()

        ElseIf myDatabase = "Pervasive" Then
            'Pervasive-SQL Statement
        End If

    End Sub

    ''' <summary>
    ''' Fills the currency list with code texts only, no ids. The leading empty entry lets the user
    ''' pick no currency, and only rows with WaehrungFlag = 0 are added.
    ''' </summary>
    Private Sub PopulateWaehrung()

        cmbWaehrung.Items.Clear()
        cmbWaehrung.Items.Add("")
        If myDatabase = "MSSQL" Then
            ' SQL-Server Statement
            Dim conSQL As New SqlClient.SqlConnection
            Dim cmdSQL As New SqlClient.SqlCommand
            Dim objreader As SqlClient.SqlDataReader

            Dim strSQL As String
            strSQL = "SELECT WaehrungId,Code,WaehrungFlag,Faktor from mWaehrung where FirmaId = " & gFirma
            strSQL = strSQL + " AND WaehrungFlag = 0"
            conSQL.ConnectionString = myConnectionString
            conSQL.Open()
            Try

                cmdSQL.Connection = conSQL
                cmdSQL.CommandText = strSQL
                objreader = cmdSQL.ExecuteReader()

                While objreader.Read
                    If Not objreader.IsDBNull(1) Then
                        cmbWaehrung.Items.Add(objreader.GetString(1))
                    End If
                End While

                objreader.Close()

            Catch excError As Exception
                MsgBox(excError.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            conSQL.Close()
            conSQL.Dispose()
        ElseIf myDatabase = "Pervasive" Then
            'Pervasive-SQL-Statement
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the service code and description lists for the project whose trimmed code is in
    ''' cmbProjekteCode. When no project id greater than 0 is found, nothing is queried and both
    ''' lists stay as they were.
    ''' </summary>
    Private Sub PopulateLeistungen()
        ' Projekt-Code-Suchstring
        Dim strCode As String
        Dim intProjekteId As Integer
        Dim intLstGruppenId As Int16

        intProjekteId = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
        intLstGruppenId = ProjekteLstGruppenIdLesen(intProjekteId)

        If intProjekteId > 0 Then
            If myDatabase = "MSSQL" Then
                ' SQL-Server Statement

                Dim conSQL As New SqlClient.SqlConnection
                Dim cmdSQL As New SqlClient.SqlCommand
                Dim cmdSQL1 As New SqlClient.SqlCommand
                Dim objreader As SqlClient.SqlDataReader
                Dim strDescr As String
                conSQL.ConnectionString = myConnectionString
                conSQL.Open()
                ' gültigen Leistungscode ermitteln
                If intLstGruppenId > 0 Then
                    ' es sind Gruppen zugeordnet (Leistungen und oder Projekte) => Leistungen über Gruppe-code einlesen
                    strCode = "SELECT LeistungenId from mLeistungenGruppenLeistungen where "
                    strCode = strCode & " LeistungenGruppenId = " & intLstGruppenId
                    strCode = strCode & " UNION SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                    strCode = strCode & " AND ProjekteId = " & intProjekteId
                Else
                    ' es sind keine Gruppen zugeordnet => Leistungen über Projekte einlesen
                    strCode = "SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                    strCode = strCode & " AND ProjekteId = " & intProjekteId
                End If


                Try

                    cmdSQL.Connection = conSQL
                    cmdSQL.CommandText = strCode
                    ' prüfen ob oder welche Gruppen zugeordnet sind
                    If cmdSQL.ExecuteScalar() > 0 Then
                        ' es sind Gruppen oder Projekte zugeordnet denn es sind Leistungen einzulesen
                        If intLstGruppenId > 0 Then
                            strCode = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.LeistungenId from mLeistungenGruppenLeistungen"
                            strCode = strCode & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mLeistungenGruppenLeistungen.LeistungenId"
                            strCode = strCode & " WHERE mLeistungenGruppenLeistungen.LeistungenGruppenId = " & intLstGruppenId
                            strCode = strCode & " UNION SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.LeistungenId from mProjekteLeistungen"
                            strCode = strCode & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                            strCode = strCode & " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                            strCode = strCode & " AND mProjekteLeistungen.ProjekteID = " & intProjekteId & ")"
                            strCode = strCode & " order by mLeistungen.LeistungenCode"
                        Else
                            ' es sind nur Projekte zugeordnet denn es sind Leistungen einzulesen
                            strCode = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.LeistungenId from mProjekteLeistungen"
                            strCode = strCode & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                            strCode = strCode & " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                            strCode = strCode & " AND mProjekteLeistungen.ProjekteID = " & intProjekteId & ")"
                            strCode = strCode & " order by mLeistungen.LeistungenCode"
                        End If
                    Else
                        ' es sind keine Gruppen zugeordnet => alle Leistungen einlesen
                        strCode = "SELECT LeistungenCode, Bezeichnung, LeistungenId from mLeistungen where FirmaId = " & gFirma
                        strCode = strCode & " AND Gesperrt='0'"
                        strCode = strCode & " order by LeistungenCode"
                    End If

                    ' The inner Try gives loading errors their own message text, separate from
                    ' errors in the probe query.
                    Try
                        ' Leistungen einlesen
                        cmdSQL1.Connection = conSQL
                        cmdSQL1.CommandText = strCode
                        objreader = cmdSQL1.ExecuteReader()

                        cmbLeistungscode.Items.Clear()
                        cmbLeistungsbezeichnung.Items.Clear()
                        ' Each row adds a "code - description" entry whose value is LeistungenId.
                        ' Example: code 4711 with description "Montage" gives "4711 - Montage". A
                        ' null code gives "000000 - ", and a null description adds nothing to the
                        ' description list, so the two lists can differ in length.
                        ' DatenUeberpruefung splits this text on " - ".
                        While objreader.Read
                            If objreader.IsDBNull(0) Then
                                strDescr = "000000 - "
                            Else
                                strDescr = objreader.GetInt32(0) & " - "
                            End If
                            If Not objreader.IsDBNull(1) Then
                                cmbLeistungsbezeichnung.Items.Add(objreader.GetValue(2), objreader.GetString(1))
                                strDescr = strDescr & objreader.GetString(1)
                            End If
                            cmbLeistungscode.Items.Add(objreader.GetValue(2), strDescr)
                        End While

                        objreader.Close()

                    Catch excError As Exception
                        MsgBox("Fehler beim Einlesen der Leistungen: " & excError.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try

                Catch excError As Exception
                    MsgBox("Fehler beim Prüfen der Leistungen: " & excError.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                conSQL.Close()
                conSQL.Dispose()

            ElseIf myDatabase = "Pervasive" Then
                'Pervasive-SQL Statement
            End If

        End If

    End Sub

#End Region

#Region "Buttons, Comboxes etc"
    ''' <summary>
    ''' On leaving the rate-number box, non-numeric text, or a value too large for Short, throws
    ''' inside the Try and resets the box to "1". A number outside 1–9, e.g. "12", shows a message,
    ''' resets the box to "1" and keeps focus there.
    ''' </summary>
    Private Sub cmbAnsatzNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAnsatzNr.Leave
        Dim intAns As Short
        Try
            intAns = CInt(cmbAnsatzNr.Text)
        Catch excError As Exception
            cmbAnsatzNr.Text = "1"
            intAns = 1
        End Try
        If Not (intAns >= 1 And intAns <= 9) Then
            MsgBox("Ansatz-Nr. nicht zugelassen!", MsgBoxStyle.Exclamation, "SIEMI")
            cmbAnsatzNr.Text = "1"
            cmbAnsatzNr.Focus()
        End If

        ' The selection-changed handler is always run afterwards, so values that depend on the
        ' rate number follow the text the box ends up with.
        cmbAnsatzNr_SelectedIndexChanged(sender, e)

        ' tabindex is read late-bound from the sender object, and the result is stored in
        ' intLastField.
        intLastField = sender.tabindex

    End Sub
#End Region

#Region "Selbst geschrieben"
    ''' <summary>
    ''' Loads an employee's eight hourly rates into dblstdAnsMit. StundenAnsatzN goes to index N-1,
    ''' which BerechnenP relies on. All eight are zeroed before the early exit, so an empty
    ''' abbreviation, or no matching row, leaves zeros. If several rows match, the last one read
    ''' wins.
    ''' </summary>
    Private Sub StdAnsMitLesen(ByVal strKurzz As String)
        Dim strCode As String
        Dim intI As Int16
        ' Eingabefelder init.
        For intI = 0 To 7
            dblstdAnsMit(intI) = 0.0F
        Next
        If strKurzz.Length <= 0 Then Exit Sub

        If myDatabase = "MSSQL" Then
            Dim conSQL As New SqlClient.SqlConnection
            Dim cmdSQL As New SqlClient.SqlCommand
            Dim objreader As SqlClient.SqlDataReader

            strCode = "SELECT MitarbeiterId, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8"
            strCode = strCode & " from mMitarbeiter where FirmaId = " & gFirma
            strCode = strCode & " AND Kurzzeichen = @Kurzzeichen"

            conSQL.ConnectionString = myConnectionString
            conSQL.Open()
            Try

                cmdSQL.Connection = conSQL
                cmdSQL.CommandText = strCode
                ' The abbreviation is sent as a parameter, while the firm id is concatenated into
                ' the SQL text.
                cmdSQL.Parameters.AddWithValue("@Kurzzeichen", strKurzz)
                objreader = cmdSQL.ExecuteReader()

                'Mitarbeiter-Ansätze einlesen
                While objreader.Read
                    ' Standardansätze mit, falls NULL, setzen auf 0.0
                    If objreader.IsDBNull(1) Then
                        dblstdAnsMit(0) = 0.0F
                    Else
                        dblstdAnsMit(0) = objreader.GetDouble(1)
                    End If
                    If objreader.IsDBNull(2) Then
                        dblstdAnsMit(1) = 0.0F
                    Else
                        dblstdAnsMit(1) = objreader.GetDouble(2)
                    End If
                    If objreader.IsDBNull(3) Then
                        dblstdAnsMit(2) = 0.0F
                    Else
                        dblstdAnsMit(2) = objreader.GetDouble(3)
                    End If
                    If objreader.IsDBNull(4) Then
                        dblstdAnsMit(3) = 0.0F
                    Else
                        dblstdAnsMit(3) = objreader.GetDouble(4)
                    End If
                    If objreader.IsDBNull(5) Then
                        dblstdAnsMit(4) = 0.0F
                    Else
                        dblstdAnsMit(4) = objreader.GetDouble(5)
                    End If
                    If objreader.IsDBNull(6) Then
                        dblstdAnsMit(5) = 0.0F
                    Else
                        dblstdAnsMit(5) = objreader.GetDouble(6)
                    End If
                    If objreader.IsDBNull(7) Then
                        dblstdAnsMit(6) = 0.0F
                    Else
                        dblstdAnsMit(6) = objreader.GetDouble(7)
                    End If
                    If objreader.IsDBNull(8) Then
                        dblstdAnsMit(7) = 0.0F
                    Else
                        dblstdAnsMit(7) = objreader.GetDouble(8)
                    End If
                End While

                objreader.Close()

            Catch excError As Exception
                MsgBox(excError.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            conSQL.Close()
            conSQL.Dispose()

        ElseIf myDatabase = "Pervasive" Then
            'Pervasive-SQL Statement
        End If

    End Sub
    ''' <summary>
    ''' Loads a service's eight rates into dblstdAnsLst, plus its default rate number and factor,
    ''' matched by service code. Rates, rate number and uneFaktorBetrag are reset to 0 first, so an
    ''' empty code or a missing row leaves zeros.
    ''' </summary>
    Private Sub LeistungenAnsaetzeLesen(ByVal strCode As String)
        Dim intI As Int16
        Dim sngFaktor As Double
        Dim strCodex As String

        ' Eingabefelder init.
        For intI = 0 To 7
            dblstdAnsLst(intI) = 0.0F
        Next
        intStdAnsLstNr = 0
        uneFaktorBetrag.Value = 0

        If strCode.Trim.Length > 0 Then
            If myDatabase = "MSSQL" Then
                Dim conSQL As New SqlClient.SqlConnection
                Dim cmdSQL As New SqlClient.SqlCommand
                Dim objreader As SqlClient.SqlDataReader

                strCodex = "SELECT LeistungenCode, StundenAnsatz1, StundenAnsatz2, StundenAnsatz3, StundenAnsatz4, StundenAnsatz5, StundenAnsatz6, StundenAnsatz7, StundenAnsatz8, StundenAnsatzNr, Faktor"
                strCodex = strCodex & " from mLeistungen where FirmaId = " & gFirma
                strCodex = strCodex & " AND LeistungenCode = @LeistungenCode"

                conSQL.ConnectionString = myConnectionString
                conSQL.Open()
                Try

                    cmdSQL.Connection = conSQL
                    cmdSQL.CommandText = strCodex
                    cmdSQL.Parameters.AddWithValue("@LeistungenCode", strCode)
                    objreader = cmdSQL.ExecuteReader()

                    'Leistungen einlesen
                    While objreader.Read
                        ' Standardansätze Lst, falls NULL, setzen auf 0.0
                        If objreader.IsDBNull(1) Then
                            dblstdAnsLst(0) = 0.0F
                        Else
                            dblstdAnsLst(0) = objreader.GetDouble(1)
                        End If
                        If objreader.IsDBNull(2) Then
                            dblstdAnsLst(1) = 0.0F
                        Else
                            dblstdAnsLst(1) = objreader.GetDouble(2)
                        End If
                        If objreader.IsDBNull(3) Then
                            dblstdAnsLst(2) = 0.0F
                        Else
                            dblstdAnsLst(2) = objreader.GetDouble(3)
                        End If
                        If objreader.IsDBNull(4) Then
                            dblstdAnsLst(3) = 0.0F
                        Else
                            dblstdAnsLst(3) = objreader.GetDouble(4)
                        End If
                        If objreader.IsDBNull(5) Then
                            dblstdAnsLst(4) = 0.0F
                        Else
                            dblstdAnsLst(4) = objreader.GetDouble(5)
                        End If
                        If objreader.IsDBNull(6) Then
                            dblstdAnsLst(5) = 0.0F
                        Else
                            dblstdAnsLst(5) = objreader.GetDouble(6)
                        End If
                        If objreader.IsDBNull(7) Then
                            dblstdAnsLst(6) = 0.0F
                        Else
                            dblstdAnsLst(6) = objreader.GetDouble(7)
                        End If
                        If objreader.IsDBNull(8) Then
                            dblstdAnsLst(7) = 0.0F
                        Else
                            dblstdAnsLst(7) = objreader.GetDouble(8)
                        End If
                        ' A null StundenAnsatzNr becomes 0. The column is read with GetInt32, so
                        ' it must hold an integer type.
                        If objreader.IsDBNull(9) Then
                            intStdAnsLstNr = 0
                        Else
                            intStdAnsLstNr = objreader.GetInt32(9)
                        End If
                        If objreader.IsDBNull(10) Then
                            sngFaktor = 0.0F
                        Else
                            sngFaktor = objreader.GetDouble(10)
                        End If
                    End While

                    objreader.Close()

                Catch excError As Exception
                    MsgBox(excError.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                conSQL.Close()
                conSQL.Dispose()
                ' sngFaktor starts at 0 and is written to the field only after the connection is
                ' closed. A missing row therefore shows a factor of 0.
                uneFaktorBetrag.Value = sngFaktor

            ElseIf myDatabase = "Pervasive" Then
                'Pervasive-SQL Statement
            End If

        End If
    End Sub

    ''' <summary>
    ''' Reads the project's default rate number and amount into intStdAnsProNr and dblstdAnsPro.
    ''' Before reading, they are set to 1 and 0, and those defaults stay when the code is empty or
    ''' no project matches.
    ''' </summary>
    Private Sub ProjekteStdAns_Nr_Lesen(ByVal strCode As String)
        ' Projekt-Code-Suchstring
        ' Einlesen Standardansatz des gewählten Projektes und in Preis (Betrag) einsetzen
        dblstdAnsPro = 0.0F
        intStdAnsProNr = 1

        If strCode.Trim.Length > 0 Then

            If myDatabase = "MSSQL" Then
                ' SQL-Server Statement

                Dim conSQL As New SqlClient.SqlConnection
                Dim cmdSQL As New SqlClient.SqlCommand
                Dim objreader As SqlClient.SqlDataReader
                Dim strSQL As String

                conSQL.ConnectionString = myConnectionString
                conSQL.Open()
                Try
                    If strCode.Trim.Length > 0 Then
                        strSQL = "SELECT ProjekteId,AnsatzNummer,AnsatzBetrag from mProjekte where FirmaId = " & gFirma
                        strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"
                        cmdSQL.Connection = conSQL
                        cmdSQL.CommandText = strSQL
                        cmdSQL.Parameters.AddWithValue("@ProjekteCode", strCode)
                        objreader = cmdSQL.ExecuteReader()
                        'Projekt mit dem gewählten Code lesen und Standardansatz holen

                        While objreader.Read
                            If Not objreader.IsDBNull(1) Then
                                intStdAnsProNr = objreader.GetInt32(1)
                            End If
                            If Not objreader.IsDBNull(2) Then
                                ' The stored amount is passed through
                                ' ModuleTools.fncRemoveFormatControl before it is kept in
                                ' dblstdAnsPro.
                                dblstdAnsPro = ModuleTools.fncRemoveFormatControl(objreader.GetDouble(2))
                            End If
                        End While

                        objreader.Close()
                    End If

                Catch excError As Exception
                    MsgBox(gProjektBezeichnungEZ & "-Daten lesen: " & excError.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                conSQL.Close()
                conSQL.Dispose()

            ElseIf myDatabase = "Pervasive" Then
                'Pervasive-SQL Statement
            End If
        End If
        ' Unless the user has chosen rate 9, the box shows the project's rate number. A chosen 9
        ' is left untouched so a user-defined amount is not overridden.
        If cmbAnsatzNr.Text.Trim <> "9" Then
            cmbAnsatzNr.Text = intStdAnsProNr
        End If

    End Sub

    ''' <summary>
    ''' Sets the amount from the project's rate number. It must run after ProjekteStdAns_Nr_Lesen
    ''' and StdAnsMitLesen, because it reads intStdAnsProNr, dblstdAnsPro and dblstdAnsMit.
    ''' lblAnsVon records the source: "P" for the project amount, "PM" for the employee's rate.
    ''' </summary>
    Private Sub BerechnenP()
        ' Betragsberechnung mit dem Standardansatz falls Betrag = 0
        If intStdAnsProNr < 1 Or intStdAnsProNr > 9 Then
            ' falls falscher Wert bzw. Leer
            intStdAnsProNr = 1
        End If
        ' The amount is recalculated unless the box shows "9" and an amount other than 0 is
        ' already entered. That way a user-defined amount under rate 9 survives, but an empty one
        ' is still filled.
        If cmbAnsatzNr.Text.Trim <> "9" Or uneAnsatzBetrag.Value = 0 Then
            ' es ist kein Benutzerdefiniertesfeld
            If intStdAnsProNr = 9 Then
                ' der Wert ist 9 => benutzerdefiniert
                uneAnsatzBetrag.Value = dblstdAnsPro
                lblAnsVon.Text = "P"
            Else
                ' der Wert ist 1-8 => Mitarbeitergebunden => immer berechnen
                cmbAnsatzNr.Text = intStdAnsProNr
                ' Rate numbers 1–8 index the employee's rates. Example: intStdAnsProNr 3 gives
                ' dblstdAnsMit(2), loaded from StundenAnsatz3. The clamp above keeps the index
                ' within 0–7.
                uneAnsatzBetrag.Value = dblstdAnsMit(intStdAnsProNr - 1)
                lblAnsVon.Text = "PM"
            End If
        End If
    End Sub

#End Region

End Class
