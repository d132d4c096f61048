' Computes and shows an employee's yearly time and vacation balance on the report overview form,
' and resets the form's report entry fields. BerechneSaldoFerien reads the target-time and
' vacation figures for the fiscal year in cmbGJahr and sums booked hours from mrapporte joined to
' mLeistungen. It writes the results for hours worked, target time, overtime and vacation balance
' into the lblText labels. PopulateGJahr fills cmbGJahr with the employee's years, newest first,
' and changing that combo reruns the calculation only while the second tab is selected. All
' queries filter on the form's intMitarbeiterId and connect through myConnectionString.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.VisualBasic

Imports System.ArgumentNullException
Imports System.Data.SqlClient

Imports GemBox.Document
Imports GemBox.Document.Tables


Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports System.Text
Imports Infragistics.Win.UltraWinGrid


Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens one connection and runs up to five queries on it in a fixed order: target data, the
    ''' report or date-range total, the year-to-date total, then vacation taken. Every later label
    ''' depends on DatumVon, Datumbis and iAnzahlMonate, which are worked out first from dtpBisDat
    ''' alone.
    ''' </summary>
    Private Sub BerechneSaldoFerien()

        Dim sSQL As String
        Dim dblTotArbeitszeit As Double
        Dim dblSollzeit As Double
        Dim dblSollzeitTot As Double
        Dim dblFerien As Double
        Dim dblFerienVorjahr As Double
        Dim dblVorjahr As Double
        Dim dblFerienBezogen As Double
        Dim i As Integer
        ' Index 0 to 11 stands for January to December; both arrays are zeroed below, so months
        ' with NULL columns add nothing to the target time.
        Dim dblAnstellung(11) As Double
        Dim dblSollMonatszeit(11) As Double

        Dim sSollzeit As New Double
        Dim intRapportNr As Integer

        Dim iJahr As Integer
        Dim dtpDate1 As Date
        Dim dtpDate2 As Date
        Dim iMonatMitarbeiterEintritt As Short
        Dim iMonatAustritt As Short


        Dim iAnzahlMonate As Integer

        Dim DatumVon As Date
        Dim Datumbis As Date
        Dim sMonthVon As String = ""
        Dim sMonthbis As String = ""

        iJahr = Year(dtpVonDat.Value)

        For i = 0 To 11
            dblSollMonatszeit(i) = 0
            dblAnstellung(i) = 0
        Next i

        ' An intRapportNr of 0 later selects the date-range query instead of the report-number
        ' query.
        If RBZeitbereich.Checked = True Then
            intRapportNr = 0
        Else
            intRapportNr = uneRapNr1.Value
        End If


        ' The year range always starts on 1 January of the end date's year; converting the string
        ' to Date relies on the current culture reading day.month.year.
        DatumVon = "01.01." & Year(dtpBisDat.Value) ' Beginn Kalenderjahr nicht Beginn Anstellung im Jahr, dies wird später richtiggestellt
        Datumbis = DateAdd(DateInterval.Day, -1, dtpBisDat.Value) ' Datum rückwärts gerechnet für Vergleich

        ' December is handled on its own because month plus one would give month 13; here 1
        ' January of the next year is used instead.
        If Month(dtpBisDat.Value) = 12 Then
            Datumbis = "01.01." & Year(dtpBisDat.Value) + 1
        Else
            Datumbis = "01." & Month(dtpBisDat.Value) + 1 & "." & Year(dtpBisDat.Value) ' Datum vorwärts gerechnet nächster Monat
        End If

        ' Stepping back one day from the first of the next month gives that month's last day, e.g.
        ' end date 15.03.2024 gives 01.04.2024, then 31.03.2024.
        Datumbis = DateAdd(DateInterval.Day, -1, Datumbis) ' Vortag letzter Monatstag, eigentlich Enddatum gesucht

        ' When the chosen end date is not a month end, the range ends at the last day of the
        ' previous month: for 15.03.2024 this gives 01.03.2024 minus one day, 29.02.2024, so only
        ' whole months are counted.
        If dtpBisDat.Value <> Datumbis Then ' Bisdatum nicht letzten Tag aufweisend
            If Month(dtpBisDat.Value) = 1 Then
                Datumbis = "31.01." & Year(dtpBisDat.Value)  'formatfehler
            Else
                Datumbis = "01." & Month(dtpBisDat.Value) & "." & Year(dtpBisDat.Value)
                Datumbis = DateAdd(DateInterval.Day, -1, Datumbis)
            End If  'lastday
        End If  'lastday

        'Monate Nr für Monatsvergleich gesetzt
        Dim iSMonth, iEMonth As Int16

        Dim iYears As Integer

        ' Counts calendar months from DatumVon to Datumbis inclusive; with DatumVon 01.01.2024 and
        ' Datumbis 29.02.2024 this gives 2 - 1 + 1 = 2 months.
        If Datumbis > DatumVon Then
            iYears = Year(Datumbis) - Year(DatumVon)

            If iYears < 2 Then
                iSMonth = Month(DatumVon)
                iEMonth = Month(Datumbis)
                If iEMonth >= iSMonth And Year(Datumbis) - Year(DatumVon) = 0 Then
                    iAnzahlMonate = iEMonth - iSMonth + 1
                Else
                    ' Used when the range crosses a year end, e.g. November to February gives 12 -
                    ' 11 + 2 + 1 = 4 months.
                    iAnzahlMonate = 12 - iSMonth + iEMonth + 1
                End If
            Else
                ' 13 is the marker for a range longer than a year; every later branch that tests
                ' iAnzahlMonate < 13 then skips the target time and vacation output.
                iAnzahlMonate = 13
            End If
        Else
            ' An end not after the start is treated like an over-long range and gets the same
            ' marker.
            iAnzahlMonate = 13
        End If

        If iAnzahlMonate < 13 Then

            ' iSMonth and iEMonth are set again here and reused later to choose which months'
            ' target time is summed.
            iSMonth = Month(DatumVon)
            iEMonth = Month(Datumbis)
            Select Case iSMonth
                Case 1
                    sMonthVon = "Januar"
                Case 2
                    sMonthVon = "Februar"
                Case 3
                    sMonthVon = "März"
                Case 4
                    sMonthVon = "April"
                Case 5
                    sMonthVon = "Mai"
                Case 6
                    sMonthVon = "Juni"
                Case 7
                    sMonthVon = "Juli"
                Case 8
                    sMonthVon = "August"
                Case 9
                    sMonthVon = "September"
                Case 10
                    sMonthVon = "Oktober"
                Case 11
                    sMonthVon = "November"
                Case 12
                    sMonthVon = "Dezember"
            End Select

            Select Case iEMonth
                Case 1
                    sMonthbis = "Januar"
                Case 2
                    sMonthbis = "Februar"
                Case 3
                    sMonthbis = "März"
                Case 4
                    sMonthbis = "April"
                Case 5
                    sMonthbis = "Mai"
                Case 6
                    sMonthbis = "Juni"
                Case 7
                    sMonthbis = "Juli"
                Case 8
                    sMonthbis = "August"
                Case 9
                    sMonthbis = "September"
                Case 10
                    sMonthbis = "Oktober"
                Case 11
                    sMonthbis = "November"
                Case 12
                    sMonthbis = "Dezember"
            End Select

        End If

        ' Column order matters, as the reader uses positions: 0 to 11 are the twelve Anstellung
        ' columns, 12 Ferien, 13 FerienVJ, 14 Vorjahr, 15 and 16 Frei1 and Frei2, 17 to 28 Month1
        ' to Month12, and 29 Anstellung.
        sSQL = "Select mMitarbeiterSollIst.Anstellung1, mMitarbeiterSollIst.Anstellung2, mMitarbeiterSollIst.Anstellung3, mMitarbeiterSollIst.Anstellung4, mMitarbeiterSollIst.Anstellung5, mMitarbeiterSollIst.Anstellung6, mMitarbeiterSollIst.Anstellung7, mMitarbeiterSollIst.Anstellung8, mMitarbeiterSollIst.Anstellung9, mMitarbeiterSollIst.Anstellung10, mMitarbeiterSollIst.Anstellung11, mMitarbeiterSollIst.Anstellung12,"
        sSQL = sSQL & " mMitarbeiterSollIst.Ferien,mMitarbeiterSollIst.FerienVJ,mMitarbeiterSollIst.Vorjahr,mMitarbeiterSollIst.Frei1,mMitarbeiterSollIst.Frei2,"
        sSQL = sSQL & " mSollZeit.Month1,mSollZeit.Month2,mSollZeit.Month3,mSollZeit.Month4,mSollZeit.Month5,mSollZeit.Month6,"
        sSQL = sSQL & " mSollZeit.Month7,mSollZeit.Month8,mSollZeit.Month9,mSollZeit.Month10,mSollZeit.Month11,mSollZeit.Month12, mMitarbeiterSollIst.Anstellung "
        sSQL = sSQL & " FROM mMitarbeiterSollIst Inner Join mSollZeit ON mMitarbeiterSollIst.SollZeitId = mSollZeit.SollZeitId"
        sSQL = sSQL & " Where mMitarbeiterSollIst.GJahr = @GJahr"
        ' The fiscal year is passed as a parameter from cmbGJahr, while the employee id is joined
        ' into the text.
        sSQL = sSQL & " AND mMitarbeiterSollIst.MitarbeiterId = " & intMitarbeiterId


        Dim SQLConnection1 As New SqlClient.SqlConnection
        Dim SQLCommand1 As New SqlClient.SqlCommand
        Dim SQLReader As SqlClient.SqlDataReader
        Dim SQLReader1 As SqlClient.SqlDataReader
        Dim SQLReader2 As SqlClient.SqlDataReader

        SQLConnection1.ConnectionString = myConnectionString
        SQLConnection1.Open()

        Try
            SQLCommand1.Connection = SQLConnection1
            SQLCommand1.CommandText = sSQL
            SQLCommand1.Parameters.AddWithValue("@GJahr", cmbGJahr.Text.Trim)
            SQLReader = SQLCommand1.ExecuteReader
            ' If several rows match, each one overwrites the earlier values column by column, and
            ' a NULL column keeps whatever was read before.
            While SQLReader.Read
                For i = 0 To 11
                    If SQLReader.IsDBNull(i) = False Then
                        dblSollMonatszeit(i) = SQLReader.GetDouble(i)
                    End If
                Next i

                If SQLReader.IsDBNull(12) = False Then
                    dblFerien = SQLReader.GetDouble(12)
                End If
                If SQLReader.IsDBNull(13) = False Then
                    dblFerienVorjahr = SQLReader.GetDouble(13)
                End If
                If SQLReader.IsDBNull(14) = False Then
                    dblVorjahr = SQLReader.GetDouble(14)
                End If
                'Monate
                For i = 0 To 11
                    ' Columns 17 to 28 are stored in the same month slot as columns 0 to 11, so
                    ' month i pairs column i - 1 with column 16 + i.
                    If SQLReader.IsDBNull(17 + i) = False Then
                        dblAnstellung(i) = SQLReader.GetDouble(17 + i)
                    End If
                Next i
                ' The single Anstellung column goes into dblFerienBezogen; a value below 100 later
                ' selects the part-time label for the target time.
                If SQLReader.IsDBNull(29) = False Then
                    dblFerienBezogen = SQLReader.GetDouble(29)
                End If

            End While
            ' Target time is the sum, over the months in range, of the two month values multiplied
            ' and divided by 100; e.g. 80 and 160 give 80 * 160 / 100 = 128 hours for that month.
            If iAnzahlMonate < 13 Then
                If iEMonth >= iSMonth Then
                    For i = iSMonth To iEMonth
                        sSollzeit = dblAnstellung(i - 1) * dblSollMonatszeit(i - 1) / 100
                        dblSollzeitTot = dblSollzeitTot + sSollzeit
                    Next i
                Else
                    For i = iSMonth To 12
                        sSollzeit = dblAnstellung(i - 1) * dblSollMonatszeit(i - 1) / 100
                        dblSollzeitTot = dblSollzeitTot + sSollzeit
                    Next i

                    For i = 1 To iEMonth
                        sSollzeit = dblAnstellung(i - 1) * dblSollMonatszeit(i - 1) / 100
                        dblSollzeitTot = dblSollzeitTot + sSollzeit
                    Next i
                End If
            End If

            SQLReader.Close()
        Catch SQLException As Exception
            MsgBox("Fehler beim Einlesen der Stammdaten des Mitarbeiters" & ": " & SQLException.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try
        SQLCommand1 = Nothing

        'Mitarbeiters
        Dim SQLCommand2 As New SqlCommand

        ' A report number above 0 selects report-number mode. With RBZeitbereich checked,
        ' intRapportNr is 0 and the date range is used.
        If intRapportNr > 0 Then
            ' Total für Rapporte mit RapporteNummer

            sSQL = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
            sSQL = sSQL & " where MitarbeiterId = " & intMitarbeiterId
            sSQL = sSQL & " and RapporteNummer = @RapporteNummer"
            sSQL = sSQL & " and (FakturenArt = 0 or FakturenArt = 1)"
            sSQL = sSQL & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
            sSQL = sSQL & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"


            Try
                SQLCommand2.Connection = SQLConnection1
                SQLCommand2.CommandText = sSQL
                ' The report number comes straight from uneRapNr1 as a string parameter, even
                ' though the employee id is joined into the text.
                SQLCommand2.Parameters.AddWithValue("@RapporteNummer", CStr(uneRapNr1.Value))
                SQLReader1 = SQLCommand2.ExecuteReader
                While SQLReader1.Read
                    If SQLReader1.IsDBNull(0) = False Then
                        dblTotArbeitszeit = SQLReader1.GetDouble(0)
                    End If
                End While

                SQLReader1.Close()

                ' FormatNumber returns a string rounded to two decimals, which is converted back
                ' to Double, so the total is kept rounded to two places.
                dblTotArbeitszeit = FormatNumber(dblTotArbeitszeit, 2)

            Catch SQLException As Exception
                MsgBox("Fehler bei der Berechnung der Ist-Zeit" & ": " & SQLException.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            lblText0.Text = "Total Arbeitszeit für Rapport-Nr. " & CStr(uneRapNr1.Value)
            lblText01.Text = fncSetFormatControl(CStr(dblTotArbeitszeit))
            lblText02.Text = "Std."


            SQLCommand2.Dispose()
        Else

            ' "Total für Zeitbereich dtpVonDat.Value  dtpBisDat.Value"
            sSQL = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
            sSQL = sSQL & " where MitarbeiterId = " & intMitarbeiterId

            ' The two pickers can be set in either order; the earlier date always becomes the
            ' lower bound, so a reversed selection still finds the same rows.
            If dtpBisDat.Value.Date >= dtpVonDat.Value.Date Then
                sSQL = sSQL & " and (RapporteDatum >= " & "'" & dtpVonDat.Value.Date & "'"
                sSQL = sSQL & " and RapporteDatum <= " & "'" & dtpBisDat.Value.Date & "')"
            Else
                sSQL = sSQL & " and (RapporteDatum >= " & "'" & dtpBisDat.Value.Date & "'"
                sSQL = sSQL & " and RapporteDatum <= " & "'" & dtpVonDat.Value.Date & "')"
            End If


            sSQL = sSQL & " and (FakturenArt = 0 or FakturenArt = 1)"
            sSQL = sSQL & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
            sSQL = sSQL & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"


            Try
                SQLCommand2.Connection = SQLConnection1
                SQLCommand2.CommandText = sSQL
                SQLReader1 = SQLCommand2.ExecuteReader
                While SQLReader1.Read
                    If SQLReader1.IsDBNull(0) = False Then
                        dblTotArbeitszeit = SQLReader1.GetDouble(0)
                    End If
                End While

                SQLReader1.Close()

                dblTotArbeitszeit = FormatNumber(dblTotArbeitszeit, 2)

            Catch SQLException As Exception
                MsgBox("Fehler bei der Berechnung der Ist-Zeit" & ": " & SQLException.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            ' The label shows the picker values as entered, not the swapped bounds.
            lblText0.Text = "Total Arbeitszeit im Zeitbereich " & CStr(dtpVonDat.Value) & " bis " & CStr(dtpBisDat.Value)
            lblText01.Text = fncSetFormatControl(CStr(dblTotArbeitszeit))
            lblText02.Text = "Std."

            SQLCommand2.Dispose()
        End If


        ' Total für Zeitbereich 
        sSQL = "SELECT Sum(Anzahl)AS SumAnzahl from mrapporte,mLeistungen"
        sSQL = sSQL & " where MitarbeiterId = " & intMitarbeiterId

        ' This query covers the whole-month range from 1 January to Datumbis and overwrites
        ' dblTotArbeitszeit, which is used for the overtime figure below.
        If Datumbis >= DatumVon Then
            sSQL = sSQL & " and (RapporteDatum >= " & "'" & DatumVon & "'"
            sSQL = sSQL & " and RapporteDatum <= " & "'" & Datumbis & "')"
        Else
            sSQL = sSQL & " and (RapporteDatum >= " & "'" & Datumbis & "'"
            sSQL = sSQL & " and RapporteDatum <= " & "'" & DatumVon & "')"
        End If


        sSQL = sSQL & " and (FakturenArt = 0 or FakturenArt = 1)"
        sSQL = sSQL & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
        sSQL = sSQL & " and ((mLeistungen.LeistungenCode between 100000 and 399999) or (mLeistungen.LeistungenCode between 900000 and 999999))"


        Try
            SQLCommand2.Connection = SQLConnection1
            SQLCommand2.CommandText = sSQL
            SQLReader1 = SQLCommand2.ExecuteReader
            While SQLReader1.Read
                If SQLReader1.IsDBNull(0) = False Then
                    dblTotArbeitszeit = SQLReader1.GetDouble(0)
                End If
            End While

            SQLReader1.Close()

            dblTotArbeitszeit = FormatNumber(dblTotArbeitszeit, 2)

        Catch SQLException As Exception
            MsgBox("Fehler bei der Berechnung der Ist-Zeit für Überstunden" & ": " & SQLException.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try
        ' The carry-over and the target time are rounded like the hour totals, so the sums shown
        ' below work on two-decimal values.
        dblVorjahr = FormatNumber(dblVorjahr, 2)
        dblSollzeitTot = FormatNumber(dblSollzeitTot, 2)

        If Datumbis >= DatumVon Then
            lblText1.Text = "Total Arbeitszeit im Zeitbereich " & DatumVon & " bis " & Datumbis & " inkl. Überstunden VJ"
        Else
            lblText1.Text = "Total Arbeitszeit im Zeitbereich " & Datumbis & " bis " & DatumVon & " inkl. Überstunden VJ"
        End If
        ' The displayed total adds the previous year's carry-over (column 14) to the hours booked
        ' this year.
        lblText11.Text = fncSetFormatControl(CStr(dblTotArbeitszeit + dblVorjahr))

        If iAnzahlMonate < 13 Then
            ' This branch only chooses the label text; the target time shown is the same in both
            ' branches.
            If dblFerienBezogen < 100 Then
                lblText2.Text = "Sollzeit von " & sMonthVon & " " & Year(DatumVon) & " bis " & sMonthbis & " " & Year(Datumbis) & " (Teilzeit-/Teiljahresanstellung)"
            Else
                lblText2.Text = "Sollzeit von " & sMonthVon & " " & Year(DatumVon) & " bis " & sMonthbis & " " & Year(Datumbis)
            End If
            lblText21.Text = fncSetFormatControl(CStr(dblSollzeitTot))
            lblText22.Text = "Std."

            lblText3.Text = "Überstunden" 'Berechnung abzahlen Ferien und Freischichten
            ' Overtime is hours worked minus target time plus carry-over, e.g. 300 - 256 + 12 =
            ' 56; FormatNumber with -1 uses the system's default number of decimals.
            lblText31.Text = fncSetFormatControl(FormatNumber(dblTotArbeitszeit - dblSollzeitTot + dblVorjahr, -1))
            lblText32.Text = "Std."

        Else  ' iAnzahlMonate > 12
            ' For the over-long marker the target time and overtime labels are emptied so that no
            ' earlier result stays on screen.
            lblText2.Text = "Sollzeitberechnung nur für Zeitbereiche bis zu einem Jahr möglich! "
            lblText21.Text = ""
            lblText22.Text = ""
            lblText3.Text = ""
            lblText31.Text = ""
            lblText32.Text = ""
        End If

        SQLCommand2 = Nothing

        ' Ferien
        dblTotArbeitszeit = 0

        ' Total  "Total für Zeitbereich dtpVonDat.Value  dtpBisDat.Value
        sSQL = "SELECT Sum(Anzahl)AS SumAnzahl from mRapporte, mLeistungen"
        ' The vacation query uses the same whole-month date range as the year-to-date total, so
        ' vacation taken and target time cover the same months.
        sSQL = sSQL & " where MitarbeiterId = " & intMitarbeiterId

        If Datumbis >= DatumVon Then
            sSQL = sSQL & " and (RapporteDatum >= " & "'" & DatumVon & "'"
            sSQL = sSQL & " and RapporteDatum <= " & "'" & Datumbis & "')"
        Else
            sSQL = sSQL & " and (RapporteDatum >= " & "'" & Datumbis & "'"
            sSQL = sSQL & " and RapporteDatum <= " & "'" & DatumVon & "')"
        End If

        sSQL = sSQL & " and (FakturenArt = 0 or FakturenArt = 1)"
        sSQL = sSQL & " and mrapporte.LeistungenId=mLeistungen.LeistungenId"
        ' Only service code 900000 is counted here as vacation taken, unlike the earlier totals,
        ' which accept two code ranges.
        sSQL = sSQL & " and mLeistungen.LeistungenCode = 900000"

        Dim SQLCommand3 As New SqlClient.SqlCommand

        Try
            SQLCommand3.Connection = SQLConnection1
            SQLCommand3.CommandText = sSQL
            SQLReader2 = SQLCommand3.ExecuteReader
            While SQLReader2.Read
                If SQLReader2.IsDBNull(0) = False Then
                    dblTotArbeitszeit = SQLReader2.GetDouble(0)
                End If
            End While

            SQLReader2.Close()

            dblTotArbeitszeit = FormatNumber(dblTotArbeitszeit, 2)

        Catch SQLException As Exception
            MsgBox("Fehler bei der Berechnung der Ist-Zeit" & ": " & SQLException.Message, MsgBoxStyle.Critical, "NORRATIA")
        End Try
        SQLCommand3 = Nothing

        lblText4.Text = " Ferienguthaben " & cmbGJahr.Text.Trim
        ' The vacation credit is this year's entitlement plus the previous year's remainder,
        ' columns 12 and 13.
        lblText41.Text = fncSetFormatControl(CStr(dblFerien + dblFerienVorjahr))
        lblText42.Text = "Std."

        If iAnzahlMonate < 13 Then
            lblText5.Text = " bereits bezogen im Zeitbereich " & DatumVon & " bis " & Datumbis
            lblText51.Text = fncSetFormatControl(CStr(dblTotArbeitszeit))
            lblText52.Text = "Std."

            lblText6.Text = " noch zu beziehen "
            ' The remaining vacation is the credit minus hours taken, rounded to two places, e.g.
            ' 160 + 24 - 40 = 144 hours.
            lblText61.Text = fncSetFormatControl(CStr(System.Math.Round(dblFerien + dblFerienVorjahr - dblTotArbeitszeit, 2)))
            lblText62.Text = "Std."
        Else
            lblText5.Text = ""
            lblText51.Text = ""
            lblText52.Text = ""
            lblText6.Text = ""
            lblText61.Text = ""
            lblText62.Text = ""
        End If
        ' The connection opened at the start stays open through all the queries above and is
        ' closed only here.
        SQLConnection1.Close()
        SQLConnection1.Dispose()

    End Sub
    ''' <summary>
    ''' Handles ValueChanged of cmbGJahr; the balance is recalculated only while the tab with index
    ''' 1 is shown, so filling the combo on another tab does not trigger the queries.
    ''' </summary>
    Private Sub cmbGJahr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGJahr.ValueChanged
        If TabControl1.SelectedIndex = 1 Then
            BerechneSaldoFerien()
        End If
    End Sub




    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click

        Me.Close()


    End Sub
    ''' <summary>
    ''' Fills cmbGJahr with the fiscal years that have target data for the current firm and
    ''' employee; the list is filled only when myDatabase is "MSSQL".
    ''' </summary>
    Private Sub PopulateGJahr()

        If myDatabase = "MSSQL" Then

            Dim SQLConnection1 As New SqlClient.SqlConnection
            Dim SQLCommand1 As New SqlClient.SqlCommand
            Dim SQLReader As SqlClient.SqlDataReader

            ' Firm and employee ids are joined into the text; DISTINCT with descending order gives
            ' each year once, newest first.
            SqlString = "Select distinct gJahr from mMitarbeiterSollist where FirmaId = " & gFirma
            SqlString = SqlString & " and MitarbeiterId = " & intMitarbeiterId
            SqlString = SqlString & " Order By gJahr desc"

            SQLConnection1.ConnectionString = myConnectionString
            SQLConnection1.Open()

            Try
                SQLCommand1.Connection = SQLConnection1
                SQLCommand1.CommandText = SqlString
                SQLReader = SQLCommand1.ExecuteReader
                ' The old entries are cleared only after the query has run, so if it fails the
                ' combo keeps its previous years.
                cmbGJahr.Items.Clear()

                While SQLReader.Read
                    If SQLReader.IsDBNull(0) = False Then
                        ' The year is read with GetString, so the gJahr column must be of a string
                        ' type or reading it throws and ends in the message below.
                        cmbGJahr.Items.Add(SQLReader.GetString(0))
                    End If
                End While
                SQLReader.Close()
            Catch SQLException As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & SQLException.Message)
            End Try
            SQLConnection1.Close()
            SQLConnection1.Dispose()


        ElseIf myDatabase = "Pervasive" Then


        End If

        ' Index 0 is the newest year because of the descending order; with no rows the selection
        ' is left unchanged.
        If cmbGJahr.Items.Count > 0 Then
            cmbGJahr.SelectedIndex = 0
        End If

    End Sub
    ''' <summary>
    ''' Resets the report entry fields to their defaults for a new entry, without changing the
    ''' caller's bolChange state.
    ''' </summary>
    Public Sub DatenAnzeigeLoeschen()
        'Rapporte Kopfdaten anzeigen löschen
        Dim bolBeruecksichtigeAenderung As Boolean = bolChange

        bolChange = False   'andernfalls springt Cursor in Feld und CHange wird ungewollt gesetzt, wenn kein Datum in Feld steht, wird Filterdnung ignoriert
        gRapporteId = 0 'gerade angezeigter Rapport nicht auf lösch-Button gebunden
        ' The report date and weekday label are reset to today before the day balance is shown.
        dtpRapDat.Value = Today

        lblTag.Text = WochenTag(Today.DayOfWeek)

        AnzeigeTagessaldo()

        cmbProjekteCode.Text = ""
        cmbProjekteNummer.Text = ""
        ' Rate number "1" and quantity factor 1 are the defaults for a new entry; all amounts
        ' start at zero.
        cmbAnsatzNr.Text = "1"
        uneAnsatzBetrag.Value = 0
        cmbLeistungscode.Text = ""
        cmbLeistungsbezeichnung.Text = ""
        txtRapZusatz.Text = ""

        uneAnzahl.Value = 0
        uneProAnzahl.Value = 1
        uneRabatt.Value = 0
        uneMinuten.Value = 0
        uneStunden.Value = 0
        uneAnzahlFW.Value = 0
        cmbWaehrung.Text = ""

        ' The start time is prefilled with the current time of day and the end time left empty.
        txtZeitVon.Text = TimeOfDay
        txtZeitBis.Text = ""
        txtKommentar.Text = ""
        lblProInfo.Text = ""
        ' The budget and limit labels get their text with the lead currency but stay hidden, as do
        ' their progress bars.
        lblBudget.Text = "Budget " & gLeitWaehrung & " in %"
        lblBudget.Visible = False

        lblLim.Text = "Limite " & gLeitWaehrung & " in %"
        lblLim.Visible = False

        pbBudget.Visible = False
        pbLimite.Visible = False
        lblBemerkungen.Text = ""
        lblBemerkungen.Visible = False
        ' After clearing, one empty item is added to each service combo, so an empty entry stays
        ' available until the lists are filled again.
        cmbLeistungscode.Items.Clear()
        cmbLeistungsbezeichnung.Items.Clear()
        cmbLeistungscode.Items.Add("")
        cmbLeistungsbezeichnung.Items.Add("")

        ' The invoiced and visa flags are reset so that the cleared entry counts as neither
        ' invoiced nor approved, and the overview panel is enabled again.
        bolFakturiert = False
        bolVisum1abgegeben = False
        bolVisum2visiert = False
        PanelUebersicht.Enabled = True
        ' Restores the value saved on entry, so resetting the fields itself never counts as a user
        ' change.
        bolChange = bolBeruecksichtigeAenderung

    End Sub

End Class
