' Lets the user pick an employee range, a department, a date range, one of seven report kinds and
' a printer, then builds a SQL query and hands the filled DataSet to frmAusRapArbURpt. On load,
' the printer, employee, department and business-year combos are filled from PrinterSettings and
' the database. The last report kind is restored from the current user's
' AuswertungenArbeitsstatistikUebersicht registry subkey, and closing writes it back as a number
' from 1 to 7. btnOK_Click first turns the selected short codes into a comma list of MitarbeiterId
' values, then appends joins and filters that depend on the checked radio button. The Enter, KeyUp
' and MouseClick handlers of the two date fields keep the text selection on one date part, and
' intLastField tells them whether focus just arrived from another control.
Imports System.Drawing.Printing
Imports Microsoft.Win32
Public Class frmAusRapArbU
    ''' <summary>
    ''' Shared by the populate methods. btnOK_Click declares a local of the same name, which hides
    ''' this field inside that method.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' The Leave handlers store the sender's TabIndex here. The date MouseClick handlers compare it
    ''' with 2 and 3 and then set it to that value, so only the first click after a Leave snaps the
    ''' selection to a date part.
    ''' </summary>
    Dim intLastField As Integer = 0

    Private Sub frmAusRapArbU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateInstalledPrintersCombo()
        ' The stored choice is read only when funcRegistry returns True for this subkey and value
        ' name; otherwise control falls through to Standard and Alle is checked.
        If funcRegistry("CurrentUser", "AuswertungenArbeitsstatistikUebersicht", "Leistungen", "IXRERA") Then
            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikUebersicht", True)
            ' From here on, any runtime error jumps to Standard. Examples are a Nothing key from
            ' OpenSubKey or a value that CShort cannot convert. A number outside 1 to 7 matches no
            ' Case and leaves the radio buttons as designed.
            On Error GoTo Standard
            Select Case CShort(key.GetValue("Leistungen"))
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
                Case 6
                    rbSollzeit.Checked = True
                Case 7
                    rbMonat.Checked = True
            End Select
            ' Skips the Standard label so a restored choice is not overwritten with Alle.
            GoTo Weiter
        End If
Standard:
        rbAlle.Checked = True
Weiter:
        ' The business-year controls matter only for Sollzeit, whose query filters on SI.GJahr.
        ' on_click_rb applies the same rule on every radio click.
        If rbSollzeit.Checked = True Then
            lblGJahr.Visible = True
            cmbGJahr.Visible = True
        Else
            lblGJahr.Visible = False
            cmbGJahr.Visible = False
        End If

        ' The default range runs from gBeginnGeschaeftsJahr to today. The two date Leave handlers
        ' fall back to these same values.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
        PopulateMitarbeiter()
        PopulateAbteilungen()
        PopulateGJahr()
        cmbVonMit.Focus()

    End Sub

    ''' <summary>
    ''' Maps the checked radio button back to the 1 to 7 numbering that Load reads. If none is
    ''' checked, wert stays 0, which matches no Case on the next load. The key is opened with write
    ''' access (True) because SetValue needs it.
    ''' </summary>
    Private Sub frmAusRapArbU_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim wert As Integer
        If rbAlle.Checked Then
            wert = 1
        ElseIf rbOffene.Checked Then
            wert = 2
        ElseIf rbFakturierte.Checked Then
            wert = 3
        ElseIf rbAufgaben.Checked Then
            wert = 4
        ElseIf rbBudget.Checked Then
            wert = 5
        ElseIf rbSollzeit.Checked Then
            wert = 6
        ElseIf rbMonat.Checked Then
            wert = 7
        End If
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikUebersicht", True)
        key.SetValue("Leistungen", wert)
    End Sub

    ''' <summary>
    ''' Both employee combos receive the same short codes in ascending order, so index 0 holds the
    ''' lowest code and the last index the highest. btnOK_Click relies on this order for its range
    ''' query and for its restricted-selection check. With gEigeneDaten set, only rows whose trimmed
    ''' code equals gKurzz are added.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        ' Liest die Mitarbeiter aus der Datenbank
        ' VON und BIS Mitarbeiter ausfüllen
        If myDatabase = "MSSQL" Then
            Dim cnDB As New SQLClient.SQLConnection
            Dim cmdDB As New SQLClient.SQLCommand
            Dim drDB As SQLClient.SQLDataReader
            sqlString = "SELECT Kurzzeichen from mMitarbeiter " _
                      & "where FirmaId = " & gFirma
            sqlString += " ORDER BY Kurzzeichen"
            cnDB.ConnectionString = myConnectionString
            cnDB.Open()
            Try
                With cmdDB
                    .Connection = cnDB
                    .CommandText = sqlString
                    drDB = cmdDB.ExecuteReader
                End With
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                Do While drDB.Read
                    If gEigeneDaten Then
                        ' The database value is trimmed only for the comparison and added
                        ' untrimmed. btnOK_Click trims the combo text before using it as a
                        ' parameter.
                        If drDB.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(drDB.GetString(0))
                            cmbBisMit.Items.Add(drDB.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(drDB.GetString(0))
                        cmbBisMit.Items.Add(drDB.GetString(0))
                    End If
                Loop
                drDB.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Runs after both a successful read and a caught error, because the Catch only shows
            ' the message.
            cnDB.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
        ' Preselects the full range: the first code as the from-value and the last code as the
        ' to-value. An empty list, as on the Pervasive branch, leaves both combos unselected.
        If cmbVonMit.Items.Count > 0 Then
            cmbVonMit.SelectedIndex = 0
            cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Department names are loaded for the current gFirma in database order. NULL names are
    ''' skipped.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        ' Liest die Abteilungen aus der Datenbank
        If myDatabase = "MSSQL" Then
            Dim cnDB As New SQLClient.SQLConnection
            Dim cmdDB As New SQLClient.SQLCommand
            Dim drDB As SQLClient.SQLDataReader
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            cnDB.ConnectionString = myConnectionString
            cnDB.Open()
            Try
                With cmdDB
                    .Connection = cnDB
                    .CommandText = sqlString
                    drDB = cmdDB.ExecuteReader
                End With
                cmbAbteilung.Items.Clear()
                ' The leading empty entry means no department filter. btnOK_Click turns empty
                ' trimmed text into AbteilungId 0 and then adds no department condition.
                cmbAbteilung.Items.Add("")
                Do While drDB.Read
                    If Not drDB.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(drDB.GetString(0))
                    End If
                Loop
                drDB.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            cnDB.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the query in a fixed order: the month list for Sollzeit, the employee IDs of the
    ''' selected range, the department ID, then a SELECT whose columns and joins depend on the
    ''' report kind, and finally the FakturenArt and GJahr filters. The connection opened for the
    ''' employee lookup is reused for the main query and closed before each later exit.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sqlString As String
        Dim reportName As String
        Dim reportTitle1 As String
        Dim reportName1 As String
        Dim strZeitbereich As String
        Dim strMonate As String = ""
        Dim strDaten As String = ""
        Dim intMon1, intMon2, int1 As Integer
        Dim strMitarbeiterId As String
        Dim cmdDB As SQLClient.SQLCommand
        Dim drDB As SQLClient.SQLDataReader
        Dim intAbteilungId As Integer
        Dim strBericht As String

        ' Only the preview branch at the end sets the cursor back to Default.
        Cursor.Current = Cursors.AppStarting

        Dim adapter As New SqlClient.SqlDataAdapter
        Dim ds As New DataSet
        Dim cn As New SqlClient.SqlConnection
        If rbSollzeit.Checked Then
            If cmbGJahr.Text.Trim.Length = 0 Then
                MsgBox("Bitte zuerst Geschäftsjahr wählen!", MsgBoxStyle.Information, "NORRATIA")
                Return
            End If
            ' Builds a comma list of month numbers from the from-month to the to-month, wrapping
            ' past December. For example, 10 and 3 give 10,11,12,1,2,3, and 4 and 6 give 4,5,6.
            ' Only the month parts are used, so each month appears at most once even when the
            ' range spans more than a year.
            intMon1 = Month(dtpVonDat.Value)
            intMon2 = Month(dtpBisDat.Value)
            If intMon1 > intMon2 Then
                For int1 = intMon1 To 12
                    strMonate = strMonate & int1 & ","
                Next
                For int1 = 1 To intMon2
                    strMonate = strMonate & int1 & ","
                Next
            Else
                For int1 = intMon1 To intMon2
                    strMonate = strMonate & int1 & ","
                Next
            End If
            ' Removes the trailing comma that the loops leave behind. The list goes to the report
            ' form as strMonate.
            If strMonate.Trim.Length > 0 Then strMonate = Mid(strMonate, 1, strMonate.Length - 1)
        End If

        ' Select Mitarbeiter Id
        cn.ConnectionString = myConnectionString
        cn.Open()
        cmdDB = New SqlClient.SqlCommand
        ' Kurzzeichen is compared as a range, so every employee whose code sorts between the
        ' from-code and the to-code is included, not only the two selected ones.
        sqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
        sqlString = sqlString & " WHERE Kurzzeichen >= @VonMit AND "
        sqlString = sqlString & " Kurzzeichen <= @BisMit AND FirmaId = @FirmaId"
        Try
            With cmdDB
                .CommandText = sqlString
                .Connection = cn
                .CommandType = CommandType.Text
                .Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
                .Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
                .Parameters.AddWithValue("@FirmaId", gFirma)
                drDB = cmdDB.ExecuteReader
            End With
            strMitarbeiterId = ""
            ' Collects IDs as, for example, 5,9,12, with a trailing comma that Strings.Left then
            ' cuts off. When no employee matches, the string is empty and Strings.Left gets length
            ' -1. It raises an ArgumentException, which the Catch reports before it closes the
            ' connection and leaves.
            Do While drDB.Read
                If Not drDB.IsDBNull(0) Then
                    strMitarbeiterId = strMitarbeiterId & drDB.GetInt32(0) & ","
                End If
            Loop
            strMitarbeiterId = Strings.Left(strMitarbeiterId, strMitarbeiterId.Length - 1)
            cmdDB.Dispose()
            drDB.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            cn.Close()
            Exit Sub
        End Try

        ' The selection counts as restricted unless the from-value is the first item and the
        ' to-value is the last, the full range that PopulateMitarbeiter preselects. strDaten
        ' collects the criteria text for the report: the first entry starts with "Auswahl: ",
        ' later ones follow after a comma.
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> cmbBisMit.Items.Count - 1 Then
            If strDaten.Length > 0 Then
                strDaten = strDaten & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strDaten = strDaten & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        ' AbteilungId auslesen, wenn eine Abteilung angewählt ist
        If cmbAbteilung.Text.Trim.Length > 0 Then
            ' AbteilungIdLesen receives the trimmed department name. Any result of 0 or less, like
            ' the empty selection, adds no department condition below.
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text.Trim)
        Else
            intAbteilungId = 0
        End If

        ' Monat reads single report rows with date, quantity, employee name and a computed month
        ' column. mLeistungen is joined so that the service-code filter further down can refer to
        ' it.
        If rbMonat.Checked Then
            sqlString = "Select mMitarbeiter.Kurzzeichen, " _
                      & "mRapporte.RapporteDatum, " _
                      & "mRapporte.Anzahl, " _
                      & "mAdressen.Name, " _
                      & "mAdressen.VorName, " _
                      & "month(mRapporte.RapporteDatum) as Monat "
            sqlString = sqlString & "From mRapporte INNER Join mMitarbeiter On mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId "
            sqlString = sqlString & "INNER Join mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId "
            sqlString = sqlString & "INNER Join mAdressen On mMitarbeiter.AdressenId = mAdressen.AdressenId "
        Else
            ' Every other kind reads per-row amount, quantity, factor, service code, ProAnzahl and
            ' Rabatt together with the employee's short code and ID.
            sqlString = "Select mMitarbeiter.Kurzzeichen, " _
                      & "mRapporte.MitarbeiterId, " _
                      & "mRapporte.AnsatzBetrag, " _
                      & "mRapporte.Anzahl, " _
                      & "mRapporte.LeistungenFaktor, " _
                      & "mLeistungen.LeistungenCode, " _
                      & "mRapporte.RapporteId, " _
                      & "mRapporte.ProAnzahl, " _
                      & "mRapporte.Rabatt "
            ' Sollzeit adds the employee's SollIst columns and the twelve SollZeit month columns.
            ' The parenthesis opened after FROM is closed after the outer joins, so the clause
            ' stays balanced.
            If rbSollzeit.Checked Then
                sqlString = sqlString & ", SI.Anstellung1, SI.Anstellung2, SI.Anstellung3, SI.Anstellung4, SI.Anstellung5, SI.Anstellung6, SI.Anstellung7, SI.Anstellung8, SI.Anstellung9, SI.Anstellung10, SI.Anstellung11, SI.Anstellung12, SI.Anstellung, SI.Ferien, SI.FerienVJ, SI.Vorjahr, SI.Frei1, SI.Frei2 "
                sqlString = sqlString & ", SZ.Month1, SZ.Month2, SZ.Month3, SZ.Month4 , SZ.Month5, SZ.Month6 , SZ.Month7, SZ.Month8 , SZ.Month9, SZ.Month10 , SZ.Month11, SZ.Month12  "
                sqlString = sqlString & " FROM ("
            Else
                sqlString = sqlString & "FROM "
            End If
            ' The joins are nested as ((mRapporte with mLeistungen) with mMitarbeiter). Sollzeit
            ' wraps this in one more pair of parentheses.
            sqlString = sqlString & "((mRapporte INNER JOIN mLeistungen On mRapporte.LeistungenId = mLeistungen.LeistungenId) "
            sqlString = sqlString & "INNER JOIN mMitarbeiter On mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
            If rbSollzeit.Checked Then
                ' The outer joins keep report rows of employees without SollIst data. The later
                ' SI.GJahr = @GJahr condition drops such rows again, because a NULL GJahr never
                ' equals the parameter.
                sqlString = sqlString & " LEFT OUTER JOIN mMitarbeiterSollIst As SI On mMitarbeiter.MitarbeiterId = SI.MitarbeiterId left outer join mSollZeit As SZ On SZ.SollZeitId = SI.SollZeitId)"
            End If
        End If
        ' Each branch ends in a space or a closing parenthesis, so WHERE can follow directly. The
        ' ID list is inserted as text and is never empty here, because an empty list already ended
        ' the method.
        sqlString = sqlString & "WHERE mRapporte.MitarbeiterId In (" & strMitarbeiterId & ") "
        If intAbteilungId > 0 Then
            ' The single department ID is placed in an IN list.
            sqlString = sqlString & "And mMitarbeiter.AbteilungId In " _
                      & "(" & intAbteilungId & ") "
            If strDaten.Length > 0 Then
                strDaten = strDaten & ", Abteilung= " & cmbAbteilung.Text
            Else
                strDaten = strDaten & "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        End If

        ' Both date bounds are inclusive and are passed as parameters.
        sqlString = sqlString & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
        If rbMonat.Checked Then
            ' Monat leaves out service codes from 400000 through 899999 and keeps those below and
            ' above.
            sqlString = sqlString & " And (mLeistungen.LeistungenCode < '400000' or mLeistungen.LeistungenCode > '899999')  "
        End If
        ' Each report kind selects its FakturenArt values. Alle, Sollzeit and Monat take '0' and
        ' '1', Offene takes '0', Fakturierte '1', Aufgaben '8' and Budget '9'. strBericht becomes
        ' the suffix of the report's first title line.
        If rbAlle.Checked Or rbSollzeit.Checked Or rbMonat.Checked Then
            sqlString = sqlString & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strBericht = ""
        ElseIf rbOffene.Checked Then
            sqlString = sqlString & " and mRapporte.FakturenArt = '0'"
            strBericht = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked Then
            sqlString = sqlString & " and mRapporte.FakturenArt = '1'"
            strBericht = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked Then
            sqlString = sqlString & " and mRapporte.FakturenArt = '8'"
            strBericht = " (Aufgaben)"
        ElseIf rbBudget.Checked Then
            sqlString = sqlString & " and mRapporte.FakturenArt = '9'"
            strBericht = " (Budget)"
        Else
            sqlString = sqlString & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strBericht = " (Rapporte)"
        End If
        If rbSollzeit.Checked Then
            sqlString = sqlString & " and SI.GJahr = @GJahr"
        End If
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = sqlString
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.Parameters.AddWithValue("@VonDat", dtpVonDat.Value)
        cmd.Parameters.AddWithValue("@BisDat", dtpBisDat.Value)
        If rbSollzeit.Checked Then
            ' The business year is passed as the combo text, which matches one of the distinct
            ' gJahr strings listed by PopulateGJahr.
            cmd.Parameters.AddWithValue("@GJahr", cmbGJahr.Text)
        End If
        Try
            adapter.SelectCommand = cmd
            ' Monat fills table AusRapArbU_Monat and every other kind fills JobSummaryPrintRpt.
            ' The DataSet holds only that one table, so the empty check below reads it as
            ' Tables(0).
            If rbMonat.Checked Then
                adapter.Fill(ds, "AusRapArbU_Monat")
            Else
                adapter.Fill(ds, "JobSummaryPrintRpt")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            cn.Close()
            Exit Sub
        End Try
        cn.Close()

        reportTitle1 = gFirmaName & strBericht
        reportName = ""
        ' Sollzeit uses rap_arb2.rpt, Monat uses rap_arb_u_monat.rpt and every other kind uses
        ' rap_arb1.rpt. GetAuswertung receives the file name, and its result is used for the
        ' window caption and for strBericht.
        If rbSollzeit.Checked Then
            reportName = GetAuswertung("rap_arb2.rpt")
            reportName1 = "Auswertungen-Rapporte-Arbeitszeitkontrolle Übersicht-Sollzeiten"
        ElseIf rbMonat.Checked Then
            reportName = GetAuswertung("rap_arb_u_monat.rpt")
            reportName1 = "Auswertungen-Rapporte-Arbeitszeitkontrolle Übersicht-Monat"
        Else
            reportName = GetAuswertung("rap_arb1.rpt")
            reportName1 = "Auswertungen-Rapporte-Arbeitszeitkontrolle Übersicht"
        End If
        ' The dates are turned into text with Visual Basic's default Date-to-String conversion, so
        ' the format follows the current culture.
        strZeitbereich = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        ' Checked after cn is already closed, so leaving here needs no further cleanup of the
        ' connection.
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If
        ' All report properties are set before Drucken is called, the same way in both branches
        ' below.
        Dim frmRapport As New frmAusRapArbURpt
        frmRapport.Text = "Auswertung: " & reportName
        frmRapport.DsAuswertung = ds
        frmRapport.strBericht = reportName
        frmRapport.strZeile1 = reportTitle1
        frmRapport.strZeile2 = reportName1
        frmRapport.strZeile3 = strZeitbereich
        frmRapport.strMonate = strMonate
        frmRapport.strKriterien = strDaten
        frmRapport.strWaehrung = gLeitWaehrung
        ' bolDirekt is the only difference before Drucken. The form is shown only when bolDirekt
        ' is False.
        If cbDirekt.Checked Then
            frmRapport.bolDirekt = True
            frmRapport.Drucken()
        Else
            frmRapport.bolDirekt = False
            frmRapport.Drucken()
            Cursor.Current = Cursors.Default
            frmRapport.Show()
        End If

        adapter.Dispose()
        cmd.Dispose()
        cn.Close()

    End Sub

    ''' <summary>
    ''' Picks the printer in three steps: the stored gDruckerNORRATIA, then the default printer of a
    ''' new PrintDocument's PrinterSettings, and then the first installed printer. An empty
    ''' gDruckerNORRATIA is first set to that default, so in that case the first loop already finds
    ''' it.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will be used to provide the display string.
        Dim i As Integer
        Dim pkInstalledPrinters As String

        Dim km As New PrintDocument() ' Temporary Drucker bekommen

        ComboInstalledPrinters.Items.Clear()
        If gDruckerNORRATIA = "" Then gDruckerNORRATIA = km.PrinterSettings.PrinterName ' Default einsetzen

        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            pkInstalledPrinters = PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(pkInstalledPrinters)

            ' Matches the full printer name as listed by InstalledPrinters.
            If pkInstalledPrinters = gDruckerNORRATIA Then
                ComboInstalledPrinters.SelectedIndex = i ' Vordefinierter Drucker anzeigen
            End If
        Next

        ' Reached when the stored name is not among the installed printers. The shared variable is
        ' then overwritten with the default printer's name.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ' Kein Default-Drucker oder gelöscht
            gDruckerNORRATIA = km.PrinterSettings.PrinterName ' Default einsetzen
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                pkInstalledPrinters = PrinterSettings.InstalledPrinters.Item(i)

                If pkInstalledPrinters = gDruckerNORRATIA Then
                    ComboInstalledPrinters.SelectedIndex = i ' Windows Default-Drucker anzeigen
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0 ' Ging echt gründlich schief !
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the distinct gJahr values that have SollIst rows for gFirma whose SollZeit has Status
    ''' '0', newest first, after a leading empty entry.
    ''' </summary>
    Private Sub PopulateGJahr()
        'Combo Geschäftsjahr abfüllen. Das ist der Geschäftsjahresnahme den Admin uns beim Eröffnungsbuchungt gegeben hat.
        If myDatabase = "MSSQL" Then
            Dim cnDB As New SQLClient.SQLConnection
            Dim cmdDB As New SQLClient.SQLCommand
            Dim drDB As SQLClient.SQLDataReader
            sqlString = "Select distinct gJahr " _
                        & "from mMitarbeiterSollist " _
                        & "inner join mSollZeit on mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId " _
                        & "where mMitarbeiterSollIst.FirmaId = " & gFirma & " and mSollZeit.Status='0' " _
                        & "Order By gJahr desc"
            cnDB.ConnectionString = myConnectionString
            cnDB.Open()
            Try
                With cmdDB
                    .Connection = cnDB
                    .CommandText = sqlString
                    drDB = cmdDB.ExecuteReader
                End With
                cmbGJahr.Items.Clear()
                cmbGJahr.Items.Add("")
                Do While drDB.Read
                    If Not drDB.IsDBNull(0) Then
                        ' GetString needs gJahr to be a character column. Any other type raises an
                        ' exception, which the Catch reports.
                        cmbGJahr.Items.Add(drDB.GetString(0))
                    End If
                Loop
                drDB.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            cnDB.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
        ' The first item is the empty entry, and the years are sorted descending. Index 1 is
        ' therefore the newest year. The Else branch runs only when no year was added, e.g. on a
        ' non-MSSQL database, and then offers the current year.
        If cmbGJahr.Items.Count > 1 Then
            cmbGJahr.SelectedIndex = 1
        Else
            cmbGJahr.Items.Add(CStr(Year(Date.Today)))
            cmbGJahr.SelectedIndex = cmbGJahr.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Stores the choice in the shared gDruckerNORRATIA so that other reports preselect the same
    ''' printer.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        'Neue Druckerauswahl abspeichern für Auswertungen
        gDruckerNORRATIA = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Stores cbDirekt's TabIndex, so a following click into a date field is treated as the first
    ''' click.
    ''' </summary>
    Private Sub on_Leave(sender As Object, e As EventArgs) Handles cbDirekt.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Entering selects the first two-character part of the date text.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' If Value is not a date, it falls back to gBeginnGeschaeftsJahr, focus returns to the field
    ''' and a beep sounds.
    ''' </summary>
    Private Sub dtpVonDat_Leave(sender As Object, e As EventArgs) Handles dtpVonDat.Leave
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Keeps the selection on one of three parts: offset 0 with length 2, offset 3 with length 2,
    ''' and offset 6 with length 4. Left at offset 0 wraps to the last part, and Right at offset 10
    ''' wraps to the first. For other keys, a caret at 2 jumps to the second part once the first
    ''' character is a digit, and a caret at 5 jumps to the third part once character 4 (1-based) is
    ''' a digit.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpVonDat.KeyUp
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
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            Else
                If dtpVonDat.SelectionStart = 3 Then
                    dtpVonDat.SelectionLength = 2
                ElseIf dtpVonDat.SelectionStart = 5 Then
                    If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                        dtpVonDat.SelectionStart = 6
                        dtpVonDat.SelectionLength = 4
                    End If
                ElseIf dtpVonDat.SelectionStart = 6 Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps the click offset to a part: 0 to 2 select the first part, 3 and 4 the second, and 5 or
    ''' more the third. Offset 2 is caught by the first test. This runs only while intLastField is
    ''' not 2; setting it to 2 leaves later clicks where they land until a Leave handler stores
    ''' another TabIndex.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> 2 Then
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
            intLastField = 2
        End If
    End Sub

    ''' <summary>
    ''' Works like dtpVonDat_Enter and selects the first two-character part.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Works like dtpVonDat_Leave, but the fallback is today's date.
    ''' </summary>
    Private Sub dtpBisDat_Leave(sender As Object, e As EventArgs) Handles dtpBisDat.Leave
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same part navigation as dtpVonDat_KeyUp: parts at offsets 0, 3 and 6, with wrapping at
    ''' offsets 0 and 10.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpBisDat.KeyUp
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
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            Else
                If dtpBisDat.SelectionStart = 3 Then
                    dtpBisDat.SelectionLength = 2
                ElseIf dtpBisDat.SelectionStart = 5 Then
                    If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                        dtpBisDat.SelectionStart = 6
                        dtpBisDat.SelectionLength = 4
                    End If
                ElseIf dtpBisDat.SelectionStart = 6 Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mapping as dtpVonDat_MouseClick, but with 3 as the marker, so the two date fields do
    ''' not block each other's first click.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> 3 Then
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
            intLastField = 3
        End If
    End Sub

    ''' <summary>
    ''' sender is accessed late-bound, so one handler serves all four combos. Selecting the whole
    ''' text lets typing replace the current entry.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles cmbAbteilung.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' Empty text with items present reselects the first code. Text that matches no item leaves
    ''' SelectedIndex at -1 and only shows a message. A match rewrites the text with the item's
    ''' DisplayText, which btnOK_Click later reads through Text.
    ''' </summary>
    Private Sub cmbVonMit_Leave(sender As Object, e As EventArgs) Handles cmbVonMit.Leave
        ' Zuerst schauen ob wirklich etwas eingetragen ist
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonMit.SelectedIndex = 0
            End If
        ElseIf cmbVonMit.SelectedIndex < 0 Then
            MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
        Else
            cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
            cmbVonMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisMit_Leave(sender As Object, e As EventArgs) Handles cmbBisMit.Leave
        ' Zuerst schauen ob wirklich etwas eingetragen ist
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "NORRATIA")
                ' An empty to-field falls back to the from-field's index, which gives a range of
                ' one employee.
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        ElseIf cmbBisMit.SelectedIndex < 0 Then
            MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
        Else
            cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
            cmbBisMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text is accepted and means all departments. Text that matches no entry shows a message
    ''' and moves focus back to the combo.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(sender As Object, e As EventArgs) Handles cmbAbteilung.Leave
        ' Zuerst schauen ob wirklich etwas eingetragen ist
        'Wenn etwas eingetragen ist, ob es der Gesuchte ist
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
    ''' Empty printer text refills the list and reselects through PopulateInstalledPrintersCombo
    ''' instead of showing an error.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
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

    ''' <summary>
    ''' Empty text passes here, but btnOK_Click rejects it when Sollzeit is checked.
    ''' </summary>
    Private Sub cmbGJahr_Leave(sender As Object, e As EventArgs) Handles cmbGJahr.Leave
        ' Zuerst schauen ob wirklich etwas eingetragen ist
        'Wenn etwas eingetragen ist, ob es der Gesuchte ist
        If cmbGJahr.Text.Trim.Length > 0 Then
            If cmbGJahr.SelectedIndex < 0 Then
                If cmbGJahr.Items.Count >= 0 Then
                    MsgBox("Geschäftsjahr nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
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
    ''' One Click handler for all seven radio buttons, so the business-year controls follow every
    ''' change of report kind.
    ''' </summary>
    Private Sub on_click_rb(sender As Object, e As EventArgs) Handles rbSollzeit.Click, rbMonat.Click, rbBudget.Click, rbAufgaben.Click, rbFakturierte.Click, rbOffene.Click, rbAlle.Click
        If rbSollzeit.Checked = True Then
            lblGJahr.Visible = True
            cmbGJahr.Visible = True
        Else
            lblGJahr.Visible = False
            cmbGJahr.Visible = False
        End If
    End Sub

End Class
