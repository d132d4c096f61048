' Collects the filters for a report over working-time entries, queries SQL Server for the matching
' report lines and hands the resulting DataSet to frmAusRapArbDRpt. Load fills the printer,
' employee, department and GJahr combos, and AnzeigeAnpassen switches the visible inputs between
' the date-range mode and the two overview modes. btnOK_Click turns the employee range into
' MitarbeiterId values, builds one of three queries, picks the report file and passes on service
' code labels that GetLeistungenCode stores in the INV fields. The Leave, KeyUp and MouseClick
' handlers keep combo text equal to a list entry and steer the date field selection with the help
' of intLastField.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Data.ODBC

''' <summary>
''' This is the dialog for the detailed working-time report and the monthly or yearly project
''' overview. The choices for services, sort order and overview type are saved under
''' HKCU\Software\IXRERA\AuswertungenArbeitsstatistikDetail when the form closes and are restored
''' on load.
''' </summary>
Public Class frmAusRapArbD
    ''' <summary>
    ''' Holds the SELECT text of the Populate methods; btnOK_Click and GetLeistungenCode declare a
    ''' local of the same name, so this field is not touched there.
    ''' </summary>
    Private sqlString As String
    ''' <summary>
    ''' INV1 receives the Bezeichnung of code 900000, and INV2 to INV5 receive the following codes
    ''' of at least 900000 in ascending order. As fields they keep their values between report runs,
    ''' so a later run that reads fewer codes leaves older text in the unused slots.
    ''' </summary>
    Dim INV1 As String = ""
    Dim INV2 As String = ""
    Dim INV3 As String = ""
    Dim INV4 As String = ""
    Dim INV5 As String = ""
    ''' <summary>
    ''' Numeric codes belonging to INV2 to INV5; each stays 0 until GetLeistungenCode finds a row
    ''' for that slot.
    ''' </summary>
    Dim INVCode2 As Integer = 0
    Dim INVCode3 As Integer = 0
    Dim INVCode4 As Integer = 0
    Dim INVCode5 As Integer = 0
    ''' <summary>
    ''' TabIndex of the control most recently left or snapped into; the MouseClick handlers of the
    ''' date fields compare against it to decide whether to move the selection onto a date segment.
    ''' </summary>
    Private intLastField As Integer = 0
    Dim bolChange As Boolean = False

    ''' <summary>
    ''' Order matters: saved choices are applied before AnzeigeAnpassen runs at the end, so the
    ''' visible inputs match the restored check boxes.
    ''' </summary>
    Private Sub frmAusRapArbD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call PopulateInstalledPrintersCombo()
        ' When funcRegistry returns True the stored values are applied; otherwise the defaults
        ' after L0 are set.
        If ModuleTools.funcRegistry("CurrentUser", "AuswertungenArbeitsstatistikDetail", "Leistungen", "IXRERA") = True Then
            Dim Key As Microsoft.Win32.RegistryKey
            Dim l As Short
            Dim ls As Short
            Key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikDetail", True)
            ' From here any error, such as a missing value or a key that could not be opened,
            ' jumps to L0 inside the Else branch and applies the defaults instead of ending the
            ' load with an exception.
            On Error GoTo L0
            l = Key.GetValue("Leistungen")
            ' Values 1 to 5 map to the service options in the order Closing writes them; any other
            ' number leaves the option state unchanged.
            Select Case l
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
            ls = Key.GetValue("Sortierung")
            Select Case ls
                Case 1
                    rbPro.Checked = True
                Case 2
                    rbProNr.Checked = True
            End Select
            ' Only a stored 1 checks the box. Both boxes can come back checked, because the mutual
            ' reset in the CheckedChanged handlers runs only for a focused box; the month overview
            ' then takes precedence in AnzeigeAnpassen and btnOK_Click.
            If (Key.GetValue("Monat") = 1) Then
                cbProUebersicht.Checked = True
            Else
                cbProUebersicht.Checked = False
            End If

            If (Key.GetValue("Jahr") = 1) Then
                cbProUebersichtJahr.Checked = True
            Else
                cbProUebersichtJahr.Checked = False
            End If
            Key = Nothing
        Else
L0:
            rbAlle.Checked = True
            rbPro.Checked = True
            cbProUebersicht.Checked = False
            cbProUebersichtJahr.Checked = False
        End If
        ' Month and year are used only by the two overview modes.
        Me.uneMonat.Value = DateTime.Today.Month
        Me.uneJahr.Value = DateTime.Today.Year
        ' With gRapportJahr at 0 the extra filter field is hidden, so txtRapZusatz stays empty and
        ' btnOK_Click adds no mRapporte.Jahr condition.
        If gRapportJahr = 0 Then
            Me.txtRapZusatz.Visible = False
            Me.lblRapZusatz.Visible = False
        Else
            Me.lblRapZusatz.Text = gRapportZusatz
        End If
        ' Default range for the detailed mode runs from gBeginnGeschaeftsJahr up to today.
        Me.dtpVonDat.Value = gBeginnGeschaeftsJahr
        Me.dtpBisDat.Value = DateTime.Today
        Call PopulateMitarbeiter()
        ' Both employee combos start on the current user's Kurzzeichen, which gives a range of one
        ' person.
        Me.cmbVonMit.Text = gKurzz
        Me.cmbBisMit.Text = gKurzz

        Call PopulateAbteilungen()
        Call PopulateGJahr()
        Me.cbProUebersicht.Text = "Monatsübersicht " & gProjektBezeichnungMZ
        Me.cbProUebersichtJahr.Text = "Jahresübersicht " & gProjektBezeichnungMZ
        Me.rbPro.Text = gProjektBezeichnungEZ
        Me.rbProNr.Text = gProjektBezeichnungEW & "-Nr."

        Call AnzeigeAnpassen()
        Me.cmbVonMit.Focus()
    End Sub
    ''' <summary>
    ''' Maps each option group back to the numbers Load expects. If no service option is checked,
    ''' intLeistungen stays 0, which Load ignores on the next start; the same holds for the sort
    ''' value.
    ''' </summary>
    Private Sub frmAusRapArbD_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim intLeistungen As Integer
        Dim intProjektNr As Integer
        Dim intMonat As Integer
        Dim intJahr As Integer
        Dim Key As Microsoft.Win32.RegistryKey
        If Me.rbAlle.Checked = True Then
            intLeistungen = 1
        ElseIf Me.rbOffene.Checked = True Then
            intLeistungen = 2
        ElseIf Me.rbFakturierte.Checked = True Then
            intLeistungen = 3
        ElseIf Me.rbAufgaben.Checked = True Then
            intLeistungen = 4
        ElseIf Me.rbBudget.Checked = True Then
            intLeistungen = 5
        End If


        If Me.rbPro.Checked = True Then
            intProjektNr = 1
        ElseIf rbProNr.Checked = True Then
            intProjektNr = 2
        End If

        If cbProUebersicht.Checked = True Then
            intMonat = 1
        Else
            intMonat = 0
        End If

        If cbProUebersichtJahr.Checked = True Then
            intJahr = 1
        Else
            intJahr = 0
        End If

        ' Opens the same subkey Load reads, this time writable; all four values are written as
        ' integers.
        Key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikDetail", True)
        Key.SetValue("Leistungen", intLeistungen)
        Key.SetValue("Sortierung", intProjektNr)
        Key.SetValue("Monat", intMonat)
        Key.SetValue("Jahr", intJahr)
    End Sub
    ''' <summary>
    ''' Fills both employee combos from mMitarbeiter of the current firm, sorted by Kurzzeichen.
    ''' With gEigeneDaten set, only the row whose trimmed Kurzzeichen equals gKurzz is added, so the
    ''' range can cover just the current user. For a database other than MSSQL the lists are not
    ''' filled before index 0 is selected.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim sqlConn1 As New SqlConnection()
            Dim sqlComm1 As New SqlCommand()
            Dim myReader As SqlDataReader
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString += " ORDER BY Kurzzeichen"
            sqlConn1.ConnectionString = myConnectionString
            sqlConn1.Open()
            Try
                sqlComm1.Connection = sqlConn1
                sqlComm1.CommandText = sqlString
                myReader = sqlComm1.ExecuteReader()
                Me.cmbVonMit.Items.Clear()
                Me.cmbBisMit.Items.Clear()
                Do While myReader.Read()
                    If gEigeneDaten = True Then
                        If myReader.GetString(0).Trim = gKurzz Then
                            Me.cmbVonMit.Items.Add(myReader.GetString(0))
                            Me.cmbBisMit.Items.Add(myReader.GetString(0))
                        End If
                    Else
                        Me.cmbVonMit.Items.Add(myReader.GetString(0))
                        Me.cmbBisMit.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            sqlConn1.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
        ' Preselects the first entry in both combos; Load then overwrites the text with gKurzz.
        Me.cmbVonMit.SelectedIndex = 0
        Me.cmbBisMit.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Lists the department names of the current firm after a leading blank entry; choosing the
    ''' blank makes btnOK_Click skip the department filter because myAbt becomes 0. Rows with a null
    ''' name are skipped.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then
            Dim sqlConn1 As New SqlConnection()
            Dim sqlComm1 As New SqlCommand()
            Dim myReader As SqlDataReader
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            sqlConn1.ConnectionString = myConnectionString
            sqlConn1.Open()
            Try
                sqlComm1.Connection = sqlConn1
                sqlComm1.CommandText = sqlString
                myReader = sqlComm1.ExecuteReader()
                Me.cmbAbteilung.Items.Clear()
                Me.cmbAbteilung.Items.Add("")
                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        Me.cmbAbteilung.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            sqlConn1.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Offers each distinct GJahr for which the firm has mMitarbeiterSollIst rows linked to an
    ''' mSollZeit row with Status '0', newest first, after a leading blank entry.
    ''' </summary>
    Private Sub PopulateGJahr()
        If myDatabase = "MSSQL" Then
            Dim sqlConn1 As New SqlConnection()
            Dim sqlComm1 As New SqlCommand()
            Dim myReader As SqlDataReader
            sqlString = "Select distinct gJahr from mMitarbeiterSollist inner join mSollZeit on mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId where mMitarbeiterSollIst.FirmaId = " & gFirma & " and mSollZeit.Status='0' Order By gJahr desc"
            sqlConn1.ConnectionString = myConnectionString
            sqlConn1.Open()
            Try
                sqlComm1.Connection = sqlConn1
                sqlComm1.CommandText = sqlString
                myReader = sqlComm1.ExecuteReader()
                Me.cmbGJahr.Items.Clear()
                Me.cmbGJahr.Items.Add("")
                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        Me.cmbGJahr.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            sqlConn1.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Index 0 is the blank entry, so index 1 is the most recent year because of the descending
        ' sort.
        If cmbGJahr.Items.Count >= 2 Then
            Me.cmbGJahr.SelectedIndex = 1
        Else
            ' This is reached when no year was found. The current year is then offered.
            Me.cmbGJahr.Items.Add(CStr(DateAndTime.Year(DateTime.Today)))
            Me.cmbGJahr.SelectedIndex = Me.cmbGJahr.Items.Count - 1
        End If

    End Sub
    Private Sub btnQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Works in four steps: checks the date range, turns the employee range into a list of
    ''' MitarbeiterId values, runs one of three queries chosen by the overview boxes, then picks the
    ''' report file and hands everything to frmAusRapArbDRpt. Every failing step shows a message and
    ''' leaves the method with the connection closed.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting
        Dim sqlString As String
        Dim myCommand As New SqlCommand
        Dim myDescrHeader, myDescription, myReportName, myKriteriumHeader As String
        Dim myDataAdapter As New SqlDataAdapter
        Dim ds As New DataSet
        Dim myAbt As Integer
        ' Separator for the id list that ends up inside the IN (...) clause of the main query.
        Const SEPERATOR = ","
        myKriteriumHeader = ""
        Dim sqlConn1 As New SqlConnection()


        ' Applies only to the detailed mode; the overviews use uneMonat and uneJahr instead. A
        ' year difference above 1 is rejected at once, otherwise months are counted. Example: von
        ' in month 3 and bis in month 2 of the next year gives 2 + (12 − 3) = 11 and is accepted;
        ' von month 2 and bis month 3 of the next year gives 3 + 10 = 13 and is rejected. Days
        ' play no part.
        Dim intMonat As Integer = (Year(dtpBisDat.Value) - Year(dtpVonDat.Value))
        If cbProUebersicht.Checked = False And cbProUebersichtJahr.Checked = False Then
            If intMonat > 1 Then
                MsgBox("Der Zeitbereich darf max. ein Jahr betragen! " & intMonat, MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            Else
                If Year(dtpBisDat.Value) = Year(dtpVonDat.Value) Then
                    intMonat = Month(dtpBisDat.Value) - Month(dtpVonDat.Value)
                Else
                    intMonat = Month(dtpBisDat.Value) + (12 - Month(dtpVonDat.Value))
                End If
                If intMonat >= 12 Then
                    MsgBox("Der Zeitbereich darf max. ein Jahr betragen! " & intMonat, MsgBoxStyle.Critical, "SIEMI")
                    Exit Sub
                End If
            End If
        End If

        sqlConn1.ConnectionString = myConnectionString
        sqlConn1.Open()
        Dim strMitarbeiter As String
        Dim myReader As SqlDataReader
        Dim sqlComm1 As New SqlCommand
        sqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
        ' Kurzzeichen bounds are compared as text; when von sorts after bis the two are swapped so
        ' that von ≤ Kurzzeichen ≤ bis still finds rows. Example: von 'MK' and bis 'AB' queries
        ' from 'AB' to 'MK'.
        If cmbVonMit.Text.Trim > cmbBisMit.Text.Trim Then
            sqlString += " WHERE Kurzzeichen >= @KurzzVon AND "
            sqlString += " Kurzzeichen <= @KurzzBis"
            sqlComm1.Parameters.AddWithValue("@KurzzVon", cmbBisMit.Text.Trim)
            sqlComm1.Parameters.AddWithValue("@KurzzBis", cmbVonMit.Text.Trim)
        Else
            sqlString += " WHERE Kurzzeichen >= @KurzzVon AND "
            sqlString += " Kurzzeichen <= @KurzzBis"
            sqlComm1.Parameters.AddWithValue("@KurzzVon", cmbVonMit.Text.Trim)
            sqlComm1.Parameters.AddWithValue("@KurzzBis", cmbBisMit.Text.Trim)
        End If
        Try
            sqlComm1.CommandText = sqlString
            sqlComm1.Connection = sqlConn1
            sqlComm1.CommandType = CommandType.Text
            myReader = sqlComm1.ExecuteReader()
            ' Ids are collected as '4,7,' and the trailing separator is then cut off, giving '4,7'
            ' for the IN clause.
            strMitarbeiter = ""
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    strMitarbeiter = strMitarbeiter & myReader.GetInt32(0) & SEPERATOR
                End If
            Loop
            strMitarbeiter = Microsoft.VisualBasic.Left(strMitarbeiter, strMitarbeiter.Length - 1)
            sqlComm1.Dispose()
            myReader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConn1.Close()
            Exit Sub
        End Try
        'MitarbeiterAbteilung einlesen
        If Me.cmbAbteilung.Text.Trim.Length > 0 Then
            myAbt = ModuleTools.AbteilungIdLesen(Me.cmbAbteilung.Text.Trim)
            If myKriteriumHeader.Length > 0 Then
                myKriteriumHeader = myKriteriumHeader & ", Abteilung = " & Me.cmbAbteilung.Text.Trim
            Else
                myKriteriumHeader = myKriteriumHeader & "Auswahl: Abteilung = " & Me.cmbAbteilung.Text.Trim
            End If
        Else
            myAbt = 0
        End If

        ' Month overview: one row per report line of the selected employees in the month and year
        ' taken from uneMonat and uneJahr, loaded into the table JobDetailMonat.
        If Me.cbProUebersicht.Checked = True Then
            sqlString = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mLeistungen.LeistungenCode, "
            sqlString += "mRapporte.RapporteDatum, mRapporte.Anzahl, mAdressen.Name, mAdressen.VorName, "
            sqlString += "mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mProjekte.ProjekteId "
            sqlString += "FROM (((mRapporte "
            sqlString += "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            sqlString += "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
            sqlString += "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            sqlString += "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            sqlString += "Where mMitarbeiter.MitarbeiterId in (" & strMitarbeiter & ")"
            ' Service codes from '400000' to '899999' are left out of both overview queries.
            sqlString += " AND (mLeistungen.LeistungenCode < '400000' or mLeistungen.LeistungenCode > '899999') "
            ' Each service option adds its FakturenArt condition and the title suffix; 'Alle'
            ' accepts '0' and '1'. In this branch 'Alle' leaves the suffix empty, while the other
            ' two branches use ' (Rapporte)'.
            If Me.rbAlle.Checked = True Then
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
                myDescription = ""
            ElseIf Me.rbOffene.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '0'"
                myDescription = " (offene Leistungen Rapporte)"
            ElseIf Me.rbFakturierte.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '1'"
                myDescription = " (fakturierte Leistungen Rapporte)"
            ElseIf Me.rbAufgaben.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '8'"
                myDescription = " (Aufgaben)"
            ElseIf Me.rbBudget.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '9'"
                myDescription = " (Budget)"
            Else
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1') "
                myDescription = " (Rapporte)"
            End If
            sqlString += " and month(mRapporte.RapporteDatum)  = " & CStr(uneMonat.Value) & " and year(mRapporte.RapporteDatum)  = " & CStr(uneJahr.Value)

            If myAbt <> 0 Then
                sqlString += " and mMitarbeiter.AbteilungId = " & myAbt
            End If

            ' The extra filter is passed as a parameter and compared with mRapporte.Jahr.
            If txtRapZusatz.Text.Trim.Length > 0 Then
                sqlString = sqlString & " and mRapporte.Jahr = @RapZusatz "
                myCommand.Parameters.AddWithValue("@RapZusatz", Me.txtRapZusatz.Text.Trim)
            End If
            myCommand.CommandText = sqlString
            myCommand.Connection = sqlConn1
            myCommand.CommandType = CommandType.Text
            Try
                myDataAdapter.SelectCommand = myCommand
                myDataAdapter.Fill(ds, "JobDetailMonat")
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
                sqlConn1.Close()
                Exit Sub
            End Try
            sqlConn1.Close()
        ElseIf Me.cbProUebersichtJahr.Checked = True Then
            sqlString = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mLeistungen.LeistungenCode, "
            sqlString += "mRapporte.RapporteDatum, mRapporte.Anzahl, mAdressen.Name, mAdressen.VorName, "
            sqlString += "mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mProjekte.ProjekteId "
            sqlString += "FROM (((mRapporte "
            sqlString += "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            sqlString += "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
            sqlString += "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            sqlString += "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            sqlString += "Where mMitarbeiter.MitarbeiterId in (" & strMitarbeiter & ")"
            sqlString += " AND (mLeistungen.LeistungenCode < '400000' or mLeistungen.LeistungenCode > '899999') "
            If Me.rbAlle.Checked = True Then
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
                myDescription = " (Rapporte)"
            ElseIf Me.rbOffene.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '0'"
                myDescription = " (offene Leistungen Rapporte)"
            ElseIf Me.rbFakturierte.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '1'"
                myDescription = " (fakturierte Leistungen Rapporte)"
            ElseIf Me.rbAufgaben.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '8'"
                myDescription = " (Aufgaben)"
            ElseIf Me.rbBudget.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '9'"
                myDescription = " (Budget)"
            Else
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
                myDescription = " (Rapporte)"
            End If
            sqlString = sqlString & "and year(mRapporte.RapporteDatum)  = " & uneJahr.Value
            If myAbt <> 0 Then
                sqlString = sqlString & " and mMitarbeiter.AbteilungId = " & myAbt
            End If

            If txtRapZusatz.Text.Trim.Length > 0 Then
                sqlString = sqlString & " and mRapporte.Jahr = @RapZusatz "
                myCommand.Parameters.AddWithValue("@RapZusatz", Me.txtRapZusatz.Text.Trim)
            End If

            myCommand.CommandText = sqlString
            myCommand.Connection = sqlConn1
            myCommand.CommandType = CommandType.Text
            Try
                myDataAdapter.SelectCommand = myCommand
                myDataAdapter.Fill(ds, "JobDetailMonat")
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
                sqlConn1.Close()
                Exit Sub
            End Try
            sqlConn1.Close()
        Else
            ' Detailed mode: the derived table M pairs every mMitarbeiter row with every mMonths
            ' row, so each employee gets one row per MonthNo even without reports. The inner join
            ' on mMitarbeiterSollIst for the chosen GJahr keeps only employees with target data
            ' for that year, and the left joins attach target hours, reports, services and
            ' address.
            sqlString = " SELECT mAdressen.Name, mAdressen.VorName, M.Kurzzeichen, mLeistungen.LeistungenCode, sz.Ferien, sz.FerienVJ, sz.Vorjahr, sz.Frei1, sz.Frei2, "
            sqlString += " mRapporte.RapporteDatum, mRapporte.Anzahl, mRapporte.LeistungenFaktor, mSollZeit.Month1, mSollZeit.Month2, mSollZeit.Month3, mSollZeit.Month4, "
            sqlString += " mSollZeit.Month5, mSollZeit.Month6, mSollZeit.Month7, mSollZeit.Month8, mSollZeit.Month9,  mSollZeit.Month10, mSollZeit.Month11, mSollZeit.Month12, "
            sqlString += " sz.Anstellung,sz.Anstellung1,sz.Anstellung2,sz.Anstellung3,sz.Anstellung4,sz.Anstellung5,sz.Anstellung6,sz.Anstellung7,sz.Anstellung8,sz.Anstellung9,sz.Anstellung10,sz.Anstellung11,sz.Anstellung12, mRapporte.RapporteId,  M.MitarbeiterId, M.MonthNo as RapMonth  "
            sqlString += " from (((( (Select * from mMitarbeiter, mMonths) as M  "
            sqlString += " INNER JOIN mMitarbeiterSollIst sz ON sz.MitarbeiterId = m.MitarbeiterId and GJahr = @GJahr"
            ' SqlCommand binds parameters by name, so adding this one in the middle of building
            ' the text does not matter.
            myCommand.Parameters.AddWithValue("@GJahr", Me.cmbGJahr.Text.Trim)
            sqlString += " Left outer JOIN mSollZeit ON sz.SollZeitId = mSollZeit.SollZeitId)"
            ' Report conditions are placed in this ON clause and not in WHERE, so a month with no
            ' matching report keeps its employee and month row with empty report columns. The
            ' parenthesis opened here is closed by ' ) ) ' further down.
            sqlString += " Left outer join mRapporte ON ( Month(mRapporte.RapporteDatum)=M.MonthNo  and mRapporte.MitarbeiterId=M.MitarbeiterId  "
            ' Both dates are passed as parameters, so no date text format is involved. When
            ' either date equals gdtpLeer, no date limit applies.
            If dtpVonDat.Value <> gdtpLeer And dtpBisDat.Value <> gdtpLeer Then
                sqlString += " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat )"
                myCommand.Parameters.AddWithValue("@VonDat", dtpVonDat.Value)
                myCommand.Parameters.AddWithValue("@BisDat", dtpBisDat.Value)
            End If
            If Me.rbAlle.Checked = True Then
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
                myDescription = " (Rapporte)"
            ElseIf Me.rbOffene.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '0'"
                myDescription = " (offene Leistungen Rapporte)"
            ElseIf Me.rbFakturierte.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '1'"
                myDescription = " (fakturierte Leistungen Rapporte)"
            ElseIf Me.rbAufgaben.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '8'"
                myDescription = " (Aufgaben)"
            ElseIf Me.rbBudget.Checked = True Then
                sqlString += " and mRapporte.FakturenArt = '9'"
                myDescription = " (Budget)"
            Else
                sqlString += " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
                myDescription = " (Rapporte)"
            End If
            ' Closes the ON condition of mRapporte and the enclosing join group; conditions meant
            ' for the report join have to be added before this line.
            sqlString += " ) ) "
            sqlString += " Left outer JOIN  mLeistungen ON mRapporte.LeistungenId=mLeistungen.LeistungenId)  Left outer JOIN  mAdressen ON M.AdressenId=mAdressen.AdressenId) "
            sqlString += " Where M.MitarbeiterId in (" & strMitarbeiter & ")"

            ' Months are limited through MonthNo. Example: von in month 11 and bis in month 2
            ' gives MonthNo 11 to 12 or 1 to 2; von 3 and bis 7 gives 3 to 7; equal months give
            ' that single month.
            If Month(dtpVonDat.Value) <= Month(dtpBisDat.Value) Then
                sqlString += " and (M.MonthNo >=" & Month(dtpVonDat.Value) & " and M.MonthNo <=" & Month(dtpBisDat.Value) & ") "
            Else
                sqlString += " and ((M.MonthNo >=" & Month(dtpVonDat.Value) & " and M.MonthNo <= 12) or (m.MonthNo>=1 and M.MonthNo <= " & Month(dtpBisDat.Value) & ")) "
            End If
            If myAbt <> 0 Then
                sqlString += " and M.AbteilungId = '" & myAbt & "'"
            End If

            If txtRapZusatz.Text.Trim.Length > 0 Then
                sqlString = sqlString & " and mRapporte.Jahr = @RapZusatz "
                myCommand.Parameters.AddWithValue("@RapZusatz", Me.txtRapZusatz.Text.Trim)
            End If

            myCommand.CommandText = sqlString
            myCommand.Connection = sqlConn1
            myCommand.CommandType = CommandType.Text
            Try
                myDataAdapter.SelectCommand = myCommand
                myDataAdapter.Fill(ds, "JobDetail")
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
                sqlConn1.Close()
                Exit Sub
            End Try
            sqlConn1.Close()
        End If

        ' Names the extra filter in the criteria line, using the label text set from
        ' gRapportZusatz in Load.
        If Me.txtRapZusatz.Text.Trim.Length > 0 Then
            If myKriteriumHeader.Length > 0 Then
                myKriteriumHeader = myKriteriumHeader & ", " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            Else
                myKriteriumHeader = myKriteriumHeader & "Auswahl: " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            End If
        End If

        ' First title line is the firm name followed by the suffix chosen by the service option.
        myDescrHeader = gFirmaName & myDescription
        myReportName = ""
        ' Report file by mode and sort option: rap_ad3 or rap_ad4 for the month overview, the same
        ' names with 'Jahr' for the year overview, rap_arb3 for the detailed mode. If neither sort
        ' option is checked in an overview mode, myReportName stays empty.
        If Me.cbProUebersicht.Checked = True Then
            If Me.rbPro.Checked = True Then
                myReportName = GetAuswertung("rap_ad3.rpt")
            ElseIf rbProNr.Checked = True Then
                myReportName = GetAuswertung("rap_ad4.rpt")
            End If
        ElseIf Me.cbProUebersichtJahr.Checked = True Then
            If Me.rbPro.Checked = True Then
                myReportName = GetAuswertung("rap_ad3Jahr.rpt")
            ElseIf rbProNr.Checked = True Then
                myReportName = GetAuswertung("rap_ad4Jahr.rpt")
            End If
        Else
            myReportName = GetAuswertung("rap_arb3.rpt")
        End If
        ' From here myDescription is reused as the fixed second title line.
        myDescription = "Auswertungen-Rapporte-Arbeitszeitkontrolle Detail"
        ' Only the detailed mode starts the criteria with the date range, placed before any
        ' department or extra filter text.
        If Me.cbProUebersicht.Checked = False And Me.cbProUebersichtJahr.Checked = False Then
            If myKriteriumHeader.Length > 0 Then
                myKriteriumHeader = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value & ", " & myKriteriumHeader
            Else
                myKriteriumHeader = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value
            End If
        End If
        ' Only one table was filled, so Tables(0) is that table. In the detailed mode zero rows
        ' also result when no selected employee has target data for the chosen GJahr, because that
        ' join is inner.
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten, keine SollZeit oder kein Geschäftsjahr zu den gewählten Kriterien vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If
        Dim myform As New frmAusRapArbDRpt
        myform.Text = "Auswertung: " & myReportName
        myform.DsAuswertung = ds
        myform.strBericht = myReportName
        myform.strZeile1 = myDescrHeader
        myform.strZeile2 = myDescription
        myform.strZeile3 = myKriteriumHeader
        ' Overview modes pass the first of the chosen month as both dates in day.month.year text;
        ' month 4 gives '01.4.' followed by the year, with no leading zero on the month.
        If Me.cbProUebersicht.Checked = True Or Me.cbProUebersichtJahr.Checked = True Then
            myform.dtvonDatum = "01." & Me.uneMonat.Value & "." & Me.uneJahr.Value
            myform.dtbisDatum = "01." & Me.uneMonat.Value & "." & Me.uneJahr.Value
        Else
            myform.dtvonDatum = dtpVonDat.Value
            myform.dtbisDatum = dtpBisDat.Value
        End If

        ' strProjekt tells the report form which kind of run this is: "1" for either overview, "0"
        ' for the detailed mode.
        If Me.cbProUebersicht.Checked = True Or Me.cbProUebersichtJahr.Checked = True Then
            myform.strProjekt = "1"
        Else
            myform.strProjekt = "0"
        End If
        myform.intMonat = Me.uneMonat.Value
        myform.intJahr = Me.uneJahr.Value

        ' Code labels are read again on every run just before being passed on, and each label is
        ' cut to its first 20 characters by Mid.
        Call GetLeistungenCode()
        myform.INV1 = Mid(INV1, 1, 20)
        myform.INV2 = Mid(INV2, 1, 20)
        myform.INV3 = Mid(INV3, 1, 20)
        myform.INV4 = Mid(INV4, 1, 20)
        myform.INV5 = Mid(INV5, 1, 20)
        myform.INVCode2 = INVCode2
        myform.INVCode3 = INVCode3
        myform.INVCode4 = INVCode4
        myform.INVCode5 = INVCode5
        myform.strKriterien = myKriteriumHeader
        ' Both paths set bolDirekt and then call Drucken; only the non-direct path resets the
        ' cursor and shows the report form.
        If cbDirekt.Checked = True Then
            myform.bolDirekt = True
            myform.Drucken()
        Else
            myform.bolDirekt = False
            myform.Drucken()
            Cursor.Current = Cursors.Default
            myform.Show()
        End If
        myDataAdapter.Dispose()
        myCommand.Dispose()
        sqlConn1.Close()
    End Sub
    ''' <summary>
    ''' Reads up to five service codes of at least 900000 in ascending order. Code 900000 goes to
    ''' INV1; every other row fills the next slot from 2 to 5. Example: codes 900000, 900100 and
    ''' 900200 give INV1, INV2 with INVCode2 900100 and INV3 with INVCode3 900200, while INV4 and
    ''' INV5 keep what they held. Without 900000 the fifth row reaches position 6, which no Case
    ''' matches, so it is dropped.
    ''' </summary>
    Sub GetLeistungenCode()
        Dim sqlString As String
        Dim position As Integer = 2
        Dim myCommand As New SqlCommand
        Dim myReader As SqlDataReader
        Dim sqlConn1 As New SqlConnection()
        sqlConn1.ConnectionString = myConnectionString
        sqlConn1.Open()
        sqlString = "Select top 5 LeistungenCode, Bezeichnung From mLeistungen where LeistungenCode >= 900000 order by LeistungenCode"
        Try
            myCommand.CommandText = sqlString
            myCommand.Connection = sqlConn1
            myCommand.CommandType = CommandType.Text
            myReader = myCommand.ExecuteReader()
            Do While myReader.Read()
                If myReader("LeistungenCode") = 900000 Then
                    INV1 = myReader("Bezeichnung")
                Else
                    Select Case position
                        Case 2
                            INV2 = myReader("Bezeichnung")
                            INVCode2 = myReader("LeistungenCode")
                        Case 3
                            INV3 = myReader("Bezeichnung")
                            INVCode3 = myReader("LeistungenCode")
                        Case 4
                            INV4 = myReader("Bezeichnung")
                            INVCode4 = myReader("LeistungenCode")
                        Case 5
                            INV5 = myReader("Bezeichnung")
                            INVCode5 = myReader("LeistungenCode")
                    End Select
                    position = position + 1
                End If
            Loop
            myCommand.Dispose()
            myReader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Leistungscodes: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        Finally
            ' The connection is closed here on both the normal and the error path, including the
            ' Exit Sub in the Catch block.
            sqlConn1.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The other box is cleared only when the user checks this one while it has focus, so values
    ''' set during Load do not reset each other. The layout is adjusted in every case.
    ''' </summary>
    Private Sub cbProUebersicht_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbProUebersicht.CheckedChanged
        If Me.cbProUebersicht.Checked = True And Me.cbProUebersicht.Focused Then
            Me.cbProUebersichtJahr.Checked = False
        End If
        Call AnzeigeAnpassen()
    End Sub
    Private Sub cbProUebersichtJahr_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbProUebersichtJahr.CheckedChanged
        If Me.cbProUebersichtJahr.Checked = True And Me.cbProUebersichtJahr.Focused Then
            Me.cbProUebersicht.Checked = False
        End If
        Call AnzeigeAnpassen()
    End Sub
    ''' <summary>
    ''' A click on the year box refreshes the layout once more, in addition to its CheckedChanged
    ''' handler.
    ''' </summary>
    Private Sub _CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbProUebersichtJahr.Click
        Call AnzeigeAnpassen()
    End Sub

    Private Sub cmbVonMit_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
    End Sub
    ''' <summary>
    ''' Fills the printer combo and selects the printer kept in the shared printer setting. With no
    ''' setting yet, the system default printer is taken.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim PrinterName As String
        Dim i As Int32
        Dim PrintDoc As New System.Drawing.Printing.PrintDocument
        If gDruckerSIEMI = "" Then gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
        ComboInstalledPrinters.Items.Clear()
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            PrinterName = PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(PrinterName)
            If PrinterName = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i
        Next
        ' If the saved printer is no longer installed, the setting falls back to the default
        ' printer and the list is rebuilt; if that one is not found either, the first entry is
        ' selected.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                PrinterName = PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(PrinterName)
                If PrinterName = gDruckerSIEMI Then ComboInstalledPrinters.SelectedIndex = i
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Every selection change writes the trimmed combo text into the shared printer setting, which
    ''' PopulateInstalledPrintersCombo selects again the next time it runs.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim()
    End Sub
    ''' <summary>
    ''' Records the TabIndex of the control just left; sender is late bound, so every control
    ''' handled here needs a TabIndex property.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Leave, cbProUebersicht.Leave, cbProUebersicht.Leave, gbSort.Leave, cbProUebersichtJahr.Leave, cbDirekt.Leave
        intLastField = sender.TabIndex
    End Sub
    ''' <summary>
    ''' Entering a date field selects the two day characters. The positions used by these handlers
    ''' assume the day at 0–1, the month at 3–4 and the year at 6–9, as in a dd.mm.yyyy text.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' A value that IsDate rejects is reset to gBeginnGeschaeftsJahr, focus returns to the field
    ''' and a beep sounds.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Keeps the selection on a whole date segment. Left at the start wraps to the year; Right at
    ''' the end (10) wraps to the day. For other keys, with the caret at 2 after typing the day and
    ''' a numeric first character, the selection moves to the month; at 5 it moves to the year after
    ''' checking the fourth character.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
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
    ''' <summary>
    ''' The selection is moved only when intLastField holds another control's index; afterwards it
    ''' records this field, so later clicks inside keep the caret where the user put it. Caret 0 to
    ''' 2 selects the day, 3 to 4 the month, 5 or more the year.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> Me.dtpVonDat.TabIndex Then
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
            intLastField = Me.dtpVonDat.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Same selection on entry as dtpVonDat_Enter.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' Same check as dtpVonDat_Leave, except that an invalid value is reset to today.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = DateTime.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the bis field.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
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
    ''' <summary>
    ''' Same click snapping as dtpVonDat_MouseClick, tracked through the same intLastField.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> Me.dtpBisDat.TabIndex Then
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
            intLastField = Me.dtpBisDat.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Empty text with a filled list shows a message and falls back to the first employee. Text
    ''' that matches no entry shows a message but is kept. A match is replaced by the entry's
    ''' DisplayText, so the text equals the list entry exactly.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Empty bis text falls back to the von employee's index, which gives a range of one person.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Non-empty text that matches no entry shows a message and returns focus; empty text is
    ''' accepted and reaches the detailed query as an empty GJahr.
    ''' </summary>
    Private Sub cmbGJahr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGJahr.Leave
        If cmbGJahr.Text.Trim.Length > 0 Then
            If cmbGJahr.SelectedIndex < 0 Then
                If cmbGJahr.Items.Count >= 0 Then
                    MsgBox("Geschäftsjahr nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbGJahr.Focus()
                End If
            Else
                cmbGJahr.Text = cmbGJahr.Items(cmbGJahr.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same check for the department; empty text is accepted and means no department filter in
    ''' btnOK_Click.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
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
    ''' Empty printer text rebuilds the list, which selects the shared printer or the default again.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            Call PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    ComboInstalledPrinters.Focus()
                End If
            Else
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Selects the whole text on entering edit mode so typing replaces it; sender is late bound to
    ''' whichever editor raised the event.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbGJahr.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, uneJahr.AfterEnterEditMode, uneMonat.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    ''' <summary>
    ''' Only while the user works in the von combo does bis follow it, so the range stays one person
    ''' until bis is changed on its own.
    ''' </summary>
    Private Sub cmbVonMit_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbVonMit.SelectionChanged
        If cmbVonMit.Focused Then
            cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
        End If
    End Sub
    ''' <summary>
    ''' Three layouts, tested in this order: the month overview shows the sort group plus year and
    ''' month; the year overview shows the sort group and the year only; otherwise the date range
    ''' and the GJahr combo are shown and the sort group is hidden. The month box takes precedence
    ''' when both are checked, matching the branch order in btnOK_Click.
    ''' </summary>
    Private Sub AnzeigeAnpassen()
        If Me.cbProUebersicht.Checked = True Then
            Me.gbSort.Visible = True
            Me.rbPro.Visible = True
            Me.rbProNr.Visible = True
            Me.cmbGJahr.Visible = False
            Me.lblGJahr.Visible = False
            Me.lblZeitbereich.Text = "Auswertungsjahr"
            Me.lblBis.Text = "Monat"
            Me.lblBis.Visible = True
            Me.uneJahr.Visible = True
            Me.uneMonat.Visible = True
            Me.dtpVonDat.Visible = False
            Me.dtpBisDat.Visible = False
        ElseIf Me.cbProUebersichtJahr.Checked = True Then
            Me.gbSort.Visible = True
            Me.rbPro.Visible = True
            Me.rbProNr.Visible = True
            Me.cmbGJahr.Visible = False
            Me.lblGJahr.Visible = False
            Me.lblZeitbereich.Text = "Auswertungsjahr"
            Me.lblBis.Text = ""
            Me.lblBis.Visible = False
            Me.uneJahr.Visible = True
            Me.uneMonat.Visible = False
            Me.dtpVonDat.Visible = False
            Me.dtpBisDat.Visible = False
        Else
            Me.gbSort.Visible = False
            Me.rbPro.Visible = False
            Me.rbProNr.Visible = False
            Me.cmbGJahr.Visible = True
            Me.lblGJahr.Visible = True
            Me.lblZeitbereich.Text = "Zeitbereich"
            Me.lblBis.Text = "bis"
            Me.lblBis.Visible = True
            Me.dtpVonDat.Visible = True
            Me.dtpBisDat.Visible = True
            Me.uneJahr.Visible = False
            Me.uneMonat.Visible = False
        End If
    End Sub

End Class
