' Collects a report request for employee work statistics: an employee code range, an optional
' department, a date range, one of five record kinds and some print options. From these it builds
' two SQL Server queries. The first returns per-employee totals. The second returns the detail
' rows that frmAusArbMitRpt prints or previews. Load restores the radio and checkbox choices from
' the current user's AuswertungenArbeitsstatistikMitarbeiter registry key, and Closing writes them
' back. The printer list is built before anything else. All queries go through the global
' myConnectionString and gFirma. intLastField links the Leave handlers to the date pickers'
' MouseClick handlers.
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing.Printing
Imports Microsoft.Win32

Public Class frmAusArbMit

    ''' <summary>
    ''' Scratch SQL text for PopulateMitarbeiter and PopulateAbteilungen; btnOK_Click declares its
    ''' own local of the same name, which hides this field there.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Set once in Load: the result of AbteilungIdLesenMitarbeiter(gUserId) when gStatus is 4,
    ''' otherwise 0.
    ''' </summary>
    Dim intAbteilungGruppeId As Integer
    ''' <summary>
    ''' TabIndex of the control the user last left or clicked into; the date pickers' MouseClick
    ''' handlers compare it with their own TabIndex so segment snapping happens only on the first
    ''' click after arriving from another field.
    ''' </summary>
    Dim intLastField As Integer = 0

    Private Sub frmAusArbMit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs first so gDruckerNORRATIA is resolved to an installed printer before the form is
        ' shown.
        Call PopulateInstalledPrintersCombo()

        Dim intLeistungen As Int16
        dtpVonDat.Value = gBeginnGeschaeftsJahr

        'Überschriebene Einstellungen holen
        If funcRegistry("CurrentUser", "AuswertungenArbeitsstatistikMitarbeiter", "Leistungen", "IXRERA") = True Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikMitarbeiter", True)
            ' From here on, any runtime error while reading values jumps to errHandler, which
            ' overwrites whatever was already restored with the full set of defaults.
            On Error GoTo errHandler
            intLeistungen = CType(regKey.GetValue("Leistungen"), Short)
            ' Values 1 to 5 match the order Closing writes; any other value, including the 0
            ' Closing saves when no radio was checked, leaves the radios as designed.
            Select Case intLeistungen
                Case 1
                    rbAlle.Checked = True
                Case 2
                    rbOffene.Checked = True
                Case 3
                    rbFakturierte.Checked = True
                Case 4
                    rbAufgaben.Checked = True
                Case 5
                    rbBudget.Checked = True
            End Select

            ' The radio is restored before the checkbox because selecting any radio other than
            ' rbFakturierte runs AnzeigeAnpassen, which hides and unchecks cbFakDat. Checking
            ' cbFakDat also fires cbFakDat_CheckedChanged, which selects rbFakturierte as well.
            If regKey.GetValue("NachFakturaDatum") = 1 Then
                cbFakDat.Checked = True
                rbFakturierte.Checked = True
            Else
                cbFakDat.Checked = False
            End If

            If regKey.GetValue("MitGruppen") = 1 Then
                cbGruTotal.Checked = True
            Else
                cbGruTotal.Checked = False
            End If
            regKey = Nothing
            ' Skips the default block after a successful restore.
            GoTo done
        End If

' Reached on a read error or when funcRegistry reported no saved settings.
errHandler:
        rbAlle.Checked = True
        cbFakDat.Checked = False
        cbGruTotal.Checked = False

done:
        ' With gRapportJahr 0 the extra field is hidden, so the user cannot fill it and
        ' btnOK_Click adds no Jahr condition as long as it stays empty.
        If gRapportJahr = 0 Then
            txtRapZusatz.Visible = False
            lblRapZusatz.Visible = False
        Else
            lblRapZusatz.Text = gRapportZusatz
        End If

        If gStatus = 4 Then
            ' The value 4 of gStatus is the only case that looks up a department for gUserId.
            intAbteilungGruppeId = AbteilungIdLesenMitarbeiter(gUserId)
        Else
            intAbteilungGruppeId = 0
        End If

        dtpVonDat.Value = gBeginnGeschaeftsJahr
        Call PopulateMitarbeiter()
        Call PopulateAbteilungen()
        ' Both ends of the range start at gKurzz, so the default report covers just that one code.
        ' Text is set after PopulateMitarbeiter, which had selected the first entry.
        cmbVonMit.Text = gKurzz
        cmbBisMit.Text = gKurzz
        cmbVonMit.Focus()

    End Sub
    Private Sub frmAusArbMit_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' k stays 0 if no radio is checked; Load ignores 0 and keeps the designer state.
        Dim k As Integer
        If rbAlle.Checked = True Then
            k = 1
        Else
            If rbOffene.Checked = True Then
                k = 2
            Else
                If rbFakturierte.Checked = True Then
                    k = 3
                Else
                    If rbAufgaben.Checked = True Then
                        k = 4
                    Else
                        If rbBudget.Checked = True Then
                            k = 5
                        End If
                    End If
                End If
            End If
        End If
        Dim regKey As Microsoft.Win32.RegistryKey
        ' OpenSubKey with writable True opens an existing key and does not create one; the three
        ' values are written as integers, with 1 and 0 for the checkboxes.
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikMitarbeiter", True)
        regKey.SetValue("Leistungen", k)

        If cbFakDat.Checked = True Then
            regKey.SetValue("NachFakturaDatum", 1)
        Else
            regKey.SetValue("NachFakturaDatum", 0)
        End If
        If cbGruTotal.Checked = True Then
            regKey.SetValue("MitGruppen", 1)
        Else
            regKey.SetValue("MitGruppen", 0)
        End If
        regKey = Nothing

    End Sub

    ''' <summary>
    ''' Fills both employee combos from mMitarbeiter ordered by Kurzzeichen. This is the same
    ''' ordering the SQL range test in btnOK_Click uses. Only the MSSQL branch reads data.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim myConnection As SqlConnection
        Dim myCommand As SqlCommand
        Dim myReader As SqlDataReader

        If myDatabase = "MSSQL" Then
            myConnection = New SqlConnection
            myCommand = New SqlCommand
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString &= " ORDER BY Kurzzeichen"
            ' Open connection.
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                ' Create new SqlCommand object.
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlString

                myReader = myCommand.ExecuteReader()

                ' List users.
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()

                Do While myReader.Read()
                    ' With gEigeneDaten set, only the row whose trimmed code equals gKurzz is
                    ' added, so both combos hold at most that one code; the untrimmed value is
                    ' what gets added.
                    If gEigeneDaten = True Then
                        If myReader.GetString(0).Trim() = gKurzz Then
                            cmbVonMit.Items.Add(myReader.GetString(0))
                            cmbBisMit.Items.Add(myReader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(myReader.GetString(0))
                        cmbBisMit.Items.Add(myReader.GetString(0))
                    End If
                Loop

                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            ' Close connection.
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Picks the first entry in both combos; Load then replaces the text with gKurzz.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = 0

    End Sub
    ''' <summary>
    ''' Fills cmbAbteilung with department names for gFirma, preceded by an empty entry that stands
    ''' for no department filter in btnOK_Click.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        Dim myConnection As SqlConnection
        Dim myCommand As SqlCommand
        Dim myReader As SqlDataReader

        If myDatabase = "MSSQL" Then
            myConnection = New SqlConnection
            myCommand = New SqlCommand
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            sqlString &= " ORDER BY AbteilungName asc"
            ' Open connection.
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                ' Create new SqlCommand object.
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlString

                myReader = myCommand.ExecuteReader()

                ' List users.
                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")

                Do While myReader.Read()
                    ' NULL names are skipped, so the list holds only the empty entry plus real
                    ' names.
                    If Not myReader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(myReader.GetString(0))
                    End If
                Loop

                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try

            ' Close connection.
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Selects the empty entry, so by default no department filter is applied.
        If cmbAbteilung.Items.Count > 0 Then cmbAbteilung.SelectedIndex = 0

    End Sub


    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and shows the report in four stages on one connection. It resolves the department and
    ''' the employee ids in the code range. It reads per-employee totals into '#'-separated strings.
    ''' It fills the detail DataSet. It sets up frmAusArbMitRpt. Each early exit shows a message box
    ''' and ends without a report.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting
        Dim sqlString As String
        Dim strBericht As String
        Dim strZeile1 As String
        Dim strZeile2 As String
        Dim strZeile3 As String
        Dim strZeile4 As String

        Dim myAdapter As New SqlClient.SqlDataAdapter()
        Dim myData As New DataSet()
        Dim myConnection As New SqlConnection()
        Dim strTotalBetrag As String = ""
        Dim strTotalAnzahl As String = ""
        Dim strProjId As String = ""
        Dim intAbteilungId As Integer
        Dim strAuswahl As String = ""

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        strAuswahl = ""

        ' A non-empty department name is turned into an id by AbteilungIdLesen; an empty one gives
        ' 0, which adds no department condition below.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)
            If strAuswahl.Length > 0 Then
                strAuswahl = ", Abteilung = " & cmbAbteilung.Text
            Else
                strAuswahl = "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        Else
            intAbteilungId = 0
        End If

        Dim strMitIds As String
        Dim myCommand As New SqlCommand()
        ' The range compares Kurzzeichen as strings in the database collation. For example, from
        ' "AB" to "AD" includes "AC" and "ABX" but not "AE".
        sqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
        sqlString &= " WHERE FirmaId = @FirmaId AND Kurzzeichen >= @VonMit AND "
        sqlString &= " Kurzzeichen <= @BisMit "
        myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
        myCommand.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
        myCommand.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
        ' The integer id is written straight into the SQL text, so a non-positive result from
        ' AbteilungIdLesen means no department restriction.
        If intAbteilungId > 0 Then
            sqlString &= "AND AbteilungId in (" & intAbteilungId & ") "
        End If
        Dim myReader2 As SqlDataReader
        Try
            myCommand.CommandText = sqlString
            myCommand.Connection = myConnection
            myCommand.CommandType = CommandType.Text
            myReader2 = myCommand.ExecuteReader()
            strMitIds = ""
            Do While myReader2.Read
                If Not myReader2.IsDBNull(0) Then
                    ' Collects the ids as a comma list such as "3,7,12,". The trailing comma is
                    ' cut off afterwards, giving "3,7,12" for the IN lists in both later queries.
                    strMitIds &= myReader2.GetInt32(0) & ","
                End If
            Loop
            If strMitIds.Trim.Length > 0 Then strMitIds = Microsoft.VisualBasic.Left(strMitIds, strMitIds.Length - 1)
            myCommand.Dispose()
            myReader2.Close()

        Catch ex As Exception

            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            Exit Sub

        End Try

        ' An empty list would produce "in ()", which is not valid SQL, so the report stops here.
        If strMitIds.Trim.Length = 0 Then
            MsgBox("Keine Mitarbeiter zu diesen Kriterien vorhanden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            Exit Sub
        End If

        Dim strDatum As String
        Dim strFilter As String
        ' Chooses which date column bounds the period; both later queries use the same @VonDat and
        ' @BisDat parameters.
        If cbFakDat.Checked = True Then
            strDatum = "  (FakturenDatum >= @VonDat and FakturenDatum <= @BisDat )"
            If strAuswahl.Length > 0 Then
                strAuswahl &= ", Zeitbereich nach Fakturadatum"
            Else
                strAuswahl &= "Auswahl: Zeitbereich nach Fakturadatum"
            End If
        Else
            strDatum = "  (RapporteDatum >= @VonDat and RapporteDatum <= @BisDat )"
        End If

        ' Each filter ends with "and" so it can be placed directly in front of strDatum; the
        ' fallback empty filter leaves only the date condition.
        If rbAlle.Checked = True Then
            strFilter = " ( FakturenArt = 0 or FakturenArt = 1 ) and  "
        ElseIf rbOffene.Checked = True Then
            strFilter = " FakturenArt = 0  and "
        ElseIf rbFakturierte.Checked = True Then
            strFilter = " FakturenArt = 1  and "
        ElseIf rbAufgaben.Checked = True Then
            strFilter = " FakturenArt = 8  and "
        ElseIf rbBudget.Checked = True Then
            strFilter = " FakturenArt = 9  and "
        Else
            strFilter = ""
        End If


        ' One row per Mitarbeiterid that has records matching the filter and period. Five
        ' correlated subqueries reapply the same filter and date test for that id, each over its
        ' own LeistungenCode range. TotAnzahl sums Anzahl below 400000 or from 900000 up. bet1
        ' sums the priced amount below 400000. bet2 sums Anzahl from 700200 to 700400. bet3 sums
        ' the factor-weighted Anzahl from 400000 to below 700000. bet4 sums Anzahl from 700000 to
        ' below 700200. Employees without matching rows produce no row.
        sqlString = "Select A.Mitarbeiterid , "
        sqlString = sqlString & "( Select sum(Anzahl) "
        sqlString = sqlString & " From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId "
        sqlString = sqlString & "  where(Mitarbeiterid = A.Mitarbeiterid) and " & strFilter & strDatum
        sqlString = sqlString & " and (mLeistungen.LeistungenCode < 400000 or  mLeistungen.LeistungenCode >= 900000) ) as TotAnzahl ,"
        sqlString = sqlString & " ( Select sum(mRapporte.anzahl * mRapporte.AnsatzBetrag * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100)"
        sqlString = sqlString & "  From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId"
        sqlString = sqlString & "  where(Mitarbeiterid = A.Mitarbeiterid) and  " & strFilter & strDatum
        sqlString = sqlString & " and (mLeistungen.LeistungenCode < 400000) ) as bet1,"
        sqlString = sqlString & " ( Select sum(mRapporte.anzahl)"
        sqlString = sqlString & "  From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId"
        sqlString = sqlString & "  where(Mitarbeiterid = A.Mitarbeiterid) and  " & strFilter & strDatum
        sqlString = sqlString & "  and (mLeistungen.LeistungenCode >= 700200 and  mLeistungen.LeistungenCode <= 700400) )  as bet2,"
        sqlString = sqlString & " ( Select sum(mRapporte.anzahl  * mRapporte.LeistungenFaktor * mRapporte.ProAnzahl * (100-mRapporte.Rabatt)/100)"
        sqlString = sqlString & "  From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId"
        sqlString = sqlString & "  where(Mitarbeiterid = A.Mitarbeiterid) and  " & strFilter & strDatum
        sqlString = sqlString & "  and (mLeistungen.LeistungenCode >= 400000 and  mLeistungen.LeistungenCode < 700000) )  as bet3,"
        sqlString = sqlString & " ( Select sum(mRapporte.anzahl)"
        sqlString = sqlString & "  From mrapporte Inner Join mLeistungen On mrapporte.LeistungenId = mLeistungen.LeistungenId"
        sqlString = sqlString & "  where(Mitarbeiterid = A.Mitarbeiterid) and  " & strFilter & strDatum
        sqlString = sqlString & "  and (mLeistungen.LeistungenCode >= 700000 and  mLeistungen.LeistungenCode < 700200) )  as bet4"
        sqlString = sqlString & "  From  mRapporte A"
        sqlString = sqlString & "  Where " & strFilter & strDatum
        sqlString = sqlString & " and A.Mitarbeiterid in (" & strMitIds & ") "
        sqlString = sqlString & " Group by A.Mitarbeiterid"
        sqlString = sqlString & " Order by A.Mitarbeiterid"

        Dim myReader As SqlDataReader
        Dim mymyCommand As New SqlCommand()
        mymyCommand.CommandText = sqlString
        mymyCommand.Connection = myConnection
        mymyCommand.CommandType = CommandType.Text
        ' Only the two date parameters are added before this query runs.
        mymyCommand.Parameters.AddWithValue("@VonDat", CDate(dtpVonDat.Value))
        mymyCommand.Parameters.AddWithValue("@BisDat", CDate(dtpBisDat.Value))
        myReader = mymyCommand.ExecuteReader()
        Dim dblWert As Double

        ' Each row appends to three parallel '#'-separated strings, so position n in strProjId,
        ' strTotalAnzahl and strTotalBetrag belongs to the same Mitarbeiterid, in ascending id
        ' order.
        Do While myReader.Read
            dblWert = 0.0
            If myReader.Item("Mitarbeiterid") IsNot System.DBNull.Value Then
                strProjId &= myReader("Mitarbeiterid") & "#"
            End If
            If myReader.Item("TotAnzahl") IsNot System.DBNull.Value Then
                ' Rounded to two decimals; Math.Round with zero digits rounds halves to even, so
                ' 0.125 gives 12.5, then 12, then 0.12. The & conversion formats the number with
                ' the current culture. A NULL sum becomes "0".
                strTotalAnzahl &= Math.Round(100 * myReader("TotAnzahl"), 0) / 100 & "#"
            Else
                strTotalAnzahl &= "0#"
            End If

            ' Amount is bet1 minus bet2 plus bet3 plus bet4, with NULL treated as 0. For example,
            ' bet1 1500.5, bet2 2, bet3 10.25 and bet4 NULL give 1508.75.
            If myReader.Item("bet1") IsNot System.DBNull.Value Then
                dblWert = CDbl(myReader("bet1"))
            End If
            If myReader.Item("bet2") IsNot System.DBNull.Value Then
                dblWert -= myReader("bet2")
            End If
            If myReader.Item("bet3") IsNot System.DBNull.Value Then
                dblWert += myReader("bet3")
            End If
            If myReader.Item("bet4") IsNot System.DBNull.Value Then
                dblWert += myReader("bet4")
            End If
            strTotalBetrag &= Math.Round(100 * dblWert, 0) / 100 & "#"

        Loop
        myReader.Close()
        ' DataAdapter.Fill opens a closed connection for the detail query and closes it again, so
        ' closing here does not stop that query.
        myConnection.Close()

        ' Removes the trailing '#', so "3#7#" becomes "3#7"; an empty string stays empty when no
        ' employee row came back.
        If strTotalBetrag <> "" Then strTotalBetrag = Microsoft.VisualBasic.Left(strTotalBetrag, Len(strTotalBetrag) - 1)
        If strTotalAnzahl <> "" Then strTotalAnzahl = Microsoft.VisualBasic.Left(strTotalAnzahl, Len(strTotalAnzahl) - 1)
        If strProjId <> "" Then strProjId = Microsoft.VisualBasic.Left(strProjId, Len(strProjId) - 1)


        If strMitIds <> "" Then

            Dim myAdapter1 As New SqlClient.SqlDataAdapter()
            Dim myData1 As New DataSet()

            sqlString = ""

            ' Detail rows: each report line is joined with its employee, its service record and
            ' the employee's address through mMitarbeiter.AdressenId.
            sqlString = "SELECT mAdressen.Name, mAdressen.VorName, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Gruppe, "
            sqlString += "mLeistungen.Einheit, mMitarbeiter.Kurzzeichen, mRapporte.MitarbeiterId, mRapporte.AnsatzBetrag, "
            sqlString += "mRapporte.ProAnzahl, mRapporte.Rabatt, "
            sqlString += "mRapporte.Anzahl, mRapporte.LeistungenFaktor, mRapporte.FakturenArt, mAdressen.AdressenId "
            sqlString += "FROM ((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            sqlString += "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            sqlString += "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "

            ' The conditions start with AND and there is no WHERE, so they extend the ON clause of
            ' the last inner join. For inner joins this filters exactly as a WHERE would. The
            ' FakturenArt choices match strFilter above.
            If rbAlle.Checked = True Then
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
                sqlString += "AND (mrapporte.FakturenArt = 0 or mRapporte.FakturenArt = 1)"
            ElseIf rbOffene.Checked = True Then
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
                sqlString += " and mrapporte.FakturenArt = 0"
            ElseIf rbFakturierte.Checked = True Then
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
                sqlString += " and mrapporte.FakturenArt = 1"
            ElseIf rbAufgaben.Checked = True Then
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
                sqlString += " and mrapporte.FakturenArt = 8"
            ElseIf rbBudget.Checked = True Then
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
                sqlString += " and mrapporte.FakturenArt = 9"
            Else
                sqlString = sqlString & "AND mRapporte.MitarbeiterId in (" & strMitIds & ") "
            End If

            ' Uses the same date column choice as the totals query, so totals and detail cover the
            ' same rows by period.
            If cbFakDat.Checked = True Then
                sqlString = sqlString & " and mrapporte.FakturenDatum >= @VonDat"
                sqlString = sqlString & " and mrapporte.FakturenDatum <= @BisDat"
            Else
                sqlString = sqlString & " and mrapporte.RapporteDatum >= @VonDat"
                sqlString = sqlString & " and mrapporte.RapporteDatum <= @BisDat"
            End If

            If txtRapZusatz.Text.Trim.Length > 0 Then
                sqlString = sqlString & " and mrapporte.Jahr = @Jahr"
                ' mymyCommand is reused from the aggregate query, so @VonDat and @BisDat carry over.
                ' @Jahr is added only after that query has run, so it binds to the detail query
                ' alone.
                mymyCommand.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
                ' Each active criterion is appended to strAuswahl, which the report receives as
                ' strKriterien.
                If strAuswahl.Length > 0 Then
                    strAuswahl &= ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
                Else
                    strAuswahl &= "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
                End If
            End If

            ' Sorted by employee code so the report lines come grouped per employee.
            sqlString = sqlString & " Order By mMitarbeiter.Kurzzeichen"

            ' Fill the DataSet.

            mymyCommand.CommandText = sqlString
            mymyCommand.Connection = myConnection
            mymyCommand.CommandType = CommandType.Text

            Try
                myAdapter.SelectCommand = mymyCommand
                ' The DataSet is new and holds only the "MitSta" table, which is why the row check
                ' below can use Tables(0).
                myAdapter.Fill(myData, "MitSta")
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
                Exit Sub
            End Try
            ' Close the connection
            myConnection.Close()
        End If

        ' Only the header suffix strZeile4 depends on the radio choice; the report name is the
        ' same in every case.
        If rbAlle.Checked = True Then
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = ""
        ElseIf rbOffene.Checked = True Then
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = " (Budget)"
        Else
            strBericht = "Auswertungen-Arbeitsstatistik-Mitarbeiter"
            strZeile4 = " (Rapporte)"
        End If
        strZeile1 = gFirmaName & strZeile4
        strZeile2 = strBericht
        strZeile3 = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        Dim strBerichtfile As String
        ' cbGruTotal chooses between the two report layouts aus_ar1.rpt and aus_ar11.rpt, whose
        ' names are passed to GetAuswertung.
        If cbGruTotal.Checked = False Then
            strBerichtfile = GetAuswertung("aus_ar1.rpt")
        Else
            strBerichtfile = GetAuswertung("aus_ar11.rpt")
        End If

        ' Periods with no detail rows end here with a message and no report window.
        If myData.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        Else
            Dim frmAusArbMitRpt As New frmAusArbMitRpt
            frmAusArbMitRpt.Text = "Auswertung: " & strBerichtfile
            frmAusArbMitRpt.DsAuswertung = myData
            frmAusArbMitRpt.strBericht = strBerichtfile
            frmAusArbMitRpt.strZeile1 = strZeile1
            frmAusArbMitRpt.strZeile2 = strZeile2
            frmAusArbMitRpt.strZeile3 = strZeile3
            frmAusArbMitRpt.TotalAnzahl = strTotalAnzahl
            frmAusArbMitRpt.TotalBetrag = strTotalBetrag
            frmAusArbMitRpt.ArrProjects = strProjId
            frmAusArbMitRpt.strKriterien = strAuswahl

            ' bolDirekt is set before Drucken so the report form knows which mode it is in. Only
            ' the preview path resets the cursor and shows the window.
            If cbDirekt.Checked = True Then
                frmAusArbMitRpt.bolDirekt = True
                frmAusArbMitRpt.Drucken()
            Else
                frmAusArbMitRpt.bolDirekt = False
                frmAusArbMitRpt.Drucken()
                Cursor.Current = Cursors.Default
                frmAusArbMitRpt.Show()
            End If
        End If

        myAdapter.Dispose()
        mymyCommand.Dispose()
        myConnection.Close()

    End Sub

    ''' <summary>
    ''' Invoice-date filtering is only offered together with rbFakturierte, so ticking the box
    ''' switches to that radio; otherwise AnzeigeAnpassen would hide and clear it again.
    ''' </summary>
    Private Sub cbFakDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFakDat.CheckedChanged
        If cbFakDat.Checked = True Then
            rbFakturierte.Checked = True
        End If
    End Sub

    Private Sub cmbVonMit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Copies the index, so choosing a start code makes the end code the same employee.
        cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
    End Sub

    ''' <summary>
    ''' Every radio change, for the one being unchecked as well as the one being checked,
    ''' re-evaluates the visibility of cbFakDat.
    ''' </summary>
    Private Sub rb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAlle.CheckedChanged, rbAufgaben.CheckedChanged, rbBudget.CheckedChanged, rbFakturierte.CheckedChanged, rbOffene.CheckedChanged
        AnzeigeAnpassen()

    End Sub


    ''' <summary>
    ''' Selects gDruckerNORRATIA if it is installed. An empty value first becomes the printer of a
    ''' new PrintDocument, which is the system default printer.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        Dim i As Integer

        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will contain the actual
        ' name of the printer when the user selects the item from
        ' the list.
        Dim pkInstalledPrinters As String
        Dim pdFehler As New PrintDocument
        If gDruckerNORRATIA = "" Then
            gDruckerNORRATIA = pdFehler.PrinterSettings.PrinterName
        End If

        ' Items are appended to whatever the combo already holds, and index i is used as the item
        ' index. The match therefore lands on the right entry only when the list starts empty,
        ' which is why ComboInstalledPrinters_Leave clears it before calling here.
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            pkInstalledPrinters = PrinterSettings.InstalledPrinters(i)
            ComboInstalledPrinters.Items.Add(pkInstalledPrinters)

            ' Exact string comparison; a saved name that differs in any character counts as not
            ' installed.
            If pkInstalledPrinters = gDruckerNORRATIA Then
                ComboInstalledPrinters.SelectedIndex = i
            End If

        Next

        ' No match means the saved printer is not installed. The name is switched to the default
        ' printer and the list is rebuilt to select it. If even that fails, the first installed
        ' printer is selected.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerNORRATIA = pdFehler.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                pkInstalledPrinters = PrinterSettings.InstalledPrinters(i)
                ComboInstalledPrinters.Items.Add(pkInstalledPrinters)

                If pkInstalledPrinters = gDruckerNORRATIA Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If

            Next
            'Erster Drucker selektieren
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If

    End Sub


    ''' <summary>
    ''' Writes the choice to gDruckerNORRATIA so it outlives this form.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerNORRATIA = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Records which field was left last, for the date pickers' MouseClick handlers.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFakDat.Leave, cbGruTotal.Leave, GroupBox2.Leave, cbDirekt.Leave, cmbAbteilung.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty start code with entries available prompts and resets to the first entry. Text that
    ''' matches no entry only prompts and is kept. A match is replaced by the entry's DisplayText.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                Me.cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same checks as the start code, but an empty end code falls back to the start code's index,
    ''' making the range a single employee.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                Me.cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' An empty department is allowed and means no filter. Text not in the list prompts, beeps and
    ''' returns focus to the combo.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                    Beep()
                    cmbAbteilung.Focus()
                End If
            Else
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text rebuilds the list around the saved printer. Clearing the items can change the
    ''' selection and run the SelectionChanged handler, which would overwrite gDruckerNORRATIA, so
    ''' the copy in strDrucker puts the saved name back first.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            Dim strDrucker As String = gDruckerNORRATIA
            ComboInstalledPrinters.Items.Clear()
            gDruckerNORRATIA = strDrucker
            Call PopulateInstalledPrintersCombo()
        ElseIf ComboInstalledPrinters.SelectedIndex < 0 Then
            If ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                Beep()
                ComboInstalledPrinters.Focus()
            End If
        Else
            ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
        End If
        intLastField = sender.tabindex
    End Sub


    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        ' The date text is treated as three segments: characters 0 to 1, 3 to 4, and a four-digit
        ' part from 6, with separators at 2 and 5. Entering selects the first segment.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave

        ' An invalid value is reset to the business-year start and focus is kept in the field.
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        ' Left at position 0 wraps to the last segment. The length of 10 runs past the end, so the
        ' selection covers the rest of the text.
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right from position 10, the end of the text, wraps back to the first segment.
            ' Arriving at 3 or 6 selects that whole segment.
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            ' After typing, the caret sits at 2 or 5 once a segment is full; if the segment's
            ' first character is a digit, the next segment is selected. For example, typing "15"
            ' leaves the caret at 2, Mid gives "1", so characters 3 to 4 are selected.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) = True Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) = True Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If

    End Sub
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        ' Snaps only on the first click after coming from another field; a later click in the same
        ' field keeps the caret where the user put it. For example, a click at position 4 selects
        ' characters 3 to 4, and a click at 7 selects the four-digit segment.
        If intLastField <> dtpVonDat.TabIndex Then
            If dtpVonDat.SelectionStart = 0 Or dtpVonDat.SelectionStart = 1 Or dtpVonDat.SelectionStart = 2 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Or dtpVonDat.SelectionStart = 3 Or dtpVonDat.SelectionStart = 4 Then
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart >= 5 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
            ' Marks the field as current so the next click is not snapped.
            intLastField = dtpVonDat.TabIndex
        End If
    End Sub

    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        ' Same segment handling as the start date field.
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave

        ' Unlike the start date, an invalid end date falls back to today.
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        ' Mirrors the start date's arrow-key wrapping between the first and last segments.
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else
            ' Same auto-advance after a full two-character segment as the start date.
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) = True Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) = True Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        End If

    End Sub
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        ' Same first-click segment snapping as the start date, keyed to this field's TabIndex.
        If intLastField <> dtpBisDat.TabIndex Then
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
            intLastField = dtpBisDat.TabIndex
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode
        ' Late-bound access on sender selects the whole text of any of the listed editors when
        ' editing starts, so typing replaces the old value.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.Enter
        ' Late-bound call; the Enter event of txtRapZusatz selects its whole content.
        sender.selectall()
    End Sub


    ''' <summary>
    ''' cbFakDat is visible only with rbFakturierte. Under any other radio it is also unchecked, so
    ''' a hidden invoice-date setting never reaches btnOK_Click or the registry.
    ''' </summary>
    Private Sub AnzeigeAnpassen()
        If rbFakturierte.Checked = True Then
            cbFakDat.Visible = True
        Else
            cbFakDat.Visible = False
            cbFakDat.Checked = False
        End If
    End Sub

End Class
