' Turns the invoice analysis dialog's selections into a printable report. It first collects the
' matching project ids and narrows them by project and address groups where the list boxes hold
' entries. It then builds one of several SQL queries over mRechnung and fills a DataSet. The
' DataSet goes to frmAusFakUeRpt together with title lines, sort key, flags and a readable
' criteria text. All database work shares one SqlConnection, opened once in btnOK_Click. The
' form-level strRENr… fields are cleared at the start of every run and filled only in the VAT list
' mode, but they are passed to the report form in every mode.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Math
Imports System.Data.SqlClient
Imports System.Text
Partial Public Class frmAusFakUe
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Work runs in a fixed order: bank filter, titles and list code, project ids, group narrowing,
    ''' main query, the optional VAT list pass, DataSet fill, report file choice, then hand-off.
    ''' Each "no data" or error path closes the connection and leaves the method early.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The AppStarting cursor is switched back to the default only in the preview branch
        ' further down.
        Cursor.Current = Cursors.AppStarting
        ' strVonDat is reused: it first holds the project id query and later the main invoice
        ' query. strListe is a mode code handed unchanged to the report form.
        Dim SQL, strFirma, StrTitel1, StrTitel2, StrTitel3, strListe, strVonDat, strBisDat, strKomm, strPrjNumber As String
        Dim readCmd As SqlCommand, readRdr As SqlDataReader
        Dim subCmd As SqlCommand, subRdr As SqlDataReader
        Dim neudb As New DataSet
        Dim dbConnection As New SqlConnection
        Dim da_Rep As New SqlClient.SqlDataAdapter()
        Dim strBer As String
        ' 0 means no bank filter. 99 adds "BankId is NULL" to the query. Any other positive value
        ' adds "BankId = value".
        Dim intBankId As Integer = 0
        ' Comma-separated, readable list of active filters for the report. The first entry added
        ' after the bank entry is prefixed with "Auswahl: ".
        Dim strKriterien As String = ""
        Dim strProjektIds As String

        ' These twelve form-level lists are reset so numbers from an earlier run cannot reach this
        ' report. They are refilled only when cbMWSTLst is checked in a VAT mode, yet they are
        ' always passed to the report form.
        strRENr = ""
        strRENrMWST1 = ""
        strRENrMWST2 = ""

        strRENrB = ""
        strRENrMWST1B = ""
        strRENrMWST2B = ""

        strRENrC = ""
        strRENrMWST1C = ""
        strRENrMWST2C = ""

        strRENrD = ""
        strRENrMWST1D = ""
        strRENrMWST2D = ""

        ' The bank filter applies only to the payment, paid and two VAT modes, and only when the
        ' bank combo has text.
        If (rbZahlungen.Checked Or rbBezahlt.Checked _
            Or rbVereinnahmt.Checked Or rbVereinbart.Checked) _
            And cmbBanken.Text.Trim.Length > 0 Then
            ' The first three characters of the combo text are taken as the account number. For
            ' example, "99 ..." gives "99 ", which trims to "99" and selects the special id 99.
            ' "123 ..." gives "123", which goes through fncInteger and BankIdLesen.
            Dim strKonto = Microsoft.VisualBasic.Left(cmbBanken.Text, 3)
            If strKonto.Trim = "99" Then
                intBankId = 99
            Else
                intBankId = BankIdLesen(fncInteger(strKonto))
            End If
            ' strKriterien was initialised empty just above, so the bank text always starts the
            ' list.
            If strKriterien.Length > 0 Then strKriterien += ", "
            strKriterien += "Geldkonto: " & cmbBanken.Text
        End If

        ' This single connection is shared by every reader and by the data adapter below.
        dbConnection.ConnectionString = myConnectionString
        dbConnection.Open()
        strFirma = gFirmaName
        StrTitel1 = "Auswertungen - Fakturen - "
        ' Each radio button adds its title text and a list code: offen 0, bezahlt 1, vereinnahmt
        ' 3, vereinbart 4, and 2 for fällig, alle, Zahlungen and the fallback.
        If rbOffen.Checked Then
            StrTitel1 = StrTitel1 & "unausgeglichene Fakturen"
            strListe = "0"
        ElseIf rbFaellig.Checked Then
            ' The due-date title embeds the Stichdatum in the default DateTime string form.
            StrTitel1 = StrTitel1 & "unausgeglichene Fakturen (Fälligkeiten)  -  Stichdatum: " & dtpStichDatum.Value
            strListe = "2"
        ElseIf rbBezahlt.Checked Then
            StrTitel1 = StrTitel1 & "ausgeglichene Fakturen"
            strListe = "1"
        ElseIf rbAlle.Checked Then
            StrTitel1 = StrTitel1 & "alle Fakturen"
            strListe = "2"
        ElseIf rbZahlungen.Checked Then
            StrTitel1 = StrTitel1 & "alle Zahlungen"
            strListe = "2"
        ElseIf rbVereinnahmt.Checked Then
            StrTitel1 = StrTitel1 & "MWST-Abrechnung vereinnahmt"
            strListe = "3"
        ElseIf rbVereinbart.Checked Then
            StrTitel1 = StrTitel1 & "MWST-Abrechnung vereinbart"
            strListe = "4"
        Else
            StrTitel1 = StrTitel1 & "Übersicht Fakturen"
            strListe = "2"
        End If

        ' This note applies only to the four invoice modes, which are the ones whose query has a
        ' separate cbohneSpZa variant below.
        If (rbOffen.Checked Or rbFaellig.Checked Or rbBezahlt.Checked Or rbAlle.Checked) And cbohneSpZa.Checked Then
            If strKriterien.Length > 0 Then
                strKriterien += ", ohne spätere Zahlungen"
            Else
                strKriterien += "Auswahl: Ohne spätere Zahlungen"
            End If
        End If

        ' The second title line shows the chosen date range in the default DateTime string form.
        StrTitel2 = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        Dim strSort As String = ""


        ' The range parameters are added to readCmd once. readCmd is then reused with new
        ' CommandText for the group queries further down.
        readCmd = New SqlCommand

        strVonDat = "SELECT ProjekteId FROM mProjekte "

        ' The range is taken by project number only when numbers are active, the number label is
        ' blue and both number combos are filled. Otherwise it is taken by project code. The sort
        ' choice at the end repeats this same test to pick "pronr".
        If gProjektNrAktiv And lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strVonDat &= " WHERE ProjekteNummer >= @VonProjekt AND "
            strVonDat &= " ProjekteNummer <= @BisProjekt"
            readCmd.Parameters.AddWithValue("@VonProjekt", cmbVonProNr.Text.Trim)
            readCmd.Parameters.AddWithValue("@BisProjekt", cmbBisProNr.Text.Trim)
        Else
            strVonDat &= " WHERE ProjekteCode >= @VonProjekt AND "
            strVonDat &= " ProjekteCode <= @BisProjekt"
            readCmd.Parameters.AddWithValue("@VonProjekt", cmbVonPro.Text.Trim)
            readCmd.Parameters.AddWithValue("@BisProjekt", cmbBisPro.Text.Trim)
        End If

        ' A criteria note is added when the code range does not span from the first to the last
        ' combo entry. This test reads the code combos even in number mode.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> cmbBisPro.Items.Count - 1 Then
            If strKriterien.Length > 0 Then
                strKriterien += ", " & gProjektBezeichnungEW & "auswahl eingeschränkt"
            Else
                strKriterien += "Auswahl: " & gProjektBezeichnungEW & "auswahl eingeschränkt"
            End If
        End If

        ' The department id is appended into the SQL text as a literal, not as a parameter.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            Dim intAbtNr = AbteilungIdLesen(cmbAbteilung.Text)
            strVonDat &= " AND AbteilungId =" & intAbtNr
            strVonDat &= " AND AbteilungId =" & intAbtNr
            If strKriterien.Length > 0 Then
                strKriterien += ", Abteilung = " & cmbAbteilung.Text
            Else
                strKriterien += "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        End If

        ' Builds a comma list of the matching project ids. For example, rows 4, 7 and 12 give
        ' "4,7,12,", and Left cuts it to "4,7,12". With no rows the string stays empty, Left gets
        ' length -1 and throws ArgumentException. That lands in the Catch block, which shows the
        ' error and exits.
        Try
            readCmd.CommandText = strVonDat
            readCmd.Connection = dbConnection
            readCmd.CommandType = CommandType.Text
            readRdr = readCmd.ExecuteReader()
            strProjektIds = ""
            Do While readRdr.Read
                If Not readRdr.IsDBNull(0) Then
                    strProjektIds = strProjektIds & readRdr.GetInt32(0) & ","
                End If
            Loop
            strProjektIds = Microsoft.VisualBasic.Left(strProjektIds, strProjektIds.Length - 1)
            readCmd.Dispose()
            readRdr.Close()

        Catch ex As Exception
            ' readRdr is still Nothing here if ExecuteReader itself failed, hence the check.
            If readRdr IsNot Nothing Then readRdr.Close()
            readCmd.Dispose()
            dbConnection.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ' SELECT HERE ADDITIONAL PROJECT SQL STUFF
        strVonDat &= " and (FakturenDatum >= '" & dtpVonDat.Value & "' and FakturenDatum <= '" & dtpBisDat.Value & "') "

        ' USER HAS DEFINED GROUP(S) TO BE ANALYZED
        Dim intProjekteId() As Integer
        ' Parallel arrays: project id and its group string at the same index.
        Dim strProjekteGru() As String

        ' With project groups selected, every project in the id list is read with its group
        ' string. Each row grows both arrays by one via ReDim Preserve, so n rows leave n+1 slots,
        ' the last one holding 0 and Nothing. GruppenText turns the arrays and the selected groups
        ' into the id list strBer that is used in later "in (...)" clauses.
        If lbProjektgruppen.Items.Count > 0 Then
            SQL = "Select ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProjektIds & ")"
            readCmd.CommandText = SQL
            readCmd.Connection = dbConnection
            readCmd.CommandType = CommandType.Text
            readRdr = readCmd.ExecuteReader()
            Dim intI As Integer = 0
            ReDim Preserve intProjekteId(0 To intI), strProjekteGru(0 To intI)

            ' EINLESEN ALLE GRUPPENZUORDNUNGEN
            Do While readRdr.Read
                intProjekteId(intI) = readRdr("ProjekteId")
                strProjekteGru(intI) = Convert.ToString(readRdr("ProjekteGruppen"))
                intI += 1
                ReDim Preserve intProjekteId(0 To intI), strProjekteGru(0 To intI)
            Loop
            readCmd.Dispose()
            readRdr.Close()
            ' HERE THE STRING WITH THE USER ENTERED GROUPS
            strSort = ProjektGruppenZuString()
            ' When ProjektGruppenZuString returns an empty string, strBer becomes empty and the
            ' check further down ends the run with "Keine Daten".
            If Not intProjekteId Is Nothing And Not strProjekteGru Is Nothing And strSort <> vbNullString Then
                strBer = GruppenText(intProjekteId, strProjekteGru, strSort)
            Else
                strBer = ""
            End If
        Else
            ' Without project groups, every project found by the range query is kept.
            strBer = strProjektIds
        End If

        Dim intAdressId() As Integer
        Dim strAdressGru() As String

        ' Address groups narrow the list further. The group string of each project's address is
        ' read, GruppenText yields the matching address ids, and only projects with one of those
        ' addresses stay in strBer.
        If strBer.Trim.Length > 0 And lbAdressgruppen.Items.Count > 0 Then
            SQL = "Select mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & strBer & ")"
            readCmd.CommandText = SQL
            readCmd.Connection = dbConnection
            readCmd.CommandType = CommandType.Text
            readRdr = readCmd.ExecuteReader()
            Dim intI As Integer = 0
            ReDim Preserve intAdressId(0 To intI), strAdressGru(0 To intI)
            ' EINLESEN ALLE GRUPPENZUORDNUNGEN
            Do While readRdr.Read
                intAdressId(intI) = readRdr.GetInt32(0)
                ' GetString expects AdressenGruppen to be non-null for every project read here.
                strAdressGru(intI) = readRdr.GetString(1)
                intI += 1
                ReDim Preserve intAdressId(0 To intI), strAdressGru(0 To intI)
            Loop
            readCmd.Dispose()
            readRdr.Close()
            ' HERE THE STRING WITH THE USER ENTERED GROUPS
            Dim strAdressen = AdressGruppenZuString()
            Dim strAdressText As String = ""
            If Not intAdressId Is Nothing And Not strAdressGru Is Nothing And strAdressen <> vbNullString Then
                strAdressText = GruppenText(intAdressId, strAdressGru, strAdressen)
            End If
            If strAdressText.Trim.Length > 0 Then
                Dim subText As String = ""
                ' Keeps the projects from strBer whose AdressenId is in the matched address list.
                ' Trailing comma handling is the same as for the project list above.
                SQL = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & strBer & ") and AdressenId in (" & strAdressText & ")"
                readCmd.CommandText = SQL
                readCmd.Connection = dbConnection
                readCmd.CommandType = CommandType.Text
                readRdr = readCmd.ExecuteReader()
                Do While readRdr.Read
                    subText &= "" & readRdr.GetInt32(0) & ","
                Loop
                subText = Microsoft.VisualBasic.Left(subText, subText.Length - 1)
                readCmd.Dispose()
                readRdr.Close()
                strBer = subText
            Else
                ' No address matched the selected groups, so there is nothing to report.
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
                dbConnection.Close()
                Exit Sub
            End If
        End If

        ' Stops when group filtering left no projects, for example when GruppenText returned an
        ' empty string.
        If strBer.Trim = "" Or IsNothing(strBer) Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
            dbConnection.Close()
            Exit Sub
        End If

        ' The comment and project-number switches go to the report form as the strings "0" or "1".
        If cbKomm.Checked = False Then
            strKomm = "0"
        Else
            strKomm = "1"
        End If

        If cbNurProNr.Checked = False Then
            strPrjNumber = "0"
        Else
            strPrjNumber = "1"
        End If

        ' In the invoice modes, every mRechnung row (A) whose FakturenNummer has a type '1' or '2'
        ' entry in the date range for the selected projects is returned. Per invoice number the
        ' subqueries sum FakturenBetrag into Bill ('1','2'), neg3 (type '3' below zero), pos3
        ' (type '3' above zero), pay4 ('4','5') and pay6 ('6'). Dates go into the SQL as literals
        ' from the default DateTime string form.
        If rbOffen.Checked Or rbBezahlt.Checked Or rbAlle.Checked Then
            If cbohneSpZa.Checked Then
                ' cbohneSpZa variant: each sum counts only entries dated on or before the end
                ' date. The A rows themselves are also limited to the date range, so entries after
                ' the range appear neither as rows nor in the totals.
                strVonDat = " SELECT A.FakturenNummer,A.FakturenDatum,A.FakturenText,A.Kommentar,A.FakturenArt,B.ProjekteNummer as ProjektNummer,B.ProjekteCode,A.FakturenBetrag, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "' ) as Bill, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0 and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "') as neg3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and  FakturenBetrag > 0 and FakturenArt ='3' and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "')as pos3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5') and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "') as pay4, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '6') and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "') as pay6, "
                strVonDat &= " C.BankNummer, C.Bank "
                strVonDat &= " from mRechnung A left outer join mBank C on A.BankId = C.BankCode, mProjekte B"
                strVonDat &= " where  A.FakturenNummer in ("
                strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
                strVonDat &= " where  ProjekteId in (" & strBer & ")"
                strVonDat &= " and (FakturenArt='1'"
                strVonDat &= " or FakturenArt='2')"
                strVonDat &= " and mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "'"
                strVonDat &= ")"
                strVonDat &= " and A.ProjekteId=B.ProjekteId"
                strVonDat &= " and A.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and A.FakturenDatum <= '" & dtpBisDat.Value & "'"
                ' Bank filter: id 99 selects rows without a bank, any other positive id selects
                ' that bank.
                If intBankId = 99 Then
                    strVonDat &= " AND BankId is NULL "
                ElseIf intBankId > 0 Then
                    strVonDat &= " AND BankId = " & intBankId
                End If
            Else
                ' Without cbohneSpZa, the sums cover all dates and the A rows are not
                ' date-limited. Later entries for an invoice from the range are therefore listed
                ' and counted.
                strVonDat = " SELECT A.FakturenNummer,A.FakturenDatum,A.FakturenText,A.Kommentar,A.FakturenArt,B.ProjekteNummer as ProjektNummer,B.ProjekteCode,A.FakturenBetrag, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3' )as pos3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6, "
                strVonDat &= " C.BankNummer, C.Bank "
                strVonDat &= " from mRechnung A left outer join mBank C on A.BankId = C.BankCode, mProjekte B"
                strVonDat &= " where  A.FakturenNummer in ("
                strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
                strVonDat &= " where  ProjekteId in (" & strBer & ")"
                strVonDat &= " and (FakturenArt='1'"
                strVonDat &= " or FakturenArt='2')"
                strVonDat &= " and mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "'"
                strVonDat &= ")"
                strVonDat &= " and A.ProjekteId=B.ProjekteId"
                If intBankId = 99 Then
                    strVonDat &= " AND BankId is NULL "
                ElseIf intBankId > 0 Then
                    strVonDat &= " AND BankId = " & intBankId
                End If
            End If
        ElseIf rbFaellig.Checked Then
            If cbohneSpZa.Checked Then
                ' Due-date mode uses an inner join and never adds a bank filter. DaysLeft is the
                ' day difference from the invoice's type '1'/'2' date to the Stichdatum. For
                ' example, an invoice dated 10 days before the Stichdatum gives 10. The DaysLeft
                ' subquery must return one row; several type '1'/'2' rows under one number make
                ' SQL Server raise an error, which the Fill Catch reports.
                strVonDat = "SELECT A.FakturenNummer, A.FakturenBetrag, A.Kommentar, A.FakturenText, A.FakturenDatum, A.FakturenArt,"
                strVonDat &= " B.ProjekteCode, B.ProjekteNummer,"
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3' )as pos3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4,  "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6,  "
                strVonDat &= " DateDiff(D, ( Select FakturenDatum From MRechnung where ((FakturenNummer = A.FakturenNummer) and (FakturenArt in('1','2')))) ,'" & dtpStichDatum.Value & "') as DaysLeft, "
                strVonDat &= " C.BankNummer, C.Bank "
                strVonDat &= " FROM mRechnung A Inner Join mProjekte B On a.ProjekteId = B.ProjekteId left outer join mBank C on A.BankId = C.BankCode "
                strVonDat &= " where  A.FakturenNummer in ("
                strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
                strVonDat &= " where  ProjekteId in (" & strBer & ")"
                strVonDat &= " and (FakturenArt='1'"
                strVonDat &= " or FakturenArt='2')"
                strVonDat &= " and mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "'"
                strVonDat &= ")"
                strVonDat &= " and A.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and A.FakturenDatum <= '" & dtpBisDat.Value & "'"
            Else
                ' Same as above but without the A-row date limit, so all entries of the selected
                ' invoices appear.
                strVonDat = "SELECT A.FakturenNummer, A.FakturenBetrag, A.Kommentar, A.FakturenText, A.FakturenDatum, A.FakturenArt,"
                strVonDat &= " B.ProjekteCode, B.ProjekteNummer,"
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3' )as pos3, "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4,  "
                strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6,  "
                strVonDat &= " DateDiff(D, ( Select FakturenDatum From MRechnung where ((FakturenNummer = A.FakturenNummer) and (FakturenArt in('1','2')))) ,'" & dtpStichDatum.Value & "') as DaysLeft, "
                strVonDat &= " C.BankNummer, C.Bank "
                strVonDat &= " FROM mRechnung A Inner Join mProjekte B On a.ProjekteId = B.ProjekteId left outer join mBank C on A.BankId = C.BankCode "
                strVonDat &= " where  A.FakturenNummer in ("
                strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
                strVonDat &= " where  ProjekteId in (" & strBer & ")"
                strVonDat &= " and (FakturenArt='1'"
                strVonDat &= " or FakturenArt='2')"
                strVonDat &= " and mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "'"
                strVonDat &= " and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "'"
                strVonDat &= ")"
            End If
        ElseIf rbZahlungen.Checked Then
            ' Payments mode: invoice numbers that have a type '3' entry in the date range for the
            ' selected projects and also some entry in the range. Every row of those numbers is
            ' returned, without a date limit on A.
            strVonDat = " SELECT A.FakturenNummer,A.FakturenDatum,A.FakturenText,A.Kommentar,A.FakturenArt,B.ProjekteNummer as ProjektNummer,B.ProjekteCode,A.FakturenBetrag, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '3' and FakturenBetrag < 0) as neg3, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenBetrag > 0 and FakturenArt ='3' )as pos3, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6, "
            strVonDat &= " C.BankNummer, C.Bank "
            strVonDat &= " from mRechnung A left outer join mBank C on A.BankId = C.BankCode, mProjekte B"
            strVonDat &= " where  A.FakturenNummer in ("
            strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
            strVonDat &= " where  ProjekteId in (" & strBer & ")"
            strVonDat &= " and FakturenArt='3' and (mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "' AND mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "') "
            strVonDat &= ")"
            strVonDat &= " and A.ProjekteId=B.ProjekteId"
            strVonDat &= " and FakturenNummer in ("
            strVonDat &= " Select FakturenNummer from mRechnung where"
            strVonDat &= " mRechnung.FakturenDatum >= '" & dtpVonDat.Value & "'"
            strVonDat &= " and mRechnung.FakturenDatum <= '" & dtpBisDat.Value & "'"
            strVonDat &= " )"
            If intBankId = 99 Then
                strVonDat &= " AND BankId is NULL "
            ElseIf intBankId > 0 Then
                strVonDat &= " AND BankId = " & intBankId
            End If
        ElseIf rbVereinnahmt.Checked Then
            ' VAT (vereinnahmt) mode also reads A.MWSTB1, A.MWSTB2 and B.MWSTberechnen. It matches
            ' invoice numbers that have any entry for the selected projects, and keeps only rows
            ' dated in the range.
            strVonDat = " SELECT A.FakturenNummer,A.FakturenDatum,A.FakturenText,A.Kommentar,A.FakturenArt,B.ProjekteNummer as ProjektNummer,B.ProjekteCode,A.FakturenBetrag,A.MWSTB2,A.MWSTB1,B.MWSTberechnen,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '3' and FakturenBetrag < 0)) as neg3,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenBetrag > 0 and FakturenArt ='3'))as pos3,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6, "
            strVonDat &= " C.BankNummer, C.Bank "
            strVonDat &= " from mRechnung A left outer join mBank C on A.BankId = C.BankCode, mProjekte B"
            strVonDat &= " where  A.FakturenNummer in ("
            strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
            strVonDat &= " where  ProjekteId in (" & strBer & ")"
            strVonDat &= ")"
            strVonDat &= " and A.FakturenDatum >= '" & dtpVonDat.Value & "'"
            strVonDat &= " and A.FakturenDatum <= '" & dtpBisDat.Value & "'"
            strVonDat &= " and A.ProjekteId=B.ProjekteId"
            If intBankId = 99 Then
                strVonDat &= " AND BankId is NULL "
            ElseIf intBankId > 0 Then
                strVonDat &= " AND BankId = " & intBankId
            End If
        ElseIf rbVereinbart.Checked Then
            ' This SQL matches the vereinnahmt query. The two VAT modes differ only in strListe (3
            ' or 4) and in the report file.
            strVonDat = " SELECT A.FakturenNummer,A.FakturenDatum,A.FakturenText,A.Kommentar,A.FakturenArt,B.ProjekteNummer as ProjektNummer,B.ProjekteCode,A.FakturenBetrag,A.MWSTB2,A.MWSTB1,B.MWSTberechnen,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt in ('1','2') ) as Bill,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '3' and FakturenBetrag < 0)) as neg3,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenBetrag > 0 and FakturenArt ='3'))as pos3,"
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and (FakturenArt = '4' or FakturenArt = '5')) as pay4, "
            strVonDat &= " (select sum(Fakturenbetrag) From mRechnung where FakturenNummer = A.FakturenNummer and FakturenArt = '6') as pay6, "
            strVonDat &= " C.BankNummer, C.Bank "
            strVonDat &= " from mRechnung A left outer join mBank C on A.BankId = C.BankCode, mProjekte B"
            strVonDat &= " where  A.FakturenNummer in ("
            strVonDat &= "  SELECT FakturenNummer FROM mRechnung"
            strVonDat &= " where  ProjekteId in (" & strBer & ")"
            strVonDat &= " )"
            strVonDat &= " and A.FakturenDatum >= '" & dtpVonDat.Value & "'"
            strVonDat &= " and A.FakturenDatum <= '" & dtpBisDat.Value & "'"
            strVonDat &= " and A.ProjekteId=B.ProjekteId"
            If intBankId = 99 Then
                strVonDat &= " AND BankId is NULL "
            ElseIf intBankId > 0 Then
                strVonDat &= " AND BankId = " & intBankId
            End If
        End If
        ' old holds the previous invoice number. Because the rows are ordered by FakturenNummer,
        ' repeats arrive together and are counted once.
        Dim old As Long = 0
        ' VAT list mode splits the distinct invoice numbers into four ';' lists: counts 1–997 go
        ' to strRENr, 998–1995 to B, 1996–2993 to C and 2994 onward to D. For example, the 998th
        ' distinct number is the first one in strRENrB.
        If cbMWSTLst.Checked And (rbVereinnahmt.Checked Or rbVereinbart.Checked) Then
            Dim SQL2 As String
            Dim lngCount As Integer = 0
            SQL2 = strVonDat
            SQL2 = SQL2 & " Order by A.FakturenNummer "
            readCmd.CommandText = SQL2
            readCmd.Connection = dbConnection
            readCmd.CommandType = CommandType.Text
            ' CommandTimeout is in seconds.
            readCmd.CommandTimeout = 3000
            readRdr = readCmd.ExecuteReader()
            If readRdr.HasRows Then
                Do While readRdr.Read
                    If Not readRdr.IsDBNull(0) Then
                        ' The late-bound comparison with the Long old, and the assignment to it,
                        ' rely on FakturenNummer converting to a number.
                        If readRdr.GetValue(0) <> old Then
                            lngCount = lngCount + 1
                            If lngCount < 998 Then
                                strRENr &= readRdr.GetValue(0) & ";"
                            ElseIf lngCount < 1996 Then
                                strRENrB &= readRdr.GetValue(0) & ";"
                            ElseIf lngCount < 2994 Then
                                strRENrC &= readRdr.GetValue(0) & ";"
                            Else
                                strRENrD &= readRdr.GetValue(0) & ";"
                            End If
                            old = readRdr.GetValue(0)
                        End If
                    End If
                Loop
                ' Removes the trailing ';' from each non-empty list.
                If strRENr.Trim.Length > 0 Then strRENr = Microsoft.VisualBasic.Left(strRENr, strRENr.Length - 1)
                If strRENrB.Trim.Length > 0 Then strRENrB = Microsoft.VisualBasic.Left(strRENrB, strRENrB.Length - 1)
                If strRENrC.Trim.Length > 0 Then strRENrC = Microsoft.VisualBasic.Left(strRENrC, strRENrC.Length - 1)
                If strRENrD.Trim.Length > 0 Then strRENrD = Microsoft.VisualBasic.Left(strRENrD, strRENrD.Length - 1)
            End If
            readCmd.Dispose()
            readRdr.Close()
            ' More than 3992 distinct numbers stops the run before MWST1und2einlesen or the main
            ' fill is called, so D holds at most 999 numbers.
            If lngCount > 3992 Then
                MsgBox("Es können max. 4000 Rechnungen pro Durchlauf verarbeitet werden!", MsgBoxStyle.Information, "SIEMI")
                dbConnection.Close()
                Exit Sub
            End If

            ' MWST1und2einlesen is called once per non-empty list, with the suffix "" or
            ' "B"/"C"/"D" naming the list.
            If strRENr.Trim.Length > 0 Then
                MWST1und2einlesen(strRENr, "")
            End If
            If strRENrB.Trim.Length > 0 Then
                MWST1und2einlesen(strRENrB, "B")
            End If
            If strRENrC.Trim.Length > 0 Then
                MWST1und2einlesen(strRENrC, "C")
            End If
            If strRENrD.Trim.Length > 0 Then
                MWST1und2einlesen(strRENrD, "D")
            End If

            ' The last character of each non-empty VAT list is cut off here, so these lists are
            ' expected to end with a separator by this point.
            If strRENrMWST1.Trim.Length > 0 Then strRENrMWST1 = Microsoft.VisualBasic.Left(strRENrMWST1, strRENrMWST1.Length - 1)
            If strRENrMWST2.Trim.Length > 0 Then strRENrMWST2 = Microsoft.VisualBasic.Left(strRENrMWST2, strRENrMWST2.Length - 1)
            If strRENrMWST1B.Trim.Length > 0 Then strRENrMWST1B = Microsoft.VisualBasic.Left(strRENrMWST1B, strRENrMWST1B.Length - 1)
            If strRENrMWST2B.Trim.Length > 0 Then strRENrMWST2B = Microsoft.VisualBasic.Left(strRENrMWST2B, strRENrMWST2B.Length - 1)
            If strRENrMWST1C.Trim.Length > 0 Then strRENrMWST1C = Microsoft.VisualBasic.Left(strRENrMWST1C, strRENrMWST1C.Length - 1)
            If strRENrMWST2C.Trim.Length > 0 Then strRENrMWST2C = Microsoft.VisualBasic.Left(strRENrMWST2C, strRENrMWST2C.Length - 1)
            If strRENrMWST1D.Trim.Length > 0 Then strRENrMWST1D = Microsoft.VisualBasic.Left(strRENrMWST1D, strRENrMWST1D.Length - 1)
            If strRENrMWST2D.Trim.Length > 0 Then strRENrMWST2D = Microsoft.VisualBasic.Left(strRENrMWST2D, strRENrMWST2D.Length - 1)
        End If

        ' The main query is sorted by invoice date. The timeout is 20000 seconds.
        strVonDat &= " Order by A.FakturenDatum "
        subCmd = New SqlCommand
        subCmd.CommandText = strVonDat
        subCmd.Connection = dbConnection
        subCmd.CommandTimeout = 20000
        subCmd.CommandType = CommandType.Text
        Try
            ' Due-date results go into a table named "MahnListe". All other modes fill
            ' "fasun1Report". Either way, it is the DataSet's only table.
            If Not rbFaellig.Checked Then
                da_Rep.SelectCommand = subCmd
                da_Rep.SelectCommand.CommandTimeout = 20000
                da_Rep.Fill(neudb, "fasun1Report")
            Else
                da_Rep.SelectCommand = subCmd
                da_Rep.Fill(neudb, "MahnListe")
            End If
        Catch ex As Exception
            ' On failure the adapter, command and connection are released before leaving.
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            da_Rep.Dispose()
            subCmd.Dispose()
            dbConnection.Close()
            Exit Sub
        End Try

        dbConnection.Close()
        Dim strSort3 As String
        ' The sort key is passed to the report form as a string. Project sorting uses "pronr"
        ' under the same number-mode test as the range query.
        If rbSortFakNr.Checked Then
            strSort3 = "faknr"
        ElseIf rbSortSaldo.Checked Then
            strSort3 = "saldo"
        ElseIf rbSortPro.Checked Then
            If gProjektNrAktiv And lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                strSort3 = "pronr"
            Else
                strSort3 = "pro"
            End If
        ElseIf rbSortFakDat.Checked Then
            strSort3 = "datum"
        Else
            strSort3 = "faknr"
        End If

        ' The amount range is not applied in SQL. It is only noted here and handed to the report
        ' form as dblVonBetrag/dblBisBetrag.
        If uneVonBetrag.Value <> 0 Or uneBisBetrag.Value <> 0 Then
            If strKriterien.Length > 0 Then
                strKriterien += ", von/bis Beträge eingeschränkt"
            Else
                strKriterien += "Auswahl: von/bis Beträge eingeschränkt"
            End If
        End If
        Dim strReportName As String = ""
        ' cbGruProjekte changes only the fallback file (fak_un1G.rpt instead of fak_un1.rpt). The
        ' VAT and due-date files are the same in both branches. GetAuswertung resolves the file
        ' name.
        If cbGruProjekte.Checked = True Then
            If rbVereinnahmt.Checked Then
                If cbMWSTLst.Checked Then
                    strReportName = GetAuswertung("fakmwst1L.rpt")
                Else
                    strReportName = GetAuswertung("fakmwst1.rpt")
                End If
            ElseIf rbVereinbart.Checked Then
                If cbMWSTLst.Checked Then
                    strReportName = GetAuswertung("fakmwst2L.rpt")
                Else
                    strReportName = GetAuswertung("fakmwst2.rpt")
                End If
            ElseIf rbFaellig.Checked Then
                strReportName = GetAuswertung("fak_un2.rpt")
            Else
                strReportName = GetAuswertung("fak_un1G.rpt")
            End If
        Else
            If rbVereinnahmt.Checked Then
                If cbMWSTLst.Checked Then
                    strReportName = GetAuswertung("fakmwst1L.rpt")
                Else
                    strReportName = GetAuswertung("fakmwst1.rpt")
                End If
            ElseIf rbVereinbart.Checked Then
                If cbMWSTLst.Checked Then
                    strReportName = GetAuswertung("fakmwst2L.rpt")
                Else
                    strReportName = GetAuswertung("fakmwst2.rpt")
                End If
            ElseIf rbFaellig.Checked Then
                strReportName = GetAuswertung("fak_un2.rpt")
            Else
                strReportName = GetAuswertung("fak_un1.rpt")
            End If
        End If
        ' Tables(0) is the single table filled above. The connection is already closed at this
        ' point.
        If neudb.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If
        ' The group display texts are stored in form-level fields before being passed to the
        ' report form.
        strProGru = ProjektGruppenAnzeige()
        strAdrGru = AdressGruppenAnzeige()
        ' Every title, flag, list and filter value must be set on the report form before Drucken
        ' is called.
        Dim rptForm As New frmAusFakUeRpt()
        rptForm.Text = "Auswertung: " & strReportName
        rptForm.DsAuswertung = neudb
        rptForm.strBericht = strReportName
        rptForm.strZeile1 = strFirma
        rptForm.strZeile2 = StrTitel1
        rptForm.strZeile3 = StrTitel2
        rptForm.strKommentar = strKomm
        rptForm.strPrjNumber = strPrjNumber
        rptForm.strListe = strListe
        rptForm.dblVonBetrag = uneVonBetrag.Value
        rptForm.dblBisBetrag = uneBisBetrag.Value
        rptForm.strAdressGruppenText = strAdrGru
        rptForm.strProjektGruppenText = strProGru
        rptForm.strSort = strSort3
        rptForm.StichDatum = dtpStichDatum.Value
        rptForm.strRENr = strRENr
        rptForm.strMWST1 = strRENrMWST1
        rptForm.strMWST2 = strRENrMWST2
        rptForm.strRENrB = strRENrB
        rptForm.strMWST1B = strRENrMWST1B
        rptForm.strMWST2B = strRENrMWST2B
        rptForm.strRENrC = strRENrC
        rptForm.strMWST1C = strRENrMWST1C
        rptForm.strMWST2C = strRENrMWST2C
        rptForm.strRENrD = strRENrD
        rptForm.strMWST1D = strRENrMWST1D
        rptForm.strMWST2D = strRENrMWST2D
        rptForm.strKriterien = strKriterien
        rptForm.dtvonDatum = dtpVonDat.Value
        rptForm.dtbisDatum = dtpBisDat.Value
        ' In direct mode only Drucken runs and the form is never shown. Otherwise Drucken prepares
        ' the report, the cursor is reset and the form is shown non-modally.
        If cbDirekt.Checked = True Then
            rptForm.bolDirekt = True
            rptForm.Drucken()
        Else
            rptForm.bolDirekt = False
            rptForm.Drucken()
            Cursor.Current = Cursors.Default
            rptForm.Show()
        End If

        ' The connection was already closed earlier. Calling Close again on a closed SqlConnection
        ' has no effect.
        da_Rep.Dispose()
        subCmd.Dispose()
        dbConnection.Close()

    End Sub
End Class
