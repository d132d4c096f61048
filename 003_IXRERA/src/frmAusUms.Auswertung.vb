' Runs a turnover evaluation when OK is clicked and hands the resulting data set to a report form.
' One SqlConnection stays open while several queries run in a fixed order. First they resolve the
' chosen employee range, then the project range, and then optional project-group and address-group
' filters, each into a comma-separated ID list. Those ID lists, plus a shared condition suffix
' built from the billing type, the service code range and the date window, are spliced into one
' large aggregate statement. That statement has a correlated subquery per service code range. The
' filled table, a report file chosen from the checkbox and radio combination, and a criteria text
' that grows step by step are then passed to frmAusUmsRpt, which prints or previews them.
Imports System.Data.SqlClient

Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works through the filters step by step and exits early, closing the connection, whenever a
    ''' lookup fails or no project is left. Each later step depends on variables filled by the
    ''' earlier ones, so the blocks cannot be reordered freely.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' AppStarting serves as the busy cursor. It is set back to Default only in the preview
        ' branch at the end, not on the early exits.
        Cursor.Current = Cursors.AppStarting

        Dim strSQLM As String
        Dim strSQLP As String
        Dim strSQLPs As String
        Dim strAuswertung As String
        Dim cmdSQL As SqlCommand
        Dim strMitarbeiter As String
        Dim strProjekt As String
        Dim AdapterAuswertung As New SqlDataAdapter
        Dim DataSetAuswertung As New DataSet
        Dim myConnection As New SqlConnection
        Dim strSelection As String
        Dim strAnsatz As String
        Dim strFakt As String
        Dim magMitarbeiterId As Short
        Dim strProAdr As String
        Dim strFirma As String
        Dim strTitel As String
        Dim strZeitraum As String
        Dim rptdoc As String
        Dim strProjektGruppenText As String
        Dim strAdressGruppenText As String

        Dim lngLeistungenCodeVon As Integer
        Dim lngLeistungenCodeBis As Integer

        ' One connection serves every reader and the final adapter. Each early exit below closes
        ' it explicitly before leaving.
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        'MitarbeiterID bestimmen
        strSelection = ""
        ' A responsible person is resolved to its ID so that it can filter the project query
        ' later. strSelection collects a readable criteria line that starts with "Auswahl: " and
        ' gets further entries joined by ", ".
        If cmbZust.Text.Trim <> "" Then
            magMitarbeiterId = MitarbeiterIdLesen(cmbZust.Text.Trim)
            If strSelection.Length > 0 Then
                strSelection = ", Zuständig " & cmbZust.Text
            Else
                strSelection = "Auswahl: Zuständig " & cmbZust.Text
            End If
        Else
            ' Zero means no responsible-person filter; the project query checks magMitarbeiterId >
            ' 0 before adding the Zustaendig condition.
            magMitarbeiterId = 0
        End If

        ' The range counts as restricted when the "from" combo is not on its first item or the
        ' "to" combo is not on its last item. Only then is a note added to the criteria line.
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> cmbBisMit.Items.Count - 1 Then
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strSelection = strSelection & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        ' Keeps the first six characters of the combo text and converts them implicitly to
        ' Integer. For example, "300100 Beratung" gives 300100. The prefix must be numeric,
        ' otherwise the conversion throws before any query runs. These two bounds are later
        ' written directly into the service code condition.
        lngLeistungenCodeVon = Strings.Left(cmbVonLst.Text.Trim, 6)
        lngLeistungenCodeBis = Strings.Left(cmbBisLst.Text.Trim, 6)

        ' Uses the same first-item/last-item test as the employee range, here for the service code
        ' combos.
        If cmbVonLst.SelectedIndex <> 0 Or cmbBisLst.SelectedIndex <> cmbBisLst.Items.Count - 1 Then
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", Leistungenauswahl eingeschränkt"
            Else
                strSelection = strSelection & "Auswahl: Leistungenauswahl eingeschränkt"
            End If
        End If

        ' The project note uses the configurable project label gProjektBezeichnungEW, so the
        ' wording follows that global setting.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> cmbBisPro.Items.Count - 1 Then
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", " & gProjektBezeichnungEW & "auswahl eingeschränkt"
            Else
                strSelection = strSelection & "Auswahl: " & gProjektBezeichnungEW & "auswahl eingeschränkt"
            End If
        End If

        'Ermitteln der ausgewählten Mitarbeiter (Variable = strMitarbeiter)
        Dim cmdMit As New SqlCommand
        Dim drMit As SqlDataReader

        ' Collects the IDs of all employees whose short code lies between the two selected codes.
        ' The comparison is on strings, and the bounds are passed as parameters.
        strSQLM = "SELECT MitarbeiterId FROM mMitarbeiter "

        'Selektion Mitarbeiter
        strSQLM = strSQLM & " WHERE Kurzzeichen >= @VonMit AND "
        strSQLM = strSQLM & " Kurzzeichen <= @BisMit"

        Try
            cmdMit.CommandText = strSQLM
            cmdMit.Connection = myConnection
            cmdMit.CommandType = CommandType.Text
            cmdMit.CommandTimeout = 300
            cmdMit.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
            cmdMit.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)

            drMit = cmdMit.ExecuteReader
            ' Builds a list such as "12,15,20" by appending each ID with a trailing comma and then
            ' cutting the last character. NULL IDs are skipped. If no employee matches, the list
            ' stays empty.
            strMitarbeiter = ""
            Do While drMit.Read
                If Not drMit.IsDBNull(0) Then
                    strMitarbeiter = strMitarbeiter & drMit.GetInt32(0) & ","
                End If
            Loop
            If strMitarbeiter.Length > 0 Then
                strMitarbeiter = Strings.Left(strMitarbeiter, strMitarbeiter.Length - 1)
            End If
            ' Disposing the command before closing its reader does not affect rows that have
            ' already been read. Once the reader is closed, the connection is free for the next
            ' command.
            cmdMit.Dispose()
            drMit.Close()

        Catch ex As Exception
            ' On any failure, the message shows the exception text, the shared connection is
            ' closed, and the handler ends without building the report.
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            myConnection.Close()
            Exit Sub
        End Try

        'Ermitteln der ausgewählten Projekte (Variable = strProjekte)
        Dim cmdPro As New SqlCommand
        Dim drPro As SqlDataReader

        ' Collects the IDs of the projects in the chosen range. Department and responsible-person
        ' conditions are appended below; they are integers inserted as text.
        strSQLP = "SELECT ProjekteId FROM mProjekte "

        'Selektion Projekte
        If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue _
            And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strSQLP = strSQLP & " WHERE ProjekteNummer >= @VonPro AND "
            strSQLP = strSQLP & " ProjekteNummer <= @BisPro"
            cmdPro.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
            cmdPro.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
        Else
            strSQLP = strSQLP & " WHERE ProjekteCode >= @VonPro AND "
            strSQLP = strSQLP & " ProjekteCode <= @BisPro"
            cmdPro.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
            cmdPro.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
        End If

        'Selektion Abteilung
        If cmbAbteilung.Text.Trim.Length > 0 Then
            ' The department name is resolved to its integer ID through AbteilungIdLesen, and that
            ' ID is appended directly to the WHERE clause.
            Dim abtNo As Integer = AbteilungIdLesen(cmbAbteilung.Text)
            strSQLP = strSQLP & " AND AbteilungId =" & abtNo
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", Abteilung " & cmbAbteilung.Text
            Else
                strSelection = "Auswahl: Abteilung " & cmbAbteilung.Text
            End If
        End If

        'Selektion Zuständig
        If magMitarbeiterId > 0 Then
            ' Adds the responsible-person filter resolved at the start, and only when a person was
            ' chosen.
            strSQLP = strSQLP & " AND Zustaendig = " & magMitarbeiterId & " "
        End If

        Try
            cmdPro.CommandText = strSQLP
            cmdPro.Connection = myConnection
            cmdPro.CommandType = CommandType.Text
            cmdPro.CommandTimeout = 300

            drPro = cmdPro.ExecuteReader
            ' Same list-building pattern as for employees. strProjekt holds the IDs of all
            ' projects that pass range, department and responsible-person filters, and it is the
            ' starting point for every later narrowing.
            strProjekt = ""
            Do While drPro.Read
                If Not drPro.IsDBNull(0) Then
                    strProjekt = strProjekt & drPro.GetInt32(0) & ","
                End If
            Loop
            If strProjekt.Trim.Length > 0 Then
                strProjekt = Strings.Left(strProjekt, strProjekt.Length - 1)
            End If
            cmdPro.Dispose()
            drPro.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            myConnection.Close()
            Exit Sub
        End Try

        ' Group narrowing runs only if at least one project group or address group is listed and
        ' the base project list is not empty. Otherwise the base list is used unchanged.
        If (lbProjektgruppen.Items.Count > 0 Or lbAdressgruppen.Items.Count > 0) And strProjekt.Trim.Length > 0 Then
            '--------------------------------
            'Projektauswahl eintschränken nach Gruppen und Adressgruppen
            '-------------------------------
            strSQLPs = ""
            ' With cbAllePro checked, every selected project is kept. Otherwise only projects that
            ' have reports of the chosen billing type inside the date window are kept.
            If cbAllePro.Checked Then
                strSQLPs = "Select ProjekteId from mProjekte where ProjekteId in (" & strProjekt & ")"
            Else
                'Rapporte
                If rbAlle.Checked = True Then
                    ' FakturenArt values used by this pre-filter are: all = '0' or '1', open =
                    ' '0', billed = '1' or '2', tasks = '8', budget = '9'.
                    strSQLPs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0' or FakturenArt = '1')"
                ElseIf rbOffene.Checked = True Then
                    strSQLPs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0')"
                ElseIf rbFakturierte.Checked = True Then
                    strSQLPs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '1' or FakturenArt = '2')"
                ElseIf rbAufgaben.Checked = True Then 'jul14
                    strSQLPs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '8')"
                ElseIf rbBudget.Checked = True Then
                    strSQLPs = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '9')"
                End If

                If cbFakDat.Checked = True Then
                    ' The date values are inserted as text in the DateTime's default string form,
                    ' so the database must be able to parse that format. Whether the invoice date
                    ' or the report date is used follows cbFakDat, as in the main query.
                    strSQLPs = strSQLPs & " and (FakturenDatum >= '" & dtpVonDat.Value & "' and FakturenDatum <= '" & dtpBisDat.Value & "') "
                Else
                    strSQLPs = strSQLPs & " and (RapporteDatum >= '" & dtpVonDat.Value & "' and RapporteDatum <= '" & dtpBisDat.Value & "') "
                End If
                ' Restricting to strProjekt keeps the pre-filter inside the projects already
                ' chosen by range and department.
                strSQLPs = strSQLPs & " and ProjekteId in (" & strProjekt & ")"
            End If

            Try
                ' The same SqlCommand object is reused for each follow-up query. Only its
                ' CommandText changes; connection, type and timeout are set again each time.
                cmdPro.CommandText = strSQLPs
                cmdPro.Connection = myConnection
                cmdPro.CommandType = CommandType.Text
                cmdPro.CommandTimeout = 300

                drPro = cmdPro.ExecuteReader
                ' After this loop, strProjektGruppenText holds the IDs of projects that both
                ' passed the base filter and have matching reports. It is narrowed further by the
                ' group filters.
                strProjektGruppenText = ""
                Do While drPro.Read
                    If Not drPro.IsDBNull(0) Then
                        strProjektGruppenText = strProjektGruppenText & drPro.GetInt32(0) & ","
                    End If
                Loop
                If strProjektGruppenText.Trim.Length > 0 Then
                    strProjektGruppenText = Strings.Left(strProjektGruppenText, strProjektGruppenText.Length - 1)
                End If
                cmdPro.Dispose()
                drPro.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Projekteauswahl: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                myConnection.Close()
                Exit Sub
            End Try

            '--------------------------------
            'Abschlußauswahl einschränken nach Gruppen
            'Bestimmen mPrId und Variable gruppen von ausgewlhten Projekten
            Dim magPrId() As Integer
            Dim ongruppen() As String
            Dim jPr As Integer
            Dim strGruppen As String

            ' The project-group filter reads each remaining project's group field so that it can
            ' be compared with the groups selected in lbProjektgruppen.
            If strProjektGruppenText.Trim.Length > 0 And lbProjektgruppen.Items.Count > 0 Then
                strSQLPs = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjektGruppenText & ")"
                cmdPro.CommandText = strSQLPs
                cmdPro.Connection = myConnection
                cmdPro.CommandType = CommandType.Text
                cmdPro.CommandTimeout = 300

                drPro = cmdPro.ExecuteReader
                ' The two arrays start with one slot and grow by one after every row, so they
                ' always end with one unused slot. For example, three rows give a length of 4 with
                ' index 3 left at 0 / Nothing. jPr starts at its default value 0.
                ReDim Preserve magPrId(0)
                ReDim Preserve ongruppen(0)
                Do While drPro.Read
                    magPrId(jPr) = drPro.Item("ProjekteId")
                    ' ToString turns a NULL group field into an empty string, so ongruppen never
                    ' holds DBNull.
                    ongruppen(jPr) = drPro.Item("ProjekteGruppen").ToString()
                    jPr = jPr + 1
                    ReDim Preserve magPrId(jPr)
                    ReDim Preserve ongruppen(jPr)
                Loop

                cmdPro.Dispose()
                drPro.Close()

                'Text für Gruppen bestimmen.
                strGruppen = ProjektGruppenZuString()

                If Not magPrId Is Nothing And Not ongruppen Is Nothing And strGruppen <> vbNullString Then
                    'alle mPrIds zu einem Text zusammen setzen.
                    strProjektGruppenText = GruppenText(magPrId, ongruppen, strGruppen)
                End If

            End If

            ' The address-group filter follows each remaining project to its address and reads
            ' that address's group field. It works on the list already narrowed by project groups.
            If strProjektGruppenText.Trim.Length > 0 And lbAdressgruppen.Items.Count > 0 Then
                strSQLPs = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & strProjektGruppenText & ")"
                cmdPro.CommandText = strSQLPs
                cmdPro.Connection = myConnection
                cmdPro.CommandType = CommandType.Text
                cmdPro.CommandTimeout = 300

                drPro = cmdPro.ExecuteReader
                Dim magAdId() As Integer
                Dim onAdressgruppen() As String
                Dim jAd As Integer
                ReDim Preserve magAdId(0)
                ReDim Preserve onAdressgruppen(0)
                Do While drPro.Read
                    magAdId(jAd) = drPro.GetInt32(0)
                    ' NULL address groups become empty strings before they are passed to
                    ' GruppenText.
                    onAdressgruppen(jAd) = If(drPro.IsDBNull(1), "", drPro.GetString(1))
                    jAd = jAd + 1
                    ReDim Preserve magAdId(jAd)
                    ReDim Preserve onAdressgruppen(jAd)
                Loop

                cmdPro.Dispose()
                drPro.Close()

                Dim strAdGruppen As String
                ' AdressGruppenZuString provides the selected address groups; as with project
                ' groups, an empty result skips the comparison.
                strAdGruppen = AdressGruppenZuString()
                Dim strTextAd As String = ""

                If Not magAdId Is Nothing And Not onAdressgruppen Is Nothing And strAdGruppen <> vbNullString Then
                    'alle mPrIds zu einem Text zusammen setzen.
                    strTextAd = GruppenText(magAdId, onAdressgruppen, strAdGruppen)
                End If

                ' If no address passes the group comparison, the evaluation stops with "no data".
                ' This also happens when no address groups text was produced. Otherwise the
                ' project list is cut down to projects whose address is in strTextAd.
                If strTextAd.Trim.Length > 0 Then
                    Dim AdrProjektId As String = ""
                    strSQLPs = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & strProjektGruppenText & ") and AdressenId in (" & strTextAd & ")"
                    cmdPro.CommandText = strSQLPs
                    cmdPro.Connection = myConnection
                    cmdPro.CommandType = CommandType.Text
                    cmdPro.CommandTimeout = 300

                    drPro = cmdPro.ExecuteReader
                    Do While drPro.Read
                        AdrProjektId = AdrProjektId & drPro.GetInt32(0) & ","
                    Loop
                    If AdrProjektId.Length > 0 Then
                        AdrProjektId = Strings.Left(AdrProjektId, AdrProjektId.Length - 1)
                    End If

                    cmdPro.Dispose()
                    drPro.Close()

                    ' The address-filtered list replaces the project list. The empty check below
                    ' then catches the case where no project has a matching address.
                    strProjektGruppenText = AdrProjektId

                Else
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
                    myConnection.Close()
                    Exit Sub
                End If


            End If
        Else
            ' Without any group selection, the base project list is used directly as the final
            ' project filter.
            strProjektGruppenText = strProjekt
        End If
        ' Every later query inserts this list into an IN clause, so an empty list ends the
        ' evaluation here.
        If strProjektGruppenText.Trim = "" Or IsNothing(strProjektGruppenText) = True Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
            myConnection.Close()
            Exit Sub
        End If

        'Ansatz
        strAnsatz = ""
        strFakt = ""
        strProAdr = ""
        ' Builds the fee expression for Honorar1. Indexes 1 to 8 use the employee's hourly rate
        ' column M.StundenansatzN, which requires a join to mMitarbeiter M. Any other index uses
        ' the rate stored on the report line, B.AnsatzBetrag. Example: factor 1, quantity 2.5,
        ' ProAnzahl 1, discount 10 and rate 120 give 2.5 × 90 / 100 × 120 = 270.
        If cmbAnsatzNr.SelectedIndex = 1 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz1)"
        ElseIf cmbAnsatzNr.SelectedIndex = 2 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz2)"
        ElseIf cmbAnsatzNr.SelectedIndex = 3 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz3)"
        ElseIf cmbAnsatzNr.SelectedIndex = 4 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz4)"
        ElseIf cmbAnsatzNr.SelectedIndex = 5 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz5)"
        ElseIf cmbAnsatzNr.SelectedIndex = 6 Then
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz6)"
        ElseIf cmbAnsatzNr.SelectedIndex = 7 Then '20180517
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz7)"
        ElseIf cmbAnsatzNr.SelectedIndex = 8 Then '20180517
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * M.Stundenansatz8)"
        Else
            strAnsatz = "(B.LeistungenFaktor * B.Anzahl * B.ProAnzahl * (100-B.Rabatt)/100 * B.AnsatzBetrag)"
        End If

        ' strFakt is a condition suffix that starts with " and ", so it can follow any other WHERE
        ' condition. It is added to every subquery of the main statement. rptdoc is appended to
        ' the company name in the first title line.
        If rbAlle.Checked = True Then
            strFakt = strFakt & " and (B.FakturenArt = '0' or B.FakturenArt = '1')"
            rptdoc = ""
        ElseIf rbOffene.Checked = True Then
            strFakt = strFakt & " and B.FakturenArt = '0'"
            rptdoc = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            strFakt = strFakt & " and B.FakturenArt = '1'"
            rptdoc = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then 'jul14
            strFakt = strFakt & " and B.FakturenArt = '8'"
            rptdoc = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then '20171209
            strFakt = strFakt & " and B.FakturenArt = '9'"
            rptdoc = " (Budget)"
        Else
            strFakt = strFakt & " and (B.FakturenArt = '0' or B.FakturenArt = '1')"
            rptdoc = " (Rapporte)"
        End If

        'Leistungen Einschränkung
        strFakt = strFakt & " and (C.LeistungenCode >= " & lngLeistungenCodeVon & " AND " & "C.LeistungenCode <= " & lngLeistungenCodeBis & ")"

        'Rapporte Zusatz
        If txtRapZusatz.Text.Trim.Length > 0 Then
            ' The year filter uses the @Jahr placeholder. The parameter is added to the final
            ' command in every case, so the placeholder only has to appear when this filter is
            ' active.
            strFakt = strFakt & " and B.Jahr = @Jahr "
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            Else
                strSelection = strSelection & "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            End If
        End If

        'Zeitbereich: Faktura oder Zeitbereich
        If cbFakDat.Checked = True Then
            strFakt = strFakt & " and (B.FakturenDatum >= '" & dtpVonDat.Value & "' and B.FakturenDatum <= '" & dtpBisDat.Value & "') "
            If strSelection.Length > 0 Then
                strSelection = strSelection & ", Zeitbereich nach Fakturadatum"
            Else
                strSelection = strSelection & "Auswahl: Zeitbereich nach Fakturadatum"
            End If
        Else
            strFakt = strFakt & " and (B.RapporteDatum >= '" & dtpVonDat.Value & "' and B.RapporteDatum <= '" & dtpBisDat.Value & "') "
        End If

        'Sind Pro oder Adressauswertungen gewählt
        If cbProMit.Checked = True Or cbProAdr.Checked = True Then 'Ja - sind welche gewählt

            strSQLP = "SELECT "
            If cbProAdr.Checked = True Then
                ' Address mode selects one row per address. The project columns are blank
                ' placeholders so both modes return the same column names. DISTINCT collapses the
                ' per-project rows from the join, because ProjekteId is not among the selected
                ' columns and the subquery values depend only on the address and the employee
                ' list.
                strSQLP = strSQLP & " DISTINCT " & _
                "A.Suchschluessel as ADRCODE, " & _
                "'' as ProjekteId, " & _
                "'' as PROCODE, " & _
                "'' as PRONUMMER, " & _
                "A.AdressenId, " & _
                "A.Name, " & _
                "A.VorName, "
                'Budget als Total
                If cbmitBudget.Checked = False Then
                    ' Without budget display, BUDGET and BUDGET_S are constant zeros. With budget
                    ' display they are appended as totals after the subqueries.
                    strSQLP = strSQLP & " 0 as BUDGET, 0 as BUDGET_S, "
                End If

                ' strProAdr ties each subquery to the outer row. In address mode it covers reports
                ' of every project that belongs to the address and is booked by one of the
                ' selected employees.
                strProAdr = " (B.ProjekteId In (select ProjekteId from mProjekte where AdressenId=A.AdressenId)) and (B.MitarbeiterId in (" & strMitarbeiter & ")) "

            Else
                strSQLP = strSQLP & _
                " A.ProjekteId, " & _
                "A.ProjekteCode AS PROCODE, " & _
                "A.ProjekteNummer AS PRONUMMER, " & _
                "A.Budget as BUDGET, " & _
                "A.BudgetStd as BUDGET_S, " & _
                "A.AdressenId, " & _
                "'' as ADRCODE, " & _
                "D.mitarbeiterId, " & _
                "D.Kurzzeichen, " & _
                "'' AS Name, " & _
                "'' AS VorName, "
                'Budget als Total
                If cbmitBudget.Checked = False Then
                    strSQLP = strSQLP & " 0 as BUDGET, 0 as BUDGET_S, "
                End If

                ' In project/employee mode, each subquery sums only the reports of the outer row's
                ' project and employee.
                strProAdr = " (B.projekteId = A.ProjekteId) and (B.MitarbeiterId=D.MitarbeiterId) "
            End If


            ' With budget display, hours from codes 100000–399999 and 900000–999999 are added
            ' together as Stunden. Without it, they are split into Stunden and StundenNV.
            If cbmitBudget.Checked = True Then
                'Stunden
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 100000 and " _
                        & " C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                        & strFakt & "  ) AS Stunden, "

                'Honorar1
                If cmbAnsatzNr.SelectedIndex >= 1 And cmbAnsatzNr.SelectedIndex <= 8 Then 'Neu 20180517
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from (( mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId )"
                    strSQLP = strSQLP & " Inner Join mMitarbeiter M on B.MitarbeiterId=M.MitarbeiterId )"
                    strSQLP = strSQLP & " where " & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" & strFakt & " ) AS Honorar1, "
                Else
                    ' When the rate comes from B.AnsatzBetrag, no employee join is needed, so the
                    ' subquery joins only reports and services.
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId where " _
                            & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                            & strFakt & " ) AS Honorar1, "

                End If

                'Honorar2
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100)" _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & " (C.LeistungenCode >= 600000 and C.LeistungenCode <= 699999)" & strFakt & " ) AS Honorar2, "
                'Absch1
                strSQLP = strSQLP & "(select sum(B.anzahl)" _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode= 700100) " & strFakt & ") AS Absch1, "
                'Absch2
                strSQLP = strSQLP & "(select sum(B.anzahl * (-1) ) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId" _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode = 700200 or C.LeistungenCode = 700300 or C.LeistungenCode = 700400 ) " _
                        & strFakt & "  ) AS Absch2, "
                'Spesen
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 400000 and C.LeistungenCode <= 599999) " _
                        & strFakt & "  ) AS Spesen, "
                'Pauschalspesen
                strSQLP = strSQLP & "(select sum(B.anzahl) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode = 700000) " _
                        & strFakt & "  ) AS SpesenPausch "

                'Budget als Total hinzufügen.
                strSQLP = strSQLP & ", (select Sum(P.BudgetStd) from mProjekte P Where P.AdressenId=A.AdressenId) as BUDGET_S "
                strSQLP = strSQLP & ", (Select Sum(P.Budget) from mProjekte P Where P.AdressenId=A.AdressenId) as BUDGET "

                'Gehe zu From
                strSQLP = strSQLP & " FROM "
            Else
                'ohne Budget mitstellen
                'Stunden
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 100000 and " _
                        & " C.LeistungenCode < 400000))" _
                        & strFakt & "  ) AS Stunden, "
                'StundenNV
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                        & strFakt & "  ) AS StundenNV, "

                'Honorar1
                If cmbAnsatzNr.SelectedIndex >= 1 And cmbAnsatzNr.SelectedIndex <= 8 Then 'Neu 20180517
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from (( mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId )"
                    strSQLP = strSQLP & " Inner Join mMitarbeiter M on B.MitarbeiterId=M.MitarbeiterId )"
                    strSQLP = strSQLP & " where " & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" & strFakt & " ) AS Honorar1, "
                Else
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId where " _
                            & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                            & strFakt & " ) AS Honorar1, "

                End If

                'Honorar2
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100)" _
                        & " from (mRapporte B Inner Join mMitarbeiter M on (B.MitarbeiterId=M.MitarbeiterId)) Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & " (C.LeistungenCode >= 600000 and C.LeistungenCode <= 699999)" & strFakt & " ) AS Honorar2, "
                'Absch1
                strSQLP = strSQLP & "(select sum(B.anzahl)" _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode= 700100) " & strFakt & ") AS Absch1, "
                'Absch2
                strSQLP = strSQLP & "(select sum(B.anzahl * (-1) ) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId" _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode = 700200 or C.LeistungenCode = 700300 or C.LeistungenCode = 700400 ) " _
                        & strFakt & "  ) AS Absch2, "
                'Spesen
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 400000 and C.LeistungenCode <= 599999) " _
                        & strFakt & "  ) AS Spesen, "
                'Pauschalspesen
                strSQLP = strSQLP & "(select sum(B.anzahl) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode = 700000) " _
                        & strFakt & "  ) AS SpesenPausch "

                'Akonto
                If cbAkonto.Checked = True Then
                    strSQLP = strSQLP & ", (select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 800000 and C.LeistungenCode <=  899999) and B.FakturenArt = '2' and (B.FakturenDatum >= '" & dtpVonDat.Value & "' and B.FakturenDatum <= '" & dtpBisDat.Value & "')) AS Akonto2 "
                    strSQLP = strSQLP & ", (select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 800000 and C.LeistungenCode <=  899999) and (B.FakturenArt = '0' or B.FakturenArt = '1') " _
                        & strFakt & "  ) AS Akonto1 "
                End If

                'Gehe zu From
                strSQLP = strSQLP & " FROM "
            End If



            'Projektgruppen
            If cbAllePro.Checked = False Then
                strSQLP = strSQLP & "( "
            End If

            If cbProAdr.Checked = True Then
                ' In address mode, A is a derived table of addresses left-joined to their
                ' projects. This exposes the address fields next to P's project columns, including
                ' ProjekteId and AdressenId.
                strSQLP = strSQLP & " (Select Suchschluessel , Name, VorName, P.* from mAdressen LEFT outer JOIN mProjekte AS P ON (mAdressen.AdressenId = P.AdressenId))as A"
            Else
                strSQLP = strSQLP & " mProjekte AS A"
            End If

            If cbAllePro.Checked = True Then
                ' D holds every report together with its employee's short code, which the
                ' project/employee mode needs for its D.Kurzzeichen column.
                strSQLP = strSQLP & " , (SELECT R.*, E.Kurzzeichen FROM mRapporte AS R Inner Join mMitarbeiter As E on E.MitarbeiterId=R.MitarbeiterId) as D Where "
            Else
                strSQLP = strSQLP & " LEFT JOIN (SELECT R.*, E.Kurzzeichen FROM mRapporte AS R Inner Join mMitarbeiter As E on E.MitarbeiterId=R.MitarbeiterId) as D ON (A.projekteId = D.ProjekteId) ) Where "
            End If

            'WO
            If rbAlle.Checked = True Then
                strSQLP = strSQLP & " (D.FakturenArt = '0' or D.FakturenArt = '1' or D.FakturenArt = '2')"
            ElseIf rbOffene.Checked = True Then
                strSQLP = strSQLP & " D.FakturenArt = '0'"
            ElseIf rbFakturierte.Checked = True Then
                strSQLP = strSQLP & " (D.FakturenArt = '1' or D.FakturenArt = '2')"
            ElseIf rbAufgaben.Checked = True Then 'jul14
                strSQLP = strSQLP & " D.FakturenArt = '8'"
            ElseIf rbBudget.Checked = True Then
                strSQLP = strSQLP & " D.FakturenArt = '9'"
            Else
                strSQLP = strSQLP & " (D.FakturenArt = '0' or D.FakturenArt = '1' or D.FakturenArt = '2')"
            End If

            ' The date window filters the joined report rows, while strFakt applies the same
            ' window inside each subquery.
            If cbFakDat.Checked = True Then
                strSQLP = strSQLP & " and (D.FakturenDatum >= '" & dtpVonDat.Value & "' and D.FakturenDatum <= '" & dtpBisDat.Value & "') "
            Else
                strSQLP = strSQLP & " and (D.RapporteDatum >= '" & dtpVonDat.Value & "' and D.RapporteDatum <= '" & dtpBisDat.Value & "') "
            End If

            ' The project list filters A when cbAllePro is checked and D otherwise. The clause
            ' ends with " and " so that the employee condition after it completes the statement.
            If strProjektGruppenText IsNot Nothing Then
                If cbAllePro.Checked = True Then
                    strSQLP = strSQLP & " and  A.ProjekteId in (" & strProjektGruppenText & ") and "
                Else
                    strSQLP = strSQLP & " and  D.ProjekteId in (" & strProjektGruppenText & ") and "
                End If
            End If

            ' The inlined employee list restricts the joined report rows to the selected
            ' employees.
            strSQLP = strSQLP & " D.MitarbeiterId in (" & strMitarbeiter & ")"

            ' GROUP BY removes the duplicates produced by the report join. All totals come from
            ' the correlated subqueries, so grouping only decides how many rows are returned.
            If cbProAdr.Checked = True Then
                strSQLP = strSQLP & " GROUP BY A.ProjekteId, A.AdressenId, A.Suchschluessel, A.Name, A.VorName, D.mitarbeiterId, D.Kurzzeichen "
                strSQLP = strSQLP & " , A.Budget, A.BudgetStd "
            Else
                strSQLP = strSQLP & " GROUP BY A.ProjekteId, A.ProjekteCode, A.ProjekteNummer, A.AdressenId, D.mitarbeiterId, D.Kurzzeichen "
                strSQLP = strSQLP & " , A.Budget, A.BudgetStd"
            End If
        Else 'Nooch keine Pro-Mit

            ' In the plain per-project shape, the employee restriction moves into strFakt so that
            ' every subquery counts only the selected employees. The join to D has no employee
            ' filter of its own.
            strFakt = strFakt & "AND B.MitarbeiterId in (" & strMitarbeiter & ")"
            'SQL Anweisung pro Projekt!
            strSQLP = "SELECT "
            ' MitarbeiterId is the constant 0 and Kurzzeichen is empty, so this shape returns the
            ' same columns as the employee mode.
            strSQLP = strSQLP & _
                " A.ProjekteId, " & _
                "A.ProjekteCode AS PROCODE, " & _
                "A.ProjekteNummer AS PRONUMMER, " & _
                "A.Budget as BUDGET, " & _
                "A.BudgetStd as BUDGET_S, " & _
                "A.AdressenId, " & _
                "'' as ADRCODE, " & _
                "0 as MitarbeiterId, " & _
                "'' AS Kurzzeichen, " & _
                "'' AS Name, " & _
                "'' AS VorName, "

            ' The correlation is reduced to the project, since this shape has no per-employee
            ' rows.
            strProAdr = " (B.projekteId = A.ProjekteId)"

            'Budget als Total
            If cbmitBudget.Checked = True Then
                'Stunden
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 100000 and " _
                        & " C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                        & strFakt & "  ) AS Stunden, "

                'Honorar1
                If cmbAnsatzNr.SelectedIndex >= 1 And cmbAnsatzNr.SelectedIndex <= 8 Then 'Neu 20180517
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from (( mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId )"
                    strSQLP = strSQLP & " Inner Join mMitarbeiter M on B.MitarbeiterId=M.MitarbeiterId )"
                    strSQLP = strSQLP & " where " & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" & strFakt & " ) AS Honorar1, "
                Else
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId where " _
                            & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                            & strFakt & " ) AS Honorar1, "

                End If

                'Honorar2
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100)" _
                        & " from (mRapporte B Inner Join mMitarbeiter M on (B.MitarbeiterId=M.MitarbeiterId)) Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & " (C.LeistungenCode >= 600000 and C.LeistungenCode <= 699999)" & strFakt & " ) AS Honorar2, "
                'Absch1
                strSQLP = strSQLP & "(select sum(B.anzahl)" _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode= 700100) " & strFakt & ") AS Absch1, "
                'Absch2
                strSQLP = strSQLP & "(select sum(B.anzahl * (-1) ) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId" _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode = 700200 or C.LeistungenCode = 700300 or C.LeistungenCode = 700400 ) " _
                        & strFakt & "  ) AS Absch2, "
                'Spesen
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 400000 and C.LeistungenCode <= 599999) " _
                        & strFakt & "  ) AS Spesen, "
                'Pauschalspesen
                strSQLP = strSQLP & "(select sum(B.anzahl) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode = 700000) " _
                        & strFakt & "  ) AS SpesenPausch "



                ' The budget variant of the per-project shape ends its column list without Akonto
                ' columns and goes straight into the FROM clause.
                strSQLP = strSQLP & " FROM "
            Else
                'Stunden
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 100000 and " _
                        & " C.LeistungenCode < 400000))" _
                        & strFakt & "  ) AS Stunden, "
                'StundenNV
                strSQLP = strSQLP & "(select sum(anzahl) from mRapporte B Inner join mLeistungen C On (B.LeistungenId = C.LeistungenId) where " _
                        & strProAdr _
                        & " and ( (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                        & strFakt & "  ) AS StundenNV, "

                'Honorar1
                If cmbAnsatzNr.SelectedIndex >= 1 And cmbAnsatzNr.SelectedIndex <= 8 Then 'Neu 20180517
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from (( mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId )"
                    strSQLP = strSQLP & " Inner Join mMitarbeiter M on B.MitarbeiterId=M.MitarbeiterId )"
                    strSQLP = strSQLP & " where " & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" & strFakt & " ) AS Honorar1, "
                Else
                    strSQLP = strSQLP & "(select sum(" & strAnsatz & ") " _
                            & " from mRapporte B Inner join mLeistungen C " _
                            & " On B.LeistungenId = C.LeistungenId where " _
                            & strProAdr _
                            & " and ((C.LeistungenCode>= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))" _
                            & strFakt & " ) AS Honorar1, "

                End If

                'Honorar2
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100)" _
                        & " from (mRapporte B Inner Join mMitarbeiter M on (B.MitarbeiterId=M.MitarbeiterId)) Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & " (C.LeistungenCode >= 600000 and C.LeistungenCode <= 699999)" & strFakt & " ) AS Honorar2, "
                'Absch1
                strSQLP = strSQLP & "(select sum(B.anzahl)" _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode= 700100) " & strFakt & ") AS Absch1, "
                'Absch2
                strSQLP = strSQLP & "(select sum(B.anzahl * (-1) ) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId" _
                        & " where " _
                        & strProAdr _
                        & " and (C.LeistungenCode = 700200 or C.LeistungenCode = 700300 or C.LeistungenCode = 700400 ) " _
                        & strFakt & "  ) AS Absch2, "
                'Spesen
                strSQLP = strSQLP & "(select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 400000 and C.LeistungenCode <= 599999) " _
                        & strFakt & "  ) AS Spesen, "
                'Pauschalspesen
                strSQLP = strSQLP & "(select sum(B.anzahl) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode = 700000) " _
                        & strFakt & "  ) AS SpesenPausch "

                'Akonto
                If cbAkonto.Checked = True Then
                    ' Uses the same Akonto pair as in the employee/address shape. Here strFakt
                    ' also carries the employee restriction for Akonto1.
                    strSQLP = strSQLP & ", (select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 800000 and C.LeistungenCode <=  899999) and B.FakturenArt = '2' and (B.FakturenDatum >= '" & dtpVonDat.Value & "' and B.FakturenDatum <= '" & dtpBisDat.Value & "')) AS Akonto2 "
                    strSQLP = strSQLP & ", (select sum(B.anzahl * B.LeistungenFaktor * B.ProAnzahl * (100-B.Rabatt)/100) " _
                        & " from mRapporte B Inner join mLeistungen C" _
                        & " On B.LeistungenId = C.LeistungenId " _
                        & " where " _
                        & strProAdr _
                        & " and " _
                        & "(C.LeistungenCode >= 800000 and C.LeistungenCode <=  899999) and (B.FakturenArt = '0' or B.FakturenArt = '1') " _
                        & strFakt & "  ) AS Akonto1 "

                End If

                strSQLP = strSQLP & " FROM "
            End If

            'Projektgruppen
            If cbAllePro.Checked = False Then
                strSQLP = strSQLP & "( "
            End If

            If cbProAdr.Checked = True Then
                strSQLP = strSQLP & " (Select Suchschluessel , Name, VorName, P.* from mAdressen LEFT outer JOIN mProjekte AS P ON (mAdressen.AdressenId = P.AdressenId))as A"
            Else
                strSQLP = strSQLP & " mProjekte AS A"
            End If
            If cbAllePro.Checked = True Then
                ' D is the plain report table here, because no employee short code is selected in
                ' this shape.
                strSQLP = strSQLP & " , (SELECT R.* FROM mRapporte AS R) as D Where "
            Else
                strSQLP = strSQLP & " LEFT JOIN (SELECT R.* FROM mRapporte AS R) as D ON (A.projekteId = D.ProjekteId) ) Where "
            End If

            'WO
            If rbAlle.Checked = True Then
                strSQLP = strSQLP & " (D.FakturenArt = '0' or D.FakturenArt = '1' or D.FakturenArt = '2')"
            ElseIf rbOffene.Checked = True Then
                strSQLP = strSQLP & " D.FakturenArt = '0'"
            ElseIf rbFakturierte.Checked = True Then
                strSQLP = strSQLP & " (D.FakturenArt = '1' or D.FakturenArt = '2')"
            ElseIf rbAufgaben.Checked = True Then 'jul14
                strSQLP = strSQLP & " D.FakturenArt = '8'"
            ElseIf rbBudget.Checked = True Then
                strSQLP = strSQLP & " D.FakturenArt = '9'"
            Else
                strSQLP = strSQLP & " (D.FakturenArt = '0' or D.FakturenArt = '1' or D.FakturenArt = '2')"
            End If

            If cbFakDat.Checked = True Then
                strSQLP = strSQLP & " and (D.FakturenDatum >= '" & dtpVonDat.Value & "' and D.FakturenDatum <= '" & dtpBisDat.Value & "') "
            Else 'jul14
                strSQLP = strSQLP & " and (D.RapporteDatum >= '" & dtpVonDat.Value & "' and D.RapporteDatum <= '" & dtpBisDat.Value & "') "
            End If

            ' Unlike the employee shape, nothing follows this condition, so the clause is added
            ' only for a non-empty list and has no trailing " and ".
            If strProjektGruppenText IsNot Nothing AndAlso strProjektGruppenText.Length > 0 Then
                If cbAllePro.Checked = True Then
                    strSQLP = strSQLP & " and  A.ProjekteId in (" & strProjektGruppenText & ") "
                Else
                    strSQLP = strSQLP & " and  D.ProjekteId in (" & strProjektGruppenText & ") "
                End If
            End If

            ' Grouping by the project columns gives one row per project.
            strSQLP = strSQLP & " GROUP BY A.ProjekteId, A.ProjekteCode, A.ProjekteNummer, A.AdressenId"
            strSQLP = strSQLP & " , A.Budget, A.BudgetStd"
        End If

        ' The main statement gets a 1000-second timeout, longer than the 300 seconds used for the
        ' lookups, because it runs many correlated subqueries per row.
        cmdSQL = New SqlCommand
        cmdSQL.CommandText = strSQLP
        cmdSQL.Connection = myConnection
        cmdSQL.CommandType = CommandType.Text
        cmdSQL.CommandTimeout = 1000
        ' @Jahr is added in every case; it only takes effect when the year filter put the
        ' placeholder into strFakt.
        cmdSQL.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)

        Try
            AdapterAuswertung.SelectCommand = cmdSQL
            ' Fill loads the result into the table "UMLM". Since the data set is new, this is also
            ' Tables(0) in the empty check below.
            AdapterAuswertung.Fill(DataSetAuswertung, "UMLM")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message, , )
            myConnection.Close()
            Exit Sub
        End Try

        ' The connection is closed right after loading. Calling Close again at the end has no
        ' effect on a closed connection.
        myConnection.Close()

        'Tabellendatei kann kreiert werden

        'Titel = Firma + Zusatz(Art Rapporte)
        strFirma = gFirmaName & rptdoc

        ' The second title line names the employee list only when the employee breakdown is
        ' checked. Every other case uses the plural project label.
        If cbProMit.Checked = True Then
            strTitel = "Auswertungen-Umsatzliste-Mitarbeiter"
        Else
            strTitel = "Auswertungen-Umsatzliste-" & gProjektBezeichnungMZ
        End If

        'Zeitbereich
        strZeitraum = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        'hier werden die einzelnen Anweisungen inklusive dem richtigen Report ausgewählt
        'Bericht/ReportNR.=====
        If cbmitBudget.Checked = True Then
            If cbProMit.Checked = True Then
                If rbAuf.Checked = True Then
                    strAuswertung = GetAuswertung("aus_um21_a.rpt")
                Else
                    strAuswertung = GetAuswertung("aus_um21_d.rpt")
                End If
            Else
                If rbAuf.Checked = True Then
                    strAuswertung = GetAuswertung("aus_um21mz_a.rpt")
                Else
                    strAuswertung = GetAuswertung("aus_um21mz_d.rpt")
                End If
            End If
            'Budget angezeigt als Total
            If txtProBudget.Value > 0 Then
                If strSelection.Length > 0 Then
                    strSelection = strSelection & ", Budget > " & FormatNumber(txtProBudget.Value, 2)
                Else
                    strSelection = "Auswahl: Budget > " & FormatNumber(txtProBudget.Value, 2)
                End If
            End If

        ElseIf cbAkonto.Checked = True Then
            If cbProMit.Checked = True Then
                If rbAuf.Checked = True Then
                    strAuswertung = GetAuswertung("aus_um11A_a.rpt")
                Else
                    strAuswertung = GetAuswertung("aus_um11A_d.rpt")
                End If
            Else
                If rbAuf.Checked = True Then
                    strAuswertung = GetAuswertung("aus_um11mzA_a.rpt")
                Else
                    strAuswertung = GetAuswertung("aus_um11mzA_d.rpt")
                End If
            End If
        Else
            If cbProMit.Checked = True Then
                If cbnverr.Checked = True Then
                    If rbAuf.Checked = True Then
                        strAuswertung = GetAuswertung("aus_um11NV_a.rpt")
                    Else
                        strAuswertung = GetAuswertung("aus_um11NV_d.rpt")
                    End If
                Else
                    If rbAuf.Checked = True Then
                        strAuswertung = GetAuswertung("aus_um11_a.rpt")
                    Else
                        strAuswertung = GetAuswertung("aus_um11_d.rpt")
                    End If
                End If

            Else
                If cbnverr.Checked = True Then
                    If rbAuf.Checked = True Then
                        strAuswertung = GetAuswertung("aus_um11mzNV_a.rpt")
                    Else
                        strAuswertung = GetAuswertung("aus_um11mzNV_d.rpt")
                    End If
                Else
                    If rbAuf.Checked = True Then
                        strAuswertung = GetAuswertung("aus_um11mz_a.rpt")
                    Else
                        strAuswertung = GetAuswertung("aus_um11mz_d.rpt")
                    End If

                End If
            End If
        End If

        ' An empty result ends the run with a message before the report form is created.
        If DataSetAuswertung.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        'Report kann angezeigt werden
        'Projekte/Adressgruppen strings
        strProjektGruppenText = ProjektGruppenAnzeige()
        strAdressGruppenText = AdressGruppenAnzeige()

        'Report kann angezeigt werden
        Dim frmReport As New frmAusUmsRpt
        ' The report form receives the data set, the chosen report file, the three title lines and
        ' the criteria text through its public fields.
        frmReport.Text = "Auswertung: " & strAuswertung
        frmReport.DsAuswertung = DataSetAuswertung
        frmReport.strBericht = strAuswertung

        'Zeile 1, Zeile 2, Zeile 3
        frmReport.strZeile1 = strFirma
        frmReport.strZeile2 = strTitel
        frmReport.strZeile3 = strZeitraum
        'Kriterien
        frmReport.strKriterien = strSelection

        'Prozent Budget
        frmReport.dblProzentBudget = txtProBudget.Value

        'Aktualisierung 28.01.098
        If cbAllePro.Checked = True Then
            frmReport.bolAlle = True
        Else
            frmReport.bolAlle = False
        End If

        'ist Pro oder Adress gewählt
        If cbProAdr.Checked = True Then
            frmReport.strProAdr = "yes"
            frmReport.strSort = "Adr" 'oder ="Pro", "Nr", "Hon", "Total"
        Else
            frmReport.strProAdr = "no"
            'strProjektnummer?
            If rbSortPro.Checked = True Then
                If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue _
                    And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                    frmReport.strSort = "Nr"
                Else
                    frmReport.strSort = "Pro"
                End If
            ElseIf rbSortHon.Checked = True Then
                frmReport.strSort = "Hon"
            ElseIf rbSortTotal.Checked = True Then
                frmReport.strSort = "Total"
            End If

        End If

        'Gruppenauswahl
        frmReport.strAdressGruppenText = strAdressGruppenText
        frmReport.strProjektGruppenText = strProjektGruppenText

        'Neu 25.02.2015
        'Seitenumbruch nach Mitarbeiter bei pro Rapport-Detail
        If cbProMitSeitenumbruch.Checked = True Then
            frmReport.bolSeitenumbruch = True
        Else
            frmReport.bolSeitenumbruch = False
        End If

        ' Drucken is called in both cases, after bolDirekt has been set, so the flag has to be
        ' assigned first. Only the preview case resets the cursor and shows the form.
        If cbDirekt.Checked = True Then
            frmReport.bolDirekt = True
            frmReport.Drucken()
        Else
            frmReport.bolDirekt = False
            frmReport.Drucken()
            Cursor.Current = Cursors.Default
            frmReport.Show()
        End If

        ' Adapter and command are disposed here. The connection was already closed after loading,
        ' so the Close call has no further effect.
        AdapterAuswertung.Dispose()
        cmdSQL.Dispose()
        myConnection.Close()


    End Sub



End Class
