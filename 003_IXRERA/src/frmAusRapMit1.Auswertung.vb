' Builds and shows an employee report evaluation from the filter form. The OK handler first turns
' the employee, project and service ranges into comma-separated ID lists with three small queries
' over one open connection. It then assembles a single joined report query, fills a DataSet and
' hands it with header lines and criteria text to a frmAusRapMit1Rpt that prints or previews it.
' When "Visum1" is requested, it records the end date and marks the matching reports before the
' data is loaded. The other handlers keep the project code and project number combos in step, pick
' the active project range, choose the printer and manage focus and selection behaviour of the
' inputs.
Imports IXRERA.ModuleTools
Imports IXRERA.GlobalTools
Imports IXRERA.Module1
Imports IXRERA.TextTools
Imports IXRERA.CalendarWin7
Imports IXRERA.Datenbankfunktionen
Imports Infragistics.Win
Imports CrystalDecisions.Shared
Imports IXRERA.ExcelReports
Imports Symmetric

Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole evaluation: ID lookups, group restriction, report query, optional marking as
    ''' submitted, data load, report choice and hand-off to the report form. Every early exit closes
    ''' the connection and shows a message.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim i As Integer

        Dim strMitarbeiter, strProjekte, strLeistungen As String ' Abschluss-Strings fuer Abfrage
        Dim strSelect, strSelectId, strPath, strReportName As String
        Dim strSelection, strReportZeile1, strReportZeile2, strReportZeile3, strCriteria As String
        Dim daAuswertung As SqlClient.SqlDataAdapter          'Tabelle EmployeePrintRpt
        Dim dsAuswertung As DataSet                      'Tabelle EmployeePrintRpt
        Dim sqlConn As SqlClient.SqlConnection

        Dim LeiVon, LeiBis, intLanguage As Integer
        Dim sqlLeistungen As SqlClient.SqlDataReader
        Dim sqlMitarbeiter As SqlClient.SqlDataReader
        Dim sqlProjekte As SqlClient.SqlDataReader
        Dim sqlCMDLei As SqlClient.SqlCommand
        Dim frmReport As frmAusRapMit1Rpt
        Dim intAbteilungId As Integer
        Dim ZebraWie As String
        Dim projekte As String
        ' Length of the SELECT column list, captured before the FROM clause is appended, so the
        ' visa query can later reuse everything from FROM onward.
        Dim intFieldCount As Integer = 0

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        strSelection = ""
        daAuswertung = New SqlClient.SqlDataAdapter
        dsAuswertung = New DataSet
        sqlConn = New SqlClient.SqlConnection
        strCriteria = ""

        ' One connection stays open for every query in this handler and is closed on each exit
        ' path.
        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()

        ' This command object is reused by the employee, project and service lookups; each lookup
        ' sets its own CommandText before executing.
        Dim cmdLeistungen As SqlClient.SqlCommand = New SqlClient.SqlCommand

Mitarbeiter:
        strSelect = "SELECT MitarbeiterId FROM mMitarbeiter "
        ' Inclusive range on the short code, compared as text; doubling apostrophes keeps the
        ' typed value inside the SQL string literal.
        strSelect &= " WHERE Kurzzeichen >= '" & Me.cmbVonMit.Text.Trim().Replace("'", "''") & "' AND "
        strSelect &= " Kurzzeichen <= '" & Me.cmbBisMit.Text.Trim().Replace("'", "''") & "'"

        Try
            cmdLeistungen.CommandText = strSelect
            cmdLeistungen.Connection = sqlConn

            cmdLeistungen.CommandType = CommandType.Text
            sqlMitarbeiter = cmdLeistungen.ExecuteReader
            strMitarbeiter = ""

            ' Collects the IDs as a comma list, e.g. rows 3 and 7 give "3,7,", and the Left call
            ' below drops the trailing comma to leave "3,7".
            While sqlMitarbeiter.Read()
                If Not sqlMitarbeiter.IsDBNull(0) Then strMitarbeiter &= sqlMitarbeiter.GetInt32(0) & ","
            End While

            strMitarbeiter = Microsoft.VisualBasic.Left(strMitarbeiter, strMitarbeiter.Length - 1)

            cmdLeistungen.Dispose()
            sqlMitarbeiter.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConn.Close()
            Exit Sub
        End Try

        ' P R O J E K T E 
Projekte:
        strSelect = "SELECT ProjekteId FROM mProjekte "
        ' The project number range is used only when numbers are globally active, the number label
        ' is the blue (active) one and both number boxes hold text; otherwise the project code
        ' range applies.
        If gProjektNrAktiv And Me.lblVonProNr.ForeColor = Color.Blue And Me.cmbVonProNr.Text.Trim.Length > 0 And Me.cmbBisProNr.Text.Trim.Length > 0 Then
            strSelect &= " WHERE ProjekteNummer >= '" & Me.cmbVonProNr.Text.Trim().Replace("'", "''") & "' AND "
            strSelect &= " ProjekteNummer <= '" & Me.cmbBisProNr.Text.Trim().Replace("'", "''") & "'"
        Else ' Standard oder ProjekteNr inaktiv 
            strSelect &= " WHERE ProjekteCode >= '" & Me.cmbVonPro.Text.Trim().Replace("'", "''") & "' AND "
            strSelect &= " ProjekteCode <= '" & Me.cmbBisPro.Text.Trim().Replace("'", "''") & "'"
        End If

        Try
            cmdLeistungen.CommandText = strSelect
            cmdLeistungen.Connection = sqlConn

            cmdLeistungen.CommandType = CommandType.Text
            sqlProjekte = cmdLeistungen.ExecuteReader
            projekte = ""

            ' With no matching projects the list stays empty, which the check after this block
            ' reports as "no data".
            If sqlProjekte.HasRows Then
                While sqlProjekte.Read()
                    If Not sqlProjekte.IsDBNull(0) Then projekte &= sqlProjekte.GetInt32(0) & ","
                End While

                projekte = Microsoft.VisualBasic.Left(projekte, projekte.Length - 1)
            End If

            cmdLeistungen.Dispose()
            sqlProjekte.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConn.Close()
            Exit Sub

        End Try

        ' An empty project list would make the later IN clause invalid, so the run stops here.
        If projekte.Trim.Length = 0 Then
            MsgBox("Keine Leistungen zu den gewählten Kriterien vorhanden! ",
                   MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConn.Close()
            Exit Sub
        End If

        ' The criteria text notes a restriction only when the active range does not span the whole
        ' list, i.e. the "from" box is not the first item or the "to" box is not the last.
        If Me.lblVonPro.ForeColor = Color.Blue Then
            If Me.cmbVonPro.SelectedIndex <> 0 Or (Me.cmbBisPro.SelectedIndex <> Me.cmbBisPro.Items.Count - 1) Then
                If strSelection.Length > 0 Then
                    strSelection &= ", " & gProjektBezeichnungEW & "auswahl eingeschränkt"
                Else
                    strSelection &= "Auswahl: " & gProjektBezeichnungEW & "auswahl eingeschränkt"
                End If
            End If
        Else
            If Me.cmbVonProNr.SelectedIndex <> 0 Or (Me.cmbBisProNr.SelectedIndex <> Me.cmbBisProNr.Items.Count - 1) Then
                If strSelection.Length > 0 Then
                    strSelection &= ", " & gProjektBezeichnungEW & "auswahl eingeschränkt"
                Else
                    strSelection &= "Auswahl: " & gProjektBezeichnungEW & "auswahl eingeschränkt"
                End If
            End If
        End If

        ' When project groups are listed, the project ID list is narrowed by group: each project's
        ' group text is read and GruppenText builds the reduced list from it and the selected
        ' groups.
        If lbProjektgruppen.Items.Count > 0 Then 'Projektgruppen vorhanden
            Dim strGruppe As String = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & projekte & ")"
            Dim cmd As New SqlClient.SqlCommand
            cmd.CommandText = strGruppe
            cmd.Connection = sqlConn

            cmd.CommandType = CommandType.Text
            sqlProjekte = cmd.ExecuteReader
            Dim intId() As Integer
            Dim strProGru() As String
            Dim i1 As Integer = 0
            ' The arrays grow by one slot after every row, so after the loop they hold one more
            ' element than there were rows, and the last element stays at its default value.
            ReDim Preserve intId(0)
            ReDim Preserve strProGru(0)

            While sqlProjekte.Read()
                intId(i1) = sqlProjekte("ProjekteId")
                strProGru(i1) = Convert.ToString(sqlProjekte("ProjekteGruppen"))
                i1 = i1 + 1
                ReDim Preserve intId(i1)
                ReDim Preserve strProGru(i1)
            End While

            cmd.Dispose()
            sqlProjekte.Close()

            Dim strPgr As String = ProjektGruppenZuString()
            ' Comparing a string with Nothing in VB is also true for an empty string, so the
            ' narrowing runs only when ProjektGruppenZuString returns some text.
            If Not intId Is Nothing And Not strProGru Is Nothing And Not strPgr = Nothing Then
                projekte = GruppenText(intId, strProGru, strPgr) ' Projekt-Ids nach gewaehlten Projekt-Gruppen einschraenken
            End If

        End If

        ' The first six characters of the service display text are taken as the numeric service
        ' code and converted to Integer; with no selection the bound is 0.
        If cmbVonLst.SelectedIndex >= 0 Then
            LeiVon = Microsoft.VisualBasic.Left(cmbVonLst.Text, 6)
        Else
            LeiVon = 0
        End If
        If cmbBisLst.SelectedIndex >= 0 Then
            LeiBis = Microsoft.VisualBasic.Left(cmbBisLst.Text, 6)
        Else
            LeiBis = 0
        End If

Leistungen:
        strSelect = "SELECT LeistungenId FROM mLeistungen "

        ' The bounds are put in ascending order before querying, so a reversed selection such as
        ' from 500000 to 100000 still yields the range 100000 to 500000.
        If LeiVon < LeiBis Then
            strSelect &= " WHERE LeistungenCode >= " & LeiVon & " AND "
            strSelect &= " LeistungenCode <= " & LeiBis
        Else
            strSelect &= " WHERE LeistungenCode >= " & LeiBis & " AND "
            strSelect &= " LeistungenCode <= " & LeiVon
        End If

        Try
            cmdLeistungen.CommandText = strSelect
            cmdLeistungen.Connection = sqlConn

            cmdLeistungen.CommandType = CommandType.Text
            sqlLeistungen = cmdLeistungen.ExecuteReader
            strLeistungen = ""

            While sqlLeistungen.Read()
                If Not sqlLeistungen.IsDBNull(0) Then strLeistungen &= sqlLeistungen.GetInt32(0) & ","
            End While

            strLeistungen = Microsoft.VisualBasic.Left(strLeistungen, strLeistungen.Length - 1)

            cmdLeistungen.Dispose()
            sqlLeistungen.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConn.Close()
            Exit Sub
        End Try

        ' As with projects, the criteria text mentions services only when the selection is
        ' narrower than first-to-last.
        If Me.cmbVonLst.SelectedIndex <> 0 Or (Me.cmbBisLst.SelectedIndex <> Me.cmbBisLst.Items.Count - 1) Then
            If strSelection.Length > 0 Then
                strSelection &= ", Leistungen eingeschränkt"
            Else
                strSelection &= "Auswahl: Leistungen eingeschränkt"
            End If
        End If

        ' A department ID of 0 means no department filter; the WHERE clause adds the department
        ' condition only for IDs above 0.
        If Me.cmbAbteilung.Text.Trim.Length > 0 Then
            intAbteilungId = AbteilungIdLesen(Me.cmbAbteilung.Text.Trim)
            If strSelection.Length > 0 Then
                strSelection &= ", Abteilung = " & Me.cmbAbteilung.Text.Trim
            Else
                strSelection &= "Auswahl: Abteilung = " & Me.cmbAbteilung.Text.Trim
            End If
        Else
            intAbteilungId = 0
        End If

        strSelect = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, "
        strSelect &= "mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, "
        strSelect &= "mRapporte.AnsatzBetrag, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.Kommentar, "
        strSelect &= "mRapporte.FixSpesen, mRapporte.FakturenArt, mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, "
        strSelect &= "mRapporte.ZeitIn, mRapporte.ZeitOut, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, "
        strSelect &= "mAdressen.Name, mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, "
        strSelect &= "mRapporte.MitarbeiterId, mMitarbeiter.DatumVisum1, "
        strSelect &= "mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.Visum1, mRapporte.Visum2, "
        ' Betrag depends on the service code. Below 400000 or from 900000: Anzahl times
        ' LeistungenFaktor times AnsatzBetrag times ProAnzahl, less Rabatt percent, e.g. 2 times 1
        ' times 100 times 1 times 90/100 gives 180. 700000 and 700100 use Anzahl as is; 700200 to
        ' 700400 use minus Anzahl; 800000 to 899999 use the product without AnsatzBetrag, negated;
        ' any other code uses that product unnegated.
        strSelect &= "   CASE WHEN (mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode >= 900000) Then mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 Else "
        strSelect &= "   CASE WHEN (mLeistungen.LeistungenCode = 700000 or mLeistungen.LeistungenCode = 700100) Then mRapporte.Anzahl Else "
        strSelect &= "   CASE WHEN (mLeistungen.LeistungenCode >= 700200 and mLeistungen.LeistungenCode <= 700400) Then mRapporte.Anzahl*(-1) Else "
        strSelect &= "   CASE WHEN (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000) Then "
        strSelect &= "              mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100*(-1) Else "
        strSelect &= "              mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 End End End "
        strSelect &= " End as Betrag,"
        ' The invoice number is shown only for FakturenArt '1'; every other kind gets a single
        ' blank.
        strSelect &= " Case When mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END As FakturenArt1 "
        ' The actual-time comparison adds four from/to time pairs per report; the left join below
        ' matches them on employee and date and keeps reports that have no time row.
        If rbIstzeitenvergleich.Checked Then
            strSelect &= ", mRapporteZeit.von1, mRapporteZeit.bis1, mRapporteZeit.von2, mRapporteZeit.bis2, mRapporteZeit.von3, mRapporteZeit.bis3, mRapporteZeit.von4, mRapporteZeit.bis4 "
        End If

        intFieldCount = strSelect.Length
        strSelect &= "FROM  (((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
        strSelect &= "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
        strSelect &= "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
        strSelect &= "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
        If rbIstzeitenvergleich.Checked Then
            strSelect &= "Left outer JOIN mRapporteZeit on (mRapporte.MitarbeiterId = mRapporteZeit.MitarbeiterId and mRapporte.RapporteDatum=mRapporteZeit.Datum) "
        End If

        ' The three ID lists from the lookups restrict employees, projects and services.
        strSelect = strSelect & "WHERE mRapporte.MitarbeiterId in (" & strMitarbeiter & ") "
        strSelect = strSelect & "AND mProjekte.ProjekteId in (" & projekte & ") "
        strSelect = strSelect & "AND mRapporte.LeistungenId in (" & strLeistungen & ") "
        If intAbteilungId > 0 Then strSelect = strSelect & "AND mProjekte.AbteilungId in (" & intAbteilungId & ") "


        ' A single report number overrides the date range; otherwise both dates are inclusive
        ' bounds.
        If Me.rbRapNr.Checked Then
            'Einzel-Rapport 
            strSelect = strSelect & " AND mRapporte.RapporteNummer = '" & Me.uneRapNr.Text.Trim.Replace("'", "''") & "'"
        Else
            strSelect = strSelect & " AND (mRapporte.RapporteDatum >= '" & Me.dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & Me.dtpBisDat.Value & "') "
        End If

        ' Each status option maps to one FakturenArt filter and a header suffix; with no option
        ' checked the default is the same as "all", i.e. kinds '0' and '1'.
        If Me.rbAlle.Checked = True Then
            strSelect = strSelect & " AND (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strReportZeile2 = ""

        ElseIf Me.rbOffene.Checked = True Then
            strSelect = strSelect & " AND mRapporte.FakturenArt = '0'"
            strReportZeile2 = " (offene Leistungen Rapporte)"

        ElseIf Me.rbFakturierte.Checked = True Then
            strSelect = strSelect & " AND mRapporte.FakturenArt = '1'"
            strReportZeile2 = " (fakturierte Leistungen Rapporte)"

        ElseIf Me.rbAufgaben.Checked = True Then
            strSelect = strSelect & " AND mRapporte.FakturenArt = '8'"
            strReportZeile2 = " (Aufgaben)"

        ElseIf Me.rbBudget.Checked = True Then
            strSelect = strSelect & " AND mRapporte.FakturenArt = '9'"
            strReportZeile2 = " (Budget)"
        Else
            strSelect = strSelect & " AND (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strReportZeile2 = ""
        End If

        ' Reports not yet submitted are those whose Visum1 is '0' or NULL.
        If cbNurNichtAbgegeben.Checked = True Then
            strSelect = strSelect & " AND (mRapporte.Visum1 = '0' or mRapporte.Visum1 is NULL)"

            If strSelection.Length > 0 Then
                strSelection = strSelection & ", nur nicht abgegebene Rapporte"
            Else
                strSelection = strSelection & "Auswahl: " & "Nur nicht abgegebene Rapporte"
            End If
        End If

        ' SelectStatement fuer Visieren
        strSelectId = "Select mRapporte.RapporteId " & Mid(strSelect, intFieldCount, (strSelect.Length - intFieldCount) + 1)
        ' For marking, only reports dated on or before the employee's DatumVisum1, or with no such
        ' date, are selected.
        strSelectId &= " And (mRapporte.RapporteDatum <= mMitarbeiter.DatumVisum1  or mMitarbeiter.DatumVisum1 is null)"

        ' Sort by date, then project code and service code when sorting by report date; otherwise
        ' by date and report ID.
        If Me.rbRapDat.Checked = True Then
            strSelect = strSelect & " Order By mRapporte.RapporteDatum, mProjekte.ProjekteCode, mLeistungen.LeistungenCode"
        Else
            strSelect = strSelect & " Order By mRapporte.RapporteDatum, mRapporte.RapporteId"
        End If

        ' Marking as submitted needs a time range: the end date is saved for the selected
        ' employees and the matching report IDs are marked before the report data is read, so the
        ' loaded rows reflect these calls.
        If cbVisum1.Checked Then
            ' Visum1 Ende setzen 
            If rbZeitbereich.Checked Then
                dtVisum1Ende = Me.dtpBisDat.Value
                SpeichernVisum1(strMitarbeiter, dtVisum1Ende)
                RapporteVisieren(strSelectId, 1)
            Else
                MsgBox("Daten konnten nicht als <abgegeben> gekennzeichnet werden!", MsgBoxStyle.Critical, "SIEMI")
            End If
        End If

        sqlCMDLei = New SqlClient.SqlCommand
        sqlCMDLei.CommandText = strSelect
        sqlCMDLei.Connection = sqlConn

        sqlCMDLei.CommandType = CommandType.Text

        Try
            daAuswertung.SelectCommand = sqlCMDLei
            ' The result goes into a fresh DataSet as table "EmployeePrintRpt", which is therefore
            ' the first table checked for rows below.
            daAuswertung.Fill(dsAuswertung, "EmployeePrintRpt")

        Catch Excp As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & Excp.Message)
            sqlConn.Close()
            Exit Sub
        End Try

        sqlConn.Close()

        ' The first header line is the company name plus the status suffix; strReportZeile2 is
        ' then reused for the report title.
        strReportZeile1 = gFirmaName & strReportZeile2

        strReportZeile2 = ""
        strReportName = ""

        ' Each layout option selects a report file through GetAuswertung; the two options with
        ' amounts switch to the landscape variant when cbDetailQuer is checked.
        If Me.rbOhneBetr.Checked Then
            strReportName = GetAuswertung("rap_md1.rpt")
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbOhneBetr.Text
        ElseIf Me.rbohneBetrProTag.Checked Then
            strReportName = GetAuswertung("rap_md1T.rpt")
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbohneBetrProTag.Text
        ElseIf Me.rbMitBetr.Checked Then
            If cbDetailQuer.Checked Then
                strReportName = GetAuswertung("rap_md2Q.rpt")
            Else
                strReportName = GetAuswertung("rap_md2.rpt")
            End If
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbMitBetr.Text
        ElseIf Me.rbMitBetrProTag.Checked Then
            If cbDetailQuer.Checked Then
                strReportName = GetAuswertung("rap_md2TQ.rpt")
            Else
                strReportName = GetAuswertung("rap_md2T.rpt")
            End If
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbMitBetrProTag.Text
        ElseIf Me.rbMitZeit.Checked Then
            strReportName = GetAuswertung("rap_az1.rpt")
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbMitZeit.Text
        ElseIf Me.rbTagesübersicht.Checked Then
            strReportName = GetAuswertung("rap_md2TU.rpt")
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbTagesübersicht.Text
        ElseIf Me.rbIstzeitenvergleich.Checked Then
            strReportName = GetAuswertung("rap_md2IZV.rpt")
            strReportZeile2 = "Auswertungen-Rapporte-Mitarbeiter-" & rbIstzeitenvergleich.Text
        End If

        If Me.rbRapNr.Checked = True Then
            strReportZeile3 = "Rapport-Nummer: " & Me.uneRapNr.Text
        Else
            strReportZeile3 = "Zeitbereich: " & Me.dtpVonDat.Value & " - " & Me.dtpBisDat.Value
        End If

        ' The empty-result check comes after the marking step, so marking has already run even
        ' when nothing is shown.
        If dsAuswertung.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' The selected project groups, if any, are appended to the criteria text shown on the
        ' report.
        strProGru = ProjektGruppenAnzeige()
        If strProGru.Trim.Length > 0 Then
            If strSelection.Length > 0 Then
                strSelection &= ", " & strProGru
            Else
                strSelection &= "Auswahl: " & strProGru
            End If
        End If

        frmReport = New frmAusRapMit1Rpt
        frmReport.Text = "Auswertung: " & strReportName
        frmReport.DsAuswertung = dsAuswertung
        ' Known settings map to short labels; any other value is padded with spaces and cut to
        ' five characters, e.g. "Abc" becomes "Abc  ".
        If gRapportZusatz = "Kostenstelle" Then
            frmReport.strZusatz = "KST"
        ElseIf gRapportZusatz = "Rapportjahr" Then
            frmReport.strZusatz = "Jahr"
        Else
            frmReport.strZusatz = Mid(gRapportZusatz & "     ", 1, 5)
        End If
        ' intZusatz is 1 whenever a report year is set, otherwise 0.
        If gRapportJahr = 0 Then
            frmReport.intZusatz = 0
        Else
            frmReport.intZusatz = 1
        End If
        frmReport.strBericht = strReportName
        frmReport.strZeile1 = strReportZeile1
        frmReport.strZeile2 = strReportZeile2
        frmReport.strZeile3 = strReportZeile3
        frmReport.strKriterien = strSelection

        ' Rapporte als abgegeben kennzeichnen
        If cbNurNichtAbgegeben.Checked = True Then
            frmReport.intNurNichtAbgegeben = 1
        Else
            frmReport.intNurNichtAbgegeben = 0
        End If

        ' Direct mode prints without showing the form; preview mode also calls Drucken first and
        ' then shows the report form.
        If Me.cbDirekt.Checked Then
            frmReport.bolDirekt = True ' Scripte, Seitenzahl erst nach Druck bekannt 
            frmReport.Drucken()

        Else
            frmReport.bolDirekt = False
            frmReport.Drucken()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            frmReport.Show()
        End If

        daAuswertung.Dispose()
        sqlCMDLei.Dispose()
        sqlConn.Close()

    End Sub

    ''' <summary>
    ''' Moves the "to" employee to the same index as the "from" employee, so a new start selects a
    ''' single employee.
    ''' </summary>
    Private Sub cmbVonMit_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.cmbBisMit.SelectedIndex = Me.cmbVonMit.SelectedIndex
    End Sub

    ''' <summary>
    ''' Fills the printer combo with the installed printers and selects the stored printer; with no
    ''' stored name the system default is used.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will be used to provide the display string.
        Dim i As Integer
        Dim gDruckerPrinters As String
        Dim PrintDoc As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument

        If gDruckerSIEMI = "" Then
            ' PrinterSettings of a new PrintDocument names the default printer.
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
        End If

        ' The loop index equals the combo index because every printer is added in order.
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            gDruckerPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(gDruckerPrinters)

            ' gDruckerSIEMI aus INI-File ist ein installierter Drucker
            If gDruckerPrinters = gDruckerSIEMI Then
                ' i ist Index des Druckers in Combo
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next

        ' kein Drucker aus Profile ist installiert, dann Standard-Drucker selektieren
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ' The stored printer is not installed, so the combo is rebuilt and the default printer
            ' is selected instead; if even that is not found, the first entry is used.
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()

            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                gDruckerPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(gDruckerPrinters)

                ' gDruckerSIEMI aus INI-File ist ein installierter Drucker
                If gDruckerPrinters = gDruckerSIEMI Then
                    ' i ist Index des Druckers in Combo
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next

            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' The chosen printer is kept in the shared setting used for printing.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = Me.ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Late-bound call: the entire content of the entered field is selected so typing replaces it.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.Enter, dtpBisDat.Enter, dtpVonDat.Enter
        sender.SelectAll()
    End Sub

    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.Leave, dtpBisDat.Leave, dtpVonDat.Leave
        ' Only check editors and check boxes get the light yellow background on leaving; other
        ' sender types are left unchanged.
        If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
            sender.Appearance.Backcolor = Color.FromArgb(255, 255, 192)
        ElseIf TypeOf sender Is CheckBox Then
            sender.Backcolor = Color.FromArgb(255, 255, 192)
        End If
    End Sub

    ''' <summary>
    ''' Makes the project code range the active one. The blue label is what the OK handler tests to
    ''' choose code or number filtering, and strSortPro switches sorting to project code.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblVonPro.Click

        If lblVonPro.ForeColor = SystemColors.ControlText Then 'lblVonProNr ist blau
            lblVonPro.ForeColor = Color.Blue
            Me.lblVonProNr.ForeColor = SystemColors.ControlText

            ' Tabindex umstellen 
            cmbVonProNr.TabIndex = 103
            cmbBisProNr.TabIndex = 104
            strSortPro = "pro" ' nach Projektcode sortieren
        End If
    End Sub

    ''' <summary>
    ''' Makes the project number range active, moves the number combos to tab positions 3 and 4 and
    ''' sorts by project number.
    ''' </summary>
    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblVonProNr.Click

        If lblVonProNr.ForeColor = SystemColors.ControlText Then 'lblVonPro ist blau
            lblVonProNr.ForeColor = Color.Blue
            Me.lblVonPro.ForeColor = SystemColors.ControlText

            ' Tabindex umstellen 
            Me.cmbVonProNr.TabIndex = 3
            Me.cmbBisProNr.TabIndex = 4
            strSortPro = "pronr" ' nach Projektnummer sortieren
        End If
    End Sub

    ''' <summary>
    ''' Syncs the matching number combo only while the user is in this combo; when the sync changes
    ''' the other combo, that combo is not focused, so its handler does not sync back.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then setVonProjekteNummerItem()
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then setVonProjekteCodeItem()
    End Sub

    Private Sub cmbBisPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then setBisProjekteNummerItem()
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then setbisProjekteCodeItem()
    End Sub

    ''' <summary>
    ''' Selects the full text when a combo enters edit mode, so the next key press replaces it.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' An empty "from" project resets to the first item with a message; text not matching an item
    ''' gets a message and is kept; a match is rewritten to the item's display text. The number
    ''' combo is then synced and the tab index recorded.
    ''' </summary>
    Private Sub cmbVonPro_Leave(sender As Object, e As EventArgs) Handles cmbVonPro.Leave

        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If Me.cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                Me.cmbVonPro.Text = Me.cmbVonPro.Items.Item(Me.cmbVonPro.SelectedIndex).DisplayText
                Me.cmbVonPro.Refresh()
            End If
        End If
        setVonProjekteNummerItem() ' überladene Funktion fuellt cmbVonProNr
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same as the "from" check, but an empty or unknown "to" project resets to the last item, so
    ''' the range reaches to the end of the list.
    ''' </summary>
    Private Sub cmbBisPro_Leave(sender As Object, e As EventArgs) Handles cmbBisPro.Leave

        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
            End If
        Else
            If Me.cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
            Else
                Me.cmbBisPro.Text = Me.cmbBisPro.Items.Item(Me.cmbBisPro.SelectedIndex).DisplayText
                Me.cmbBisPro.Refresh()
            End If
        End If
        setBisProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub


End Class
