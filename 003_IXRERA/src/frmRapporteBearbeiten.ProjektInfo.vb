' Fills the project information panel of the report-editing form and handles time and quantity
' entry for a report line. ProInfoEinlesen reads one project by code and builds lblProInfo in a
' fixed order. While reading, it calls OffeneLeistungenLesen to append the open hours and amount,
' and after the reader closes it calls ProjektGruppenLesen to append the project's groups.
' ZeitBerechnen and the Leave handlers of the hour, minute and quantity editors keep uneAnzahl,
' uneStunden and uneMinuten in step, splitting into hours and minutes only when gZeitStdMin is
' set. Edit events enable the save button through Seite1Geaendert, and on_leave records
' intLastField, which TextMarkieren reads.
Imports System.Data.OleDb
Imports Infragistics
Imports GemBox.Document
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports INIFileInteropVB
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Security.Cryptography
Partial Public Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds lblProInfo for one project code and sets lblBemerkungen from the third and fourth
    ''' remark columns; each helper called here either appends to lblProInfo or returns text that is
    ''' appended.
    ''' </summary>
    Private Sub ProInfoEinlesen(ByVal strProjekteCode As String)

        Dim strSQL As String
        Dim intAdressenId As Integer
        Dim intAbteilungId As Integer
        Dim intZuständig As Integer
        Dim intWaehrungId As Integer
        Dim intProID As Integer
        Dim strProjekteGruppen As String = ""
        Dim strMWSTNichtBerechnen As String
        Dim dblLimite As Double = 0.0

        ' Both labels are cleared first, so a blank code or a code with no matching row leaves
        ' them empty.
        lblProInfo.Text = ""
        lblBemerkungen.Text = ""

        If myDatabase = "MSSQL" Then

            Dim cnn As SqlConnection = New SqlConnection()
            Dim cmd As SqlCommand = New SqlCommand()
            Dim dtr As SqlDataReader

            cnn.ConnectionString = myConnectionString
            ' Open sits outside the Try, so a connection failure goes to the caller instead of the
            ' message box below.
            cnn.Open()
            Try
                ' A code that is empty or only whitespace skips the query entirely.
                If strProjekteCode.Trim.Length > 0 Then
                    strSQL = "SELECT AdressenId, PersonenKonto, FibuKonto, Bemerkungen1, Bemerkungen2, Bemerkungen3, Bemerkungen4,"
                    strSQL = strSQL & "ProjekteGruppen, Zustaendig, AbteilungId, AnsatzNummer, AnsatzBetrag, Budget, BudgetStd, Limite, LimiteStd, WaehrungId, MWSTBerechnen, ProjekteId"
                    ' The company id is concatenated into the text, while the project code is
                    ' passed as the @ProjekteCode parameter.
                    strSQL = strSQL & " from mProjekte where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteCode = @ProjekteCode"
                    cmd.Connection = cnn
                    cmd.CommandText = strSQL
                    cmd.Parameters.AddWithValue("@ProjekteCode", strProjekteCode)
                    dtr = cmd.ExecuteReader()

                    ' Column indexes below follow the SELECT list: 3–6 are remarks, 7 groups, 8
                    ' responsible, 9 department, 12–15 budget and limits, 16 currency, 17 the VAT
                    ' flag, 18 the project id.
                    While dtr.Read()
                        'Projektdaten   
                        If dtr.IsDBNull(0) Then
                            intAdressenId = 0
                        Else
                            intAdressenId = dtr.GetInt32(0)
                        End If

                        ' This assigns rather than appends, so if several rows matched, only the
                        ' last row's text would remain in the label; a null address id is passed
                        ' as 0.
                        lblProInfo.Text = AdressenLesen(intAdressenId, True, False, False)
                        lblProInfo.Text &= vbNewLine

                        ' The remarks header appears as soon as any of the four columns is
                        ' non-null, even if all of them are blank after trimming.
                        If Not dtr.IsDBNull(3) Or Not dtr.IsDBNull(4) Or Not dtr.IsDBNull(5) Or Not dtr.IsDBNull(6) Then
                            lblProInfo.Text &= vbNewLine & "Bemerkungen: " & vbNewLine
                            If Not dtr.IsDBNull(3) Then
                                If dtr.GetString(3).Trim.Length > 0 Then lblProInfo.Text &= dtr.GetString(3) & vbNewLine
                            End If
                            If Not dtr.IsDBNull(4) Then
                                If dtr.GetString(4).Trim.Length > 0 Then lblProInfo.Text &= dtr.GetString(4) & vbNewLine
                            End If
                            If Not dtr.IsDBNull(5) Then
                                If dtr.GetString(5).Trim.Length > 0 Then
                                    lblProInfo.Text &= dtr.GetString(5) & vbNewLine
                                    ' lblBemerkungen gets column 5, and column 6 is added after "
                                    ' / ", e.g. "A" and "B" give "A / B"; if only column 6 has
                                    ' text, the result starts with " / ".
                                    lblBemerkungen.Text = dtr.GetString(5)
                                End If
                            End If
                            If Not dtr.IsDBNull(6) Then
                                If dtr.GetString(6).Trim.Length > 0 Then
                                    lblProInfo.Text &= dtr.GetString(6) & vbNewLine
                                    lblBemerkungen.Text = lblBemerkungen.Text & " / " & dtr.GetString(6)
                                End If
                            End If

                            lblProInfo.Text &= vbNewLine
                        End If

                        If Not dtr.IsDBNull(7) Then
                            ' The group list is only stored here; it is expanded after the reader
                            ' is closed so that ProjektGruppenLesen's lines come last.
                            strProjekteGruppen = dtr.GetString(7)
                            lblProInfo.Text &= vbNewLine
                        End If

                        If Not dtr.IsDBNull(8) Then
                            ' A zero or negative id adds no line, so no name lookup happens for
                            ' it.
                            intZuständig = dtr.GetInt32(8)
                            If intZuständig > 0 Then
                                lblProInfo.Text &= "Zuständig: " & vbTab & MitarbeiterLesen(intZuständig) & vbNewLine
                            End If
                        End If

                        If Not dtr.IsDBNull(9) Then
                            intAbteilungId = dtr.GetInt32(9)
                            If intAbteilungId > 0 Then
                                lblProInfo.Text &= "Abteilung: " & vbTab & AbteilungLesen(intAbteilungId) & vbNewLine
                            End If
                        End If

                        lblProInfo.Text = lblProInfo.Text & vbNewLine

                        ' GetDouble requires these columns to be floating-point in the database;
                        ' each value is formatted by fncSetFormatControl.
                        If Not dtr.IsDBNull(12) Then lblProInfo.Text &= "Budget Betrag: " & vbTab & fncSetFormatControl(dtr.GetDouble(12)) & vbNewLine
                        If Not dtr.IsDBNull(13) Then lblProInfo.Text &= "Budget Std.: " & vbTab & fncSetFormatControl(dtr.GetDouble(13)) & vbNewLine
                        If Not dtr.IsDBNull(14) Then
                            If IsNumeric(dtr.GetDouble(14)) Then
                                ' dblLimite keeps the last non-null limit but is only assigned
                                ' here.
                                dblLimite = dtr.GetDouble(14)
                            Else
                                dblLimite = 0.0
                            End If
                            lblProInfo.Text &= "Limite Betrag: " & vbTab & fncSetFormatControl(dtr.GetDouble(14)) & vbNewLine
                        End If
                        If Not dtr.IsDBNull(15) Then lblProInfo.Text &= "Limite Std.: " & vbTab & fncSetFormatControl(dtr.GetDouble(15)) & vbNewLine

                        If Not dtr.IsDBNull(18) Then
                            ' The open-services block is appended at this point, between the limit
                            ' lines and the currency line; OffeneLeistungenLesen opens its own
                            ' connection, so this reader stays usable while it runs.
                            intProID = dtr.GetInt32(18)
                            If intProID > 0 Then OffeneLeistungenLesen(intProID)
                        End If

                        If Not dtr.IsDBNull(16) Then
                            intWaehrungId = dtr.GetInt32(16)
                            If intWaehrungId > 0 Then
                                lblProInfo.Text = lblProInfo.Text & vbNewLine
                                lblProInfo.Text &= "Währung: " & vbTab & WaehrungLesen(intWaehrungId) & vbNewLine
                            End If
                        End If

                        If Not dtr.IsDBNull(17) Then
                            strMWSTNichtBerechnen = dtr.GetString(17)
                            ' Only the exact string "1" in column 17 adds the no-VAT note; any
                            ' other value adds nothing.
                            If strMWSTNichtBerechnen = "1" Then
                                lblProInfo.Text = lblProInfo.Text & vbNewLine
                                lblProInfo.Text &= "Projekt OHNE MWST!" & vbNewLine
                            End If
                        End If

                    End While
                    dtr.Close()

                    ' Runs after dtr.Close, so the group lines are added after everything else.
                    If strProjekteGruppen.Trim.Length > 0 Then
                        lblProInfo.Text &= vbNewLine
                        lblProInfo.Text &= vbNewLine & gProjektBezeichnungEZ & "gruppen: " & vbNewLine
                        ProjektGruppenLesen(strProjekteGruppen)
                    End If
                End If
                cmd.Dispose()

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            ' Reached after a caught exception too, so the connection is closed unless Open itself
            ' failed.
            cnn.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Appends one "Code&lt;tab&gt;Description" line to lblProInfo for each group named in the
    ''' project's group string, ordered by code.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)

        Dim strSQL As String
        Dim strGruppen As String
        Dim strGruppenCode As String

        If myDatabase = "MSSQL" Then

            Dim cnn As SqlConnection = New SqlConnection()
            Dim cmd As SqlCommand = New SqlCommand()
            Dim dtr As SqlDataReader

            strGruppen = ""

            ' An empty argument is replaced by this fixed run of dots before conversion, so
            ' ProjektGruppenReturn always receives a non-empty string.
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"
            ' The converted result is inserted verbatim into the IN (...) list below; if it comes
            ' back empty, no query runs and nothing is appended.
            If strProjektGruppen <> "" Then strGruppen = ProjektGruppenReturn(strProjektGruppen.Trim)
            If strGruppen <> "" Then

                strSQL = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                strSQL &= "FirmaID = " & gFirma & " and Code In (" & strGruppen & ") Order By Code"

                cnn.ConnectionString = myConnectionString
                cnn.Open()

                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strSQL
                    dtr = cmd.ExecuteReader()

                    While dtr.Read()
                        ' GetString throws on a null code or description, which ends the loop
                        ' through the Catch and leaves the lines appended so far.
                        strGruppenCode = dtr.GetString(1)
                        strGruppenCode &= vbTab
                        strGruppenCode &= dtr.GetString(2)
                        lblProInfo.Text &= strGruppenCode & vbNewLine
                    End While
                    dtr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                End Try
                cnn.Close()
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Appends open hours, open other hours and the open amount for a project; only report rows
    ''' with FakturenArt = 0 count, and ids of zero or less add nothing.
    ''' </summary>
    Private Sub OffeneLeistungenLesen(ByVal intProjekteId As Integer)

        Dim strSQL As String
        Dim dblStunden As Double = 0.0
        Dim dblStdFranken As Double = 0.0
        Dim dblAbzuegeFranken As Double = 0.0
        Dim dblSpesenFranken As Double = 0.0
        Dim dblSpesenPauschFranken As Double = 0.0
        Dim dblNStunden As Double = 0.0

        If intProjekteId > 0 Then
            If myDatabase = "MSSQL" Then

                Dim cnn As SqlConnection = New SqlConnection()
                Dim cmd As SqlCommand = New SqlCommand()
                Dim dtr As SqlDataReader

                ' Every scalar subquery depends only on the project id, so all outer rows carry
                ' the same sums; the outer join just makes a row exist when the project has at
                ' least one open report. Code ranges: 100000–399999 hours, below 400000 amount as
                ' Anzahl*AnsatzBetrag*Faktor, 700200–700400 deductions, 400000–699999 expenses as
                ' Anzahl*Faktor, 700000–700199 flat expenses, 900000–999999 the "n." hours.
                strSQL = "SELECT mLeistungen.LeistungenCode, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, A.MitarbeiterId, A.AnsatzBetrag, "
                strSQL &= "A.Anzahl, A.LeistungenFaktor, A.ProjekteId,"
                strSQL &= "( Select sum(mRapporte.Anzahl)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode between 100000 and 399999) And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0) as Stunden, "
                strSQL &= "( Select sum(mRapporte.Anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode < 400000) And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0 ) as StdFranken, "
                strSQL &= "( Select sum(mRapporte.anzahl)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode >= 700200 and  mLeistungen.LeistungenCode <= 700400) And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0 )  as AbzuegeFranken, "
                strSQL &= "( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode >= 400000 and mLeistungen.LeistungenCode < 700000)  And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0)  as SpesenFranken,  "
                strSQL &= "( Select sum(mRapporte.anzahl)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode >= 700000 and  mLeistungen.LeistungenCode < 700200) And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0 )  as SpesenPauschFranken,  "
                strSQL &= "( Select sum(mRapporte.anzahl)  "
                strSQL &= "From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId  "
                strSQL &= "Where (mLeistungen.LeistungenCode between 900000 and 999999)  And mRapporte.ProjekteId = " & intProjekteId & " AND mRapporte.FakturenArt = 0) as NStunden "
                strSQL &= " FROM ((mRapporte A INNER JOIN mProjekte ON A.ProjekteID = mProjekte.ProjekteId) "
                strSQL &= " INNER JOIN mLeistungen ON A.LeistungenId = mLeistungen.LeistungenId) "
                strSQL &= " WHERE A.ProjekteId = " & intProjekteId
                strSQL &= " AND A.FakturenArt= 0 "
                cnn.ConnectionString = myConnectionString
                cnn.Open()
                Try
                    cmd.Connection = cnn
                    cmd.CommandText = strSQL
                    dtr = cmd.ExecuteReader()

                    ' The loop keeps the values of the last row, which are the same on every row;
                    ' with no open reports nothing is read and all totals stay 0.
                    While dtr.Read()

                        ' A null sum (no rows in that code range) leaves the total at 0; the
                        ' others are rounded to 2 decimals.
                        If Not dtr.IsDBNull(8) Then dblStunden = Math.Round(dtr.GetDouble(8), 2)
                        If Not dtr.IsDBNull(9) Then dblStdFranken = Math.Round(dtr.GetDouble(9), 2)
                        If Not dtr.IsDBNull(10) Then dblAbzuegeFranken = Math.Round(dtr.GetDouble(10), 2)
                        If Not dtr.IsDBNull(11) Then dblSpesenFranken = Math.Round(dtr.GetDouble(11), 2)
                        If Not dtr.IsDBNull(12) Then dblSpesenPauschFranken = Math.Round(dtr.GetDouble(12), 2)
                        If Not dtr.IsDBNull(13) Then dblNStunden = Math.Round(dtr.GetDouble(13), 2)

                    End While
                    dtr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                End Try
                cnn.Close()

                ' These lines are appended even when the query failed, showing zeros or whatever
                ' was read before the error.
                lblProInfo.Text = lblProInfo.Text & vbNewLine
                lblProInfo.Text &= "offene Std.: " & vbTab & fncSetFormatControl(dblStunden) & vbNewLine
                lblProInfo.Text &= "offene n. Std.: " & vbTab & fncSetFormatControl(dblNStunden) & vbNewLine
                ' Open amount = hours amount − deductions + expenses + flat expenses, e.g. 1200 −
                ' 50 + 80 + 20 = 1250.
                lblProInfo.Text &= "offener Betrag: " & vbTab & fncSetFormatControl(dblStdFranken - dblAbzuegeFranken + dblSpesenFranken + dblSpesenPauschFranken) & vbNewLine

            ElseIf myDatabase = "Pervasive" Then

            End If
        End If

    End Sub

    Private Sub btnvonZeit_Click(sender As Object, e As EventArgs) Handles btnvonZeit.Click
        ' The current time goes into the from field, and the quantity is recomputed at once.
        txtZeitVon.Text = TimeOfDay
        ZeitBerechnen()
    End Sub

    Private Sub btnBisZeit_Click(sender As Object, e As EventArgs) Handles btnBisZeit.Click
        txtZeitBis.Text = TimeOfDay
        ZeitBerechnen()
    End Sub

    ''' <summary>
    ''' Converts the from/to times into a quantity in hours, rounded up to the next 3-minute step,
    ''' and writes it to uneAnzahl; it needs both fields filled.
    ''' </summary>
    Private Sub ZeitBerechnen()
        Dim Zeit As Long
        If (txtZeitVon.Text <> "") And (txtZeitBis.Text <> "") Then
            Try
                ' CDate throws on text that is not a time, which lands in the Catch message.
                Zeit = DateDiff(DateInterval.Second, CDate(txtZeitVon.Text), CDate(txtZeitBis.Text))
                Dim Value As Integer = 3
                Dim intZeitLimit As Integer
                Dim stop1 = True
                Dim decStunden As Double
                ' Finds the smallest multiple of 3 minutes not below the duration, e.g. 430 s: 180
                ' and 360 are too small, 540 fits, so Value = 9 and uneAnzahl = 0.15. A zero or
                ' negative duration stops at the first step, giving 0.05.
                Do While stop1
                    'check 3 min increment, increase by 3 till stop1
                    intZeitLimit = Value * 60
                    If Zeit <= intZeitLimit Then
                        uneAnzahl.Text = Value / 60
                        stop1 = False
                    Else
                        Value = Value + 3
                    End If
                Loop
                'spaltenaufteilung Std / Min
                If gZeitStdMin Then
                    decStunden = uneAnzahl.Value
                    uneStunden.Value = Math.Floor(decStunden)
                    uneMinuten.Value = Math.Round((decStunden - uneStunden.Value) * 60, 0)
                End If
            Catch ex As Exception
                MsgBox("Bitte gültige Zeit erfassen!", MsgBoxStyle.Exclamation, "NORRATIA")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds uneAnzahl from hours and minutes, rounding the minutes to the nearest twentieth of
    ''' an hour (3 minutes), e.g. 1 h 10 min: 10/60*20 = 3.33 → 3 → 0.15, so 1.15. on_leave also
    ''' handles this event.
    ''' </summary>
    Private Sub uneStd_Leave(sender As Object, e As EventArgs) Handles uneStunden.Leave
        Dim decAnzahl As Double
        Dim decStunden As Integer
        Dim decMinuten As Integer
        Try
            decStunden = uneStunden.Value
            decMinuten = uneMinuten.Value
            ' The integer locals drop any fraction the editors hold before the sum is built.
            decAnzahl = decStunden + Math.Round(decMinuten / 60 * 20) / 20
            uneAnzahl.Value = decAnzahl

        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "NORRATIA")
            uneStunden.SelectAll()
            uneStunden.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Same computation as uneStd_Leave, triggered by leaving the minutes field; on_leave also runs
    ''' for this event.
    ''' </summary>
    Private Sub uneMinuten_Leave(sender As Object, e As EventArgs) Handles uneMinuten.Leave
        Dim decAnzahl As Double
        Dim decStunden As Integer
        Dim decMinuten As Integer
        Try
            decStunden = uneStunden.Value
            decMinuten = uneMinuten.Value
            decAnzahl = decStunden + Math.Round(decMinuten / 60 * 20) / 20
            uneAnzahl.Value = decAnzahl
        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "NORRATIA")
            uneMinuten.SelectAll()
            uneMinuten.Focus()
        End Try

    End Sub

    ''' <summary>
    ''' Normalises uneAnzahl on leave and, when gZeitStdMin is set, splits it into hours and minutes
    ''' unless the service code falls in 400000–899999.
    ''' </summary>
    Private Sub txtAnzahl_Leave(sender As Object, e As EventArgs) Handles uneAnzahl.Leave

        'Feldinhalt überprüfen, nur Zahlen akzeptieren
        Dim dblAnzahlInTaUm As Double
        Dim intLeistung As Integer = 0

        Try
            If cmbLeistungscode.Text.Trim.Length > 0 Then
                ' The service number is the first six characters of the combo text, and it is used
                ' only when LeistungenCodeOK accepts the code; otherwise it stays 0, so the split
                ' below happens.
                If LeistungenCodeOK(cmbLeistungscode.Text, "") Then intLeistung = Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)
            End If
            If uneAnzahl.Value = Nothing Then
                uneAnzahl.Value = 0
                dblAnzahlInTaUm = 0.0
            ElseIf IsNumeric(uneAnzahl.Value) Then
                dblAnzahlInTaUm = uneAnzahl.Value
            Else
                MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "NORRATIA")
                uneAnzahl.SelectAll()
                uneAnzahl.Focus()
            End If
            'spaltenaufteilung Std / Min
            If gZeitStdMin Then
                ' For codes 400000–899999 the quantity is not a time, so uneStunden and uneMinuten
                ' are left unchanged.
                If Not (intLeistung >= 400000 And intLeistung <= 899999) Then
                    Dim decStunden As Double
                    decStunden = uneAnzahl.Value
                    uneStunden.Value = Math.Floor(decStunden)
                    uneMinuten.Value = Math.Round((decStunden - uneStunden.Value) * 60, 0)
                End If
            End If
        Catch ex As Exception
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "NORRATIA")
            uneAnzahl.SelectAll()
            uneAnzahl.Focus()
        End Try
    End Sub

    Private Sub uneAnzahl_KeyDown(sender As Object, e As KeyEventArgs) Handles uneAnzahl.KeyDown
        ' Ctrl+W copies the last quantity from strAnzahlLast into the field.
        If e.KeyCode = Keys.W AndAlso e.Control Then uneAnzahl.Text = strAnzahlLast
    End Sub

    Private Sub cmbLeistungscode_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbLeistungscode.KeyDown
        ' Ctrl+W copies the last service code from strLeistungLast into the combo.
        If e.KeyCode = Keys.W AndAlso e.Control Then cmbLeistungscode.Text = strLeistungLast
    End Sub

    ''' <summary>
    ''' Opens the text-template picker and replaces txtKommentar with the chosen template; gLstCode
    ''' is set first so that frmTextKonsWahl can read it.
    ''' </summary>
    Private Sub btnTextKons_Click_1(sender As Object, e As EventArgs) Handles btnTextKons.Click

        Dim strTextKons As String

        Cursor.Current = Cursors.AppStarting

        'Freie Formulierung:  Leere Liste!
        If cmbLeistungsbezeichnung.Text.Trim.Length > 4 Then
            gLstCode = Mid(cmbLeistungscode.Text, 1, 6)
        Else
            gLstCode = "0"
        End If

        Dim frmForm As New frmTextKonsWahl
        frmForm.txtCode.Focus()
        frmForm.Refresh()
        Cursor.Current = Cursors.Default

        ' A cancelled dialog leaves the comment unchanged; in both cases the form is disposed
        ' afterwards.
        If frmForm.ShowDialog(Me) = DialogResult.OK Then
            strTextKons = TextKonserveLesen(frmForm.strTextKonserve)
            'hier noch check <Jahr> oder andere Platzhalter:
            If InStr(strTextKons, "<Jahr>") > 0 Then
                ' Every "<Jahr>" placeholder is replaced by the current four-digit year; no other
                ' placeholder is handled.
                strTextKons = Replace(strTextKons, "<Jahr>", Year(Today))
            End If
            txtKommentar.Text = strTextKons
        End If
        frmForm.Dispose()
    End Sub

    Private Sub txtZeitBis_Leave(sender As Object, e As EventArgs) Handles txtZeitBis.Leave
        ZeitBerechnen()
    End Sub

    ''' <summary>
    ''' Only ever enables the save button, and only while bolChange is set; nothing here disables it
    ''' again.
    ''' </summary>
    Private Sub Seite1Geaendert()
        If bolChange Then 'selbst sichern
            btnSpeichern.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A single handler covers value changes of the listed editors and text changes of the comment,
    ''' so any edit there enables saving.
    ''' </summary>
    Private Sub on_ValueChanged(sender As Object, e As EventArgs) Handles _
                dtpRapDat.ValueChanged,
                uneAnsatzBetrag.ValueChanged,
                cmbAnsatzNr.ValueChanged,
                txtRapJahr.ValueChanged,
                uneMinuten.ValueChanged,
                uneStunden.ValueChanged,
                uneAnzahl.ValueChanged,
                txtZeitBis.ValueChanged,
                txtZeitVon.ValueChanged,
                uneAnzahlFW.ValueChanged,
                cmbWaehrung.ValueChanged,
                uneProAnzahl.ValueChanged,
                uneRabatt.ValueChanged,
                txtKommentar.TextChanged
        Seite1Geaendert()
    End Sub

    ''' <summary>
    ''' When the form loses focus with unsaved changes, asks whether to save, calls the save button
    ''' handler directly on Yes, and clears the display in every case.
    ''' </summary>
    Private Sub frmRapporteBearbeiten_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        If btnSpeichern.Enabled = True Then
            If MsgBox("Soll die geänderte Leistung gespeichert werden?", MsgBoxStyle.YesNo) = vbYes Then
                Me.btnSpeichern_Click(sender, e)
                DatenAnzeigeLoeschen()
            Else
                DatenAnzeigeLoeschen()
            End If
        Else
            DatenAnzeigeLoeschen()
        End If
        ' When bolStop is set, DialogResult is reset to None, which keeps a modally shown form
        ' from closing on that result.
        If bolStop Then
            Me.DialogResult = System.Windows.Forms.DialogResult.None
        End If
    End Sub

    Private Sub txtZeitVon_Leave(sender As Object, e As EventArgs) Handles txtZeitVon.Leave
        ZeitBerechnen()
    End Sub

    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles _
                 dtpRapDat.AfterEnterEditMode,
                 cmbProjekteNummer.AfterEnterEditMode,
                 cmbProjekteCode.AfterEnterEditMode,
                 cmbLeistungscode.AfterEnterEditMode,
                 cmbLeistungsbezeichnung.AfterEnterEditMode,
                 uneAnsatzBetrag.AfterEnterEditMode,
                 cmbAnsatzNr.AfterEnterEditMode,
                 uneMinuten.AfterEnterEditMode,
                 uneStunden.AfterEnterEditMode,
                 uneAnzahlFW.AfterEnterEditMode,
                 cmbWaehrung.AfterEnterEditMode,
                 uneProAnzahl.AfterEnterEditMode,
                 uneRabatt.AfterEnterEditMode
        ' Late-bound call: every listed control must expose a selectAll method, or this throws at
        ' run time.
        sender.selectAll()
    End Sub

    Private Sub on_leave(sender As Object, e As EventArgs) Handles _
                dtpRapDat.Leave,
                uneAnsatzBetrag.Leave,
                uneMinuten.Leave,
                uneStunden.Leave,
                uneAnzahl.Leave,
                txtZeitBis.Leave,
                txtZeitVon.Leave,
                uneAnzahlFW.Leave,
                uneProAnzahl.Leave,
                uneRabatt.Leave,
                txtKommentar.Leave
        ' Records the tab index of the field being left, which TextMarkieren compares against so
        ' it does not reselect the same field.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Selects the whole text of the sender only when it differs from the last field recorded, then
    ''' records it; any sender that is not an UltraNumericEditor must be an UltraTextEditor, since
    ''' CType throws on any other type.
    ''' </summary>
    Private Sub TextMarkieren(sender As Object)
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim t As UltraNumericEditor = CType(sender, UltraNumericEditor)
                If t IsNot Nothing Then
                    t.Editor.SelectionStart = 0
                    t.Editor.SelectionLength = t.Editor.TextLength
                End If
            ElseIf TypeOf sender IsNot Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim t As UltraTextEditor = CType(sender, UltraTextEditor)
                If t IsNot Nothing Then
                    t.Editor.SelectionStart = 0
                    t.Editor.SelectionLength = t.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub dtpRapDat_Enter(sender As Object, e As EventArgs) Handles dtpRapDat.Enter
        ' Entering the date picker selects its first two characters.
        dtpRapDat.SelectionStart = 0
        dtpRapDat.SelectionLength = 2
    End Sub
End Class
