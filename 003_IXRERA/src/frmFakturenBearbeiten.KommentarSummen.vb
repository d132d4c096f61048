' Builds and prints the invoice comment text and calculates per-service-code totals for the
' invoice-editing form, and it also handles the form's invoice selection, template and detail
' buttons, and the list-option checkboxes. KommentarInZeilen turns a raw comment into lines
' separated by "¦", removing tabs and carriage returns and wrapping words at a minimum width of
' 40. Zeile1vonKommentar and Zeile1ffvonKommentar then either take the first of these lines or
' write every line through ZeileSchreibenXML, using the shared arrString/arrTab arrays. The three
' Summe functions run one aggregate query over the report rows of the invoices in strFakNr. Each
' applies a VAT-year filter built from LesenJahrMWST1/LesenJahrMWST2, and each returns 0 when
' myDatabase is not "MSSQL" or the query yields nothing. Choosing a start invoice loads its
' project, copies the same index to the end combo, reads the invoice amount and recomputes the
' split.
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports INIFileInteropVB


Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the text before the first "¦" of the wrapped comment, or "" for an empty comment. In
    ''' the unwrapped case the separator is " ¦ ", so a comment "Ab" + LF + "Cd" gives "Ab " with
    ''' its trailing space.
    ''' </summary>
    Private Function Zeile1vonKommentar(ByVal strKom As String) As String
        Dim strKommentar, strPGKu As String
        Dim strZeilen() As String

        strKommentar = KommentarInZeilen(strKom)
        If strKommentar.Length > 0 Then
            strZeilen = Split(strKommentar, "¦")
            Zeile1vonKommentar = strZeilen(0)
        Else
            Zeile1vonKommentar = ""
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Writes each wrapped comment line as its own single-column row via ZeileSchreibenXML. The
    ''' font size string and the KeepUntRow flag are derived from tKommentarK, not from the FontSize
    ''' parameter.
    ''' </summary>
    Private Sub Zeile1ffvonKommentar(ByVal strKom As String, ByVal FontSize As Integer, ByVal LCode As Integer,
                                     ByVal intTabSetzen As Integer, ByVal intZeilen As Integer)
        'Diese Prozedur schreibt die erste Zeile des Kommentars, allerdings fett wenn das so definiert wurde
        Dim strKommentar As String
        Dim strZeilen() As String
        Dim i As Integer
        Dim hhSchrift As String

        hhSchrift = hSchrift
        Dim KeepUntRow As Boolean = False
        ' "1" only sets the KeepUntRow flag passed to every row. "2" makes the font two points
        ' smaller than hSchrift, e.g. "10" becomes "8" by implicit conversion back to string. Any
        ' other value leaves both unchanged.
        If tKommentarK = "1" Then
            'Kommentar Fett
            KeepUntRow = True
        ElseIf tKommentarK = "2" Then
            'Kommentar normaler Font
            hhSchrift = CInt(hhSchrift) - 2 'Kleinerer Font 2 Punkte kleiner
        End If

        strKommentar = KommentarInZeilen(strKom)
        If strKommentar.Length > 0 Then
            ' ClearArrayXML runs before arrString and arrTab are filled, and only a positive
            ' intTabSetzen then overrides the first tab stop.
            ClearArrayXML()
            If intTabSetzen > 0 Then arrTab(0) = intTabSetzen
            strZeilen = Split(strKommentar, "¦")

            If bolRechnungIntern = True And (LCode >= 600000 And LCode < 700000) Then
                'Erste Kommentarzeile normal schreiben bei Rapporten von Einsatzstunden, Kilometer, Ausl. usw.
                For i = 1 To strZeilen.Length - 1
                    arrString(0) = strZeilen(i)
                    ZeileSchreibenXML(1, arrString, hhSchrift, arrTab, arrTabArt, 0, False, False, KeepUntRow, "")
                Next
            Else
                ' All other cases write every line, each prefixed with tEinKommentar.
                For i = 0 To strZeilen.Length - 1
                    arrString(0) = tEinKommentar & strZeilen(i)
                    ZeileSchreibenXML(1, arrString, hhSchrift, arrTab, arrTabArt, 0, False, False, KeepUntRow, "")
                Next
            End If
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Works in two passes. The first pass drops tab (9) and CR (13) and replaces each LF (10) with
    ''' " ¦ ". The second pass word-wraps only when the trimmed result is longer than the line
    ''' width. The result uses a bare "¦" between lines and has no trailing separator.
    ''' </summary>
    Private Function KommentarInZeilen(ByVal strKom As String) As String
        'Achtung hier ist an Pos 10 des Kommentars das Feld LeistungenKostentext (das Kostenstextkürzel
        'Dieser String wir immer mit " " Space getrennt
        'Der alte Aufbau aller Kommentarfelder war: Position 0-9 Z-Nummer, ab Position 10 Kommentar Original Text
        Dim KommentarString, strTemp, Kurztext As String
        Dim t1, t2, i As Integer
        Dim arrString() As String
        Dim a1, a2 As String
        Dim intArrayLaenge, ZeicheninZeile As Integer

        KommentarInZeilen = ""
        KommentarString = ""
        Kurztext = ""

        ' The configured width is raised to 40 when smaller, so wrapping never happens below 40
        ' characters per line.
        ZeicheninZeile = tAnzahlZeichenBemerkung
        If ZeicheninZeile < 40 Then ZeicheninZeile = 40

        t2 = strKom.Length
        If t2 > 0 Then
            For t1 = 1 To t2
                ' Kurztext remembers whether the last appended item was a break. Because CR is
                ' skipped without resetting it, CR LF CR LF yields only one " ¦ ". A third LF in a
                ' row would add a break again.
                If Asc(Mid(strKom, t1, 1)) = 9 Or Asc(Mid(strKom, t1, 1)) = 13 Then
                    'Wir schmeissen die Tab-Zeichen raus
                ElseIf Asc(Mid(strKom, t1, 1)) = 10 Then
                    'Zeilenumbruch
                    If Kurztext = "¦" Then
                        'Wenn davor schon ein Zeilenumbruch war einfach Ignorieren sonst gibt es eine Leerzeile
                        Kurztext = ""
                    Else
                        KommentarString = KommentarString & " ¦ "
                        Kurztext = "¦"
                    End If
                Else
                    KommentarString = KommentarString & Mid(strKom, t1, 1)
                    Kurztext = ""
                End If
            Next
            strTemp = ""

            ' Splitting on single spaces turns each " ¦ " marker into its own "¦" token. a1 holds
            ' the candidate line including the current word, and a2 holds the last line that still
            ' fit.
            If KommentarString.Trim.Length > ZeicheninZeile Then
                'Wenn die Zeile länger ist als die max, Anzahl Zeichen in der Kommentarzeile aufgeteilt werden
                arrString = KommentarString.Split(" "c)
                intArrayLaenge = arrString.Length
                a1 = ""
                a2 = ""
                For i = 0 To intArrayLaenge - 1
                    ' An explicit break emits the pending line. Because the next word is then
                    ' appended with a leading space (i > 0), lines after an explicit break start
                    ' with a space.
                    If arrString(i) = "¦" Then
                        KommentarInZeilen = KommentarInZeilen & a2 & "¦"
                        a1 = ""
                        a2 = ""
                    Else
                        If i > 0 Then
                            a1 = a1 & " " & arrString(i)
                        Else
                            a1 = a1 & arrString(i)
                        End If

                        ' With width 40 and words of 6 characters, five words take 34 characters
                        ' and a sixth makes 41. The first five are emitted and the sixth starts
                        ' the next line. A word longer than the width is never split and stays
                        ' whole on its own line.
                        If a1.Length > ZeicheninZeile Then
                            KommentarInZeilen = KommentarInZeilen & a2 & "¦"
                            a1 = arrString(i)
                            a2 = arrString(i)
                        Else
                            If i > 0 Then
                                a2 = a2 & " " & arrString(i)
                            Else
                                a2 = a2 & arrString(i)
                            End If
                        End If
                    End If
                Next
                ' The last pending line is appended without a following "¦".
                KommentarInZeilen = KommentarInZeilen & a2
            Else
                ' Short comments are returned unwrapped, still containing the " ¦ " markers with
                ' their surrounding spaces.
                KommentarInZeilen = KommentarString
            End If

        Else
            KommentarInZeilen = ""
        End If

    End Function

    ''' <summary>
    ''' Returns the summed amount for one service code over all report rows of the invoices in
    ''' strFakNr whose invoice type is '1' or '2'. LSatz selects the VAT-year window, and LInklExkl
    ''' "I" strips the VAT share. The result is 0 when the sum is NULL, when an exception occurs, or
    ''' when myDatabase is not "MSSQL".
    ''' </summary>
    Public Function SummeLCode(ByVal LCode As Integer, ByVal LSatz As Double, ByVal LInklExkl As String) As Double
        Dim cn As New SqlClient.SqlConnection()
        Dim cmd As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader
        Dim strSQL As String = ""
        Dim dblValue, TempSatz As Double
        Dim Jahr, MWSTBis As Integer
        Dim SatzGefunden As Boolean = False

        SummeLCode = 0
        dblValue = 0
        Jahr = 0
        MWSTBis = 0
        SatzGefunden = False

        'Achtung die where Bedingung mit demn Mehrwertsteuersatz muss bei den verschiedenen LCodes unterschiedlich angewendet werden!

        Jahr = LesenJahrMWST1(LCode, LSatz)
        ' A positive year J from LesenJahrMWST1 later restricts rows to YEAR < J+1, i.e. up to and
        ' including J. Otherwise the year from LesenJahrMWST2 can serve as a lower bound.
        If Jahr > 0 Then
            MWSTBis = Jahr + 1
            SatzGefunden = True
        Else
            MWSTBis = LesenJahrMWST2(LCode, LSatz)
        End If

        'Zuerst bestimmen des Rechnungsbetrages des LCodes
        Select Case LCode
            ' Work codes multiply quantity, factor, rate, per-quantity value and the discount
            ' share. For example, Anzahl 2, factor 1, AnsatzBetrag 50, ProAnzahl 1 and Rabatt 10
            ' give 2*1*50*1*90/100 = 90.
            Case 100000 To 399999, 900000 To 999999 'Arbeitsstunden buchen
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl * " _
                    & "(100 - mRapporte.Rabatt) / 100) as RapSum "
            ' Material codes use the same formula without AnsatzBetrag, so the row's factor and
            ' ProAnzahl carry the amount.
            Case 400000 To 699999, 800000 To 899999 'Materialkosten buchen
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl * " _
                    & "(100 - mRapporte.Rabatt) / 100) as RapSum "
            Case 700100, 700200 'Pauschale km
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.LeistungenFaktor) as RapSum "
            ' These codes sum the plain quantity with no factor or discount.
            Case 700000, 700300, 700400 'Anzahl Km, Vorkassainkasso, Akonto
                strSQL = "SELECT sum(mRapporte.Anzahl) as RapSum "
        End Select
        strSQL = strSQL & "FROM ((mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) "
        strSQL = strSQL & "INNER JOIN mLeistungen ON mLeistungen.LeistungenID = mRapporte.LeistungenId) "
        ' strFakNr is inserted verbatim into IN (...), so it must already hold one or more
        ' comma-separated invoice numbers.
        strSQL = strSQL & "Where mRapporte.FakturenNummer in (" & strFakNr & ") and mRechnung.FakturenArt in ('1', '2') "
        strSQL = strSQL & "and mLeistungen.LeistungenCode = " & LCode

        'Hier wählen ob mit altem oder neuen MWST-Satz
        If LSatz <> 0 Then
            ' A rate of 0 adds no year filter. A found year adds an upper bound. Otherwise a lower
            ' bound is added only when tEinMWSTSatz is not "1" and the rate is positive, so
            ' negative rates stay unfiltered.
            If SatzGefunden Then
                strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) < " & MWSTBis
            ElseIf tEinMWSTSatz <> "1" Then
                If LSatz > 0 Then
                    strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) >= " & MWSTBis
                End If
            End If
        End If

        ' Only the SQL Server path queries. Any other database setting leaves the result at 0.
        If myDatabase = "MSSQL" Then
            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                cmd.Connection = cn
                cmd.CommandText = strSQL
                dr = cmd.ExecuteReader
                ' The aggregate returns one row. A NULL sum, meaning no matching rows, is skipped
                ' and leaves 0.
                Do Until dr.Read = False
                    If dr.IsDBNull(0) = True Then
                    Else
                        dblValue = dr("RapSum")
                        ' Removes VAT from a gross sum, rounding the tax to 0.05 steps. For gross
                        ' 100 at 8%: 100/1.08*0.08 = 7.4074, times 20 = 148.15, rounded to 148,
                        ' divided by 20 = 7.40, giving a net of 92.60. Math.Round rounds exact
                        ' halves to even.
                        If LInklExkl = "I" Then dblValue = dblValue - (Math.Round(dblValue / (1 + (LSatz / 100)) * (LSatz / 100) * 20) / 20)
                        ' Advance-payment codes 700300/700400 and the 800000 range are negated
                        ' after the VAT step, so callers adding the results get a reduction.
                        If LCode = 700300 Or LCode = 700400 Or (LCode >= 800000 And LCode <= 899999) Then dblValue = dblValue * -1
                    End If
                Loop
                dr.Close()
            Catch exp As System.Exception
                'Arbeitsstunden sind null oder nicht vorhanden!
            End Try
            ' The command and connection are released after the Try whether or not the query
            ' failed.
            cmd.Dispose()
            cn.Close()

        End If

        SummeLCode = dblValue

    End Function

    ''' <summary>
    ''' Same query, filters, VAT stripping and sign rules as SummeLCode, but each formula also
    ''' multiplies by the row's WaehrungFaktor. For example, the work-code sum of 90 with
    ''' WaehrungFaktor 0.9 becomes 81.
    ''' </summary>
    Public Function SummeLCodeFW(ByVal LCode As Integer, ByVal LSatz As Double, ByVal LInklExkl As String) As Double
        Dim cn As New SqlClient.SqlConnection()
        Dim cmd As New SqlClient.SqlCommand()
        Dim dr As SqlClient.SqlDataReader
        Dim strSQL As String = ""
        Dim dblValue, TempSatz As Double
        Dim Jahr, MWSTBis As Integer
        Dim SatzGefunden As Boolean = False

        SummeLCodeFW = 0
        dblValue = 0
        Jahr = 0
        MWSTBis = 0
        SatzGefunden = False

        'Achtung die where Bedingung mit demn Mehrwertsteuersatz muss bei den verschiedenen LCodes unterschiedlich angewendet werden!

        Jahr = LesenJahrMWST1(LCode, LSatz)
        If Jahr > 0 Then
            MWSTBis = Jahr + 1
            SatzGefunden = True
        Else
            MWSTBis = LesenJahrMWST2(LCode, LSatz)
        End If

        'Zuerst bestimmen des Rechnungsbetrages des LCodes
        Select Case LCode
            ' The currency factor enters every formula, including the plain-quantity codes at the
            ' end.
            Case 100000 To 399999, 900000 To 999999 'Arbeitsstunden buchen
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.WaehrungFaktor*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl * " _
                    & "(100 - mRapporte.Rabatt) / 100) as RapSum "
            Case 400000 To 699999, 800000 To 899999 'Materialkosten buchen
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.WaehrungFaktor*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl * " _
                    & "(100 - mRapporte.Rabatt) / 100) as RapSum "
            Case 700100, 700200 'Pauschale km
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.WaehrungFaktor*mRapporte.LeistungenFaktor) as RapSum "
            Case 700000, 700300, 700400 'Anzahl Km, Vorkassainkasso, Akonto
                strSQL = "SELECT sum(mRapporte.Anzahl*mRapporte.WaehrungFaktor) as RapSum "
        End Select
        strSQL = strSQL & "FROM ((mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) "
        strSQL = strSQL & "INNER JOIN mLeistungen ON mLeistungen.LeistungenID = mRapporte.LeistungenId) "
        strSQL = strSQL & "Where mRapporte.FakturenNummer in (" & strFakNr & ") and mRechnung.FakturenArt in ('1', '2') "
        strSQL = strSQL & "and mLeistungen.LeistungenCode = " & LCode

        'Hier wählen ob mit altem oder neuen MWST-Satz
        If LSatz <> 0 Then
            If SatzGefunden Then
                strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) < " & MWSTBis
            ElseIf tEinMWSTSatz <> "1" Then
                If LSatz > 0 Then
                    strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) >= " & MWSTBis
                End If
            End If
        End If

        If myDatabase = "MSSQL" Then
            cn.ConnectionString = myConnectionString
            cn.Open()
            Try
                cmd.Connection = cn
                cmd.CommandText = strSQL
                dr = cmd.ExecuteReader
                Do Until dr.Read = False
                    If dr.IsDBNull(0) = True Then
                    Else
                        dblValue = dr("RapSum")
                        ' VAT is removed from the already converted amount, so the 0.05 rounding
                        ' applies in that currency.
                        If LInklExkl = "I" Then dblValue = dblValue - (Math.Round(dblValue / (1 + (LSatz / 100)) * (LSatz / 100) * 20) / 20)
                        If LCode = 700300 Or LCode = 700400 Or (LCode >= 800000 And LCode <= 899999) Then dblValue = dblValue * -1
                    End If
                Loop
                dr.Close()
            Catch exp As System.Exception
                'Arbeitsstunden sind null oder nicht vorhanden!
            End Try
            cmd.Dispose()
            cn.Close()

        End If

        SummeLCodeFW = dblValue

    End Function

    ''' <summary>
    ''' Sums only Anzahl for the code, whatever its range, using the same invoice and VAT-year
    ''' filters. No VAT removal or sign change is applied, so the result is a quantity rather than
    ''' an amount.
    ''' </summary>
    Public Function SummeAnzahlCode(ByVal LCode As Integer, ByVal LSatz As Double) As Double
        Dim strSQL As String = ""
        Dim dblValue As Double
        Dim Jahr, MWSTBis As Integer
        Dim SatzGefunden As Boolean = False

        SummeAnzahlCode = 0
        dblValue = 0
        Jahr = 0
        MWSTBis = 0
        SatzGefunden = False

        'Achtung die where Bedingung mit demn Mehrwertsteuersatz muss bei den verschiedenen LCodes unterschiedlich angewendet werden!

        Jahr = LesenJahrMWST1(LCode, LSatz)
        If Jahr > 0 Then
            MWSTBis = Jahr + 1
            SatzGefunden = True
        Else
            MWSTBis = LesenJahrMWST2(LCode, LSatz)
        End If

        'Zuerst bestimmen des Rechnungsbetrages des LCodes
        strSQL = "SELECT sum(mRapporte.Anzahl) as RapSum "
        strSQL = strSQL & "FROM ((mRapporte INNER JOIN mRechnung ON mRapporte.FakturenNummer = mRechnung.FakturenNummer) "
        strSQL = strSQL & "INNER JOIN mLeistungen ON mLeistungen.LeistungenID = mRapporte.LeistungenId) "
        strSQL = strSQL & "Where mRapporte.FakturenNummer in (" & strFakNr & ") and mRechnung.FakturenArt in ('1', '2') "
        strSQL = strSQL & "and mLeistungen.LeistungenCode = " & LCode

        'Hier wählen ob mit altem oder neuen MWST-Satz
        If LSatz <> 0 Then
            If SatzGefunden Then
                strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) < " & MWSTBis
            ElseIf tEinMWSTSatz <> "1" Then
                If LSatz > 0 Then
                    strSQL = strSQL & " and YEAR(mRapporte.RapporteDatum) >= " & MWSTBis
                End If
            End If
        End If

        ' The connection objects are created only inside the SQL Server branch. For other
        ' databases the result stays 0.
        If myDatabase = "MSSQL" Then
            Dim cn1 As New SqlClient.SqlConnection()
            Dim cmd1 As New SqlClient.SqlCommand()
            Dim dr1 As SqlClient.SqlDataReader
            cn1.ConnectionString = myConnectionString
            cn1.Open()
            Try
                cmd1.Connection = cn1
                cmd1.CommandText = strSQL
                dr1 = cmd1.ExecuteReader
                Do Until dr1.Read = False
                    If dr1.IsDBNull(0) = True Then
                    Else
                        dblValue = dr1("RapSum")
                    End If
                Loop
                dr1.Close()
            Catch exp As System.Exception
                'Arbeitsstunden sind null oder nicht vorhanden!
            End Try

            cmd1.Dispose()
            cn1.Close()
        End If

        SummeAnzahlCode = dblValue
    End Function

    ''' <summary>
    ''' Looks for the selected template first under gstrHauptPfad + "Vorlagen\" and then under
    ''' gPfadAnwendung + "Vorlagen\". Both base paths must end with a separator. The file is opened
    ''' with Process.Start, which uses the shell's default program for its extension.
    ''' </summary>
    Private Sub btnVorlageBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVorlageBearbeiten.Click
        If uneVorlage.Text.Trim.Length < 1 Then
            MsgBox("Bitte Vorlage wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If
        ' INIFilePath is a shared variable and keeps the last path tried, even when that file is
        ' missing.
        INIFilePath = gstrHauptPfad & "Vorlagen\" + uneVorlage.Text.Trim
        If File.Exists(INIFilePath) Then
            'OK
        Else
            INIFilePath = gPfadAnwendung & "Vorlagen\" + uneVorlage.Text.Trim
            If File.Exists(INIFilePath) = False Then
                MsgBox("Vorlage " & INIFilePath & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                Exit Sub
            End If
        End If
        Process.Start(INIFilePath)
    End Sub

    ''' <summary>
    ''' Resets every running total and flag used while building an invoice, so amounts from a
    ''' previous invoice do not carry into the next one.
    ''' </summary>
    Private Sub fncVariablenNull()
        dblBetrag = 0
        SpeZeilen = 0
        AkontoZeilen = 0
        RabSkoZeilen = 0
        bolAusland = False
        FakZwischentotale = False
        bolAkontoRechnung = False
        TaxPer2_4 = 0
        TaxPer3_5 = 0
        TaxPer2_4X = 0
        TaxPer3_5X = 0

        ' All tverrL counter groups plus tverrL1Z are cleared, together with the cash,
        ' advance-payment and discount counters below.
        tverrL10 = 0 : tverrL11 = 0 : tverrL12 = 0 : tverrL13 = 0
        tverrL20 = 0 : tverrL21 = 0 : tverrL22 = 0 : tverrL23 = 0
        tverrL30 = 0 : tverrL31 = 0 : tverrL32 = 0 : tverrL33 = 0
        tverrL40 = 0 : tverrL41 = 0 : tverrL42 = 0 : tverrL43 = 0
        tverrL50 = 0 : tverrL51 = 0 : tverrL52 = 0 : tverrL53 = 0
        tverrL60 = 0 : tverrL61 = 0 : tverrL62 = 0 : tverrL63 = 0
        tverrL70 = 0 : tverrL71 = 0 : tverrL72 = 0 : tverrL73 = 0
        tverrL80 = 0 : tverrL81 = 0 : tverrL82 = 0 : tverrL83 = 0
        tverrL90 = 0 : tverrL91 = 0 : tverrL92 = 0 : tverrL93 = 0
        tverrL100 = 0 : tverrL101 = 0 : tverrL102 = 0 : tverrL103 = 0
        tverrL110 = 0 : tverrL111 = 0 : tverrL112 = 0 : tverrL113 = 0
        tverrL120 = 0 : tverrL121 = 0 : tverrL122 = 0 : tverrL123 = 0
        tverrL0 = 0 : tverrL1 = 0 : tverrL2 = 0 : tverrL3 = 0
        tverrL1Z = 0
        tbar0 = 0 : tbar1 = 0 : tbar2 = 0 : tbar3 = 0
        takonto0 = 0 : takonto1 = 0 : takonto2 = 0 : takonto3 = 0
        tRabSak0 = 0 : tRabSak1 = 0 : tRabSak2 = 0 : tRabSak3 = 0

        tzTotal1 = 0 : tzTotal2 = 0 : tzTotal3 = 0
        tMWST1 = 0 : tMWST2 = 0
        tMWST1On = 0 : tMWST2On = 0
        tTotalinkl = 0 : tTotaloMWST = 0
    End Sub

    ''' <summary>
    ''' Reacts only while the combo has focus, so programmatic index changes do not re-run the
    ''' lookup.
    ''' </summary>
    Private Sub uneVonFakNr_SelectionChanged(sender As Object, e As EventArgs) Handles uneVonFakNr.SelectionChanged
        If uneVonFakNr.Focused = False Then Exit Sub

        ' With nothing selected and more than one item, index 1 is chosen. BisProjektAnzeigen
        ' treats index 0 as no selection.
        If uneVonFakNr.SelectedIndex = -1 And uneVonFakNr.Items.Count > 1 Then uneVonFakNr.SelectedIndex = 1
        VonProjektAnzeigen()
        ' Copying the index to the end combo raises its SelectionChanged handler when the index
        ' changes, which refreshes the end project labels.
        uneBisFakNr.SelectedIndex = uneVonFakNr.SelectedIndex
        ' Non-numeric text, including text cleared by VonProjektAnzeigen, gives invoice 0 and
        ' amount 0 before the split is recalculated.
        If IsNumeric(uneVonFakNr.Text) = True Then
            intVonFakNr = uneVonFakNr.Text
            dblBetragEZ = FakturenBetragLesen(intVonFakNr)
        Else
            intVonFakNr = 0
            dblBetragEZ = 0
        End If
        BerechnenAufteilungEZ(dblBetragEZ)
        AnzeigeAnhang(intVonFakNr)

    End Sub

    ''' <summary>
    ''' Shows the project code and comment of the start invoice, limited to company gFirma. When no
    ''' project is found, it clears the combo text, and the final intVonFakNr then becomes 0.
    ''' </summary>
    Private Sub VonProjektAnzeigen()
        Dim strSQL As String
        Dim intFakNr As Integer

        If uneVonFakNr.Text.Trim.Length = 0 Then
            uneVonFakNr.Text = ""
            intFakNr = 0
            lblProjekt.Text = ""
            lblProjektKomm.Text = ""
        Else
            intFakNr = uneVonFakNr.Text.Trim
            lblProjekt.Text = ""
            lblProjektKomm.Text = ""
        End If
        ' bolReAdrSelChange is held False during each ReAdresseAktualisieren call and set back to
        ' True after it.
        bolReAdrSelChange = False
        ReAdresseAktualisieren(intFakNr)
        bolReAdrSelChange = True

        If myDatabase = "MSSQL" Then
            Dim cn1 As New SqlClient.SqlConnection()
            Dim cmd1 As New SqlClient.SqlCommand()
            Dim dr1 As SqlClient.SqlDataReader
            Dim intWert As Integer
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            strSQL = strSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL = strSQL & " mProjekte.FirmaId=" & gFirma
            strSQL = strSQL & " AND mRechnung.FakturenNummer = " & intFakNr
            cn1.ConnectionString = myConnectionString
            cn1.Open()
            Try
                cmd1.Connection = cn1
                cmd1.CommandText = strSQL
                dr1 = cmd1.ExecuteReader
                ' Stops at the first row with a non-NULL project code. Rows without a project
                ' leave the labels empty.
                Do Until dr1.Read = False
                    If dr1.IsDBNull(2) = True Then
                        'Kein Projekt zugewiesen
                    Else
                        lblProjekt.Text = dr1.GetString(2)

                        lblProjektKomm.Text = LesenKommentarZuFakNr(dr1.GetValue(0))
                        Exit Do
                    End If
                Loop
                dr1.Close()
            Catch exp As System.Exception
                MsgBox(exp.Message)
            End Try
            cn1.Close()
            ' No project for this invoice and company empties the combo text, which makes the
            ' conversion below fall back to 0.
            If lblProjekt.Text.Trim.Length = 0 Then
                uneVonFakNr.Text = ""
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If

        If uneVonFakNr.Items.Count > 0 Then
            Try
                ' The implicit text-to-Integer conversion throws for empty or non-numeric text,
                ' and the catch turns that into 0.
                intVonFakNr = uneVonFakNr.Text
            Catch ex As Exception
                intVonFakNr = 0
            End Try
        Else
            intVonFakNr = 0
        End If
        bolReAdrSelChange = False
        ' The address is refreshed again with the final intVonFakNr, which is 0 when the invoice
        ' had no project.
        ReAdresseAktualisieren(intVonFakNr)
        bolReAdrSelChange = True

    End Sub

    Private Sub uneBisFakNr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uneBisFakNr.SelectionChanged
        BisProjektAnzeigen()
    End Sub

    ''' <summary>
    ''' Shows the project code and comment of the end invoice in the second label pair. An index of
    ''' 0 or less counts as no selection and queries invoice 0.
    ''' </summary>
    Private Sub BisProjektAnzeigen()
        Dim strSQL As String
        Dim intFakNr As Integer

        If uneBisFakNr.SelectedIndex <= 0 Then
            uneBisFakNr.Text = ""
            intFakNr = 0
            lblProjekt2.Text = ""
            lblProjekt2Komm.Text = ""
        Else
            intFakNr = uneBisFakNr.Text.Trim
            lblProjekt2.Text = ""
            lblProjekt2Komm.Text = ""
        End If

        If myDatabase = "MSSQL" Then
            Dim cn1 As New SqlClient.SqlConnection()
            Dim cmd1 As New SqlClient.SqlCommand()
            Dim dr1 As SqlClient.SqlDataReader
            Dim intWert As Integer
            strSQL = "SELECT distinct(mRechnung.FakturenNummer), mProjekte.ProjekteId, mProjekte.ProjekteCode "
            strSQL = strSQL & " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId Where "
            strSQL = strSQL & " mProjekte.FirmaId=" & gFirma
            strSQL = strSQL & " AND mRechnung.FakturenNummer = " & intFakNr
            cn1.ConnectionString = myConnectionString
            cn1.Open()
            Try
                cmd1.Connection = cn1
                cmd1.CommandText = strSQL
                dr1 = cmd1.ExecuteReader
                Do Until dr1.Read = False
                    If dr1.IsDBNull(2) = True Then
                        'Kein Projekt zugewiesen
                    Else
                        lblProjekt2.Text = dr1.GetString(2)
                        lblProjekt2Komm.Text = LesenKommentarZuFakNr(dr1.GetValue(0))
                        Exit Do
                    End If
                Loop
                dr1.Close()
            Catch exp As System.Exception
                MsgBox(exp.Message)
            End Try
            cn1.Close()
            ' As for the start invoice, an invoice without a project in gFirma clears the combo
            ' text.
            If lblProjekt2.Text.Trim.Length = 0 Then
                uneBisFakNr.Text = ""
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If


    End Sub

    ''' <summary>
    ''' Opens the detail form as an MDI sibling, with gFakturenNummer reset to 0 before
    ''' construction. Both its range fields receive the start invoice, so only that invoice is
    ''' shown.
    ''' </summary>
    Private Sub btnDetail_Click(sender As Object, e As EventArgs) Handles btnDetail.Click
        Dim FrmARe As frmAusFakDetZuFak
        Cursor.Current = Cursors.AppStarting
        gFakturenNummer = 0
        FrmARe = New frmAusFakDetZuFak
        FrmARe.MdiParent = Me.MdiParent
        FrmARe.Show()
        FrmARe.cmbVonFakNr.Text = Me.uneVonFakNr.Text
        FrmARe.cmbBisFakNr.Text = Me.uneVonFakNr.Text
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnAdresse_Click(sender As Object, e As EventArgs) Handles btnAdresse.Click
        Dim FrmAR As frmAdressen

        ' The address form's search box gets the key that AdressenLesenZuFakNr returns for the
        ' start invoice with type "R".
        If uneVonFakNr.Text.Trim.Length > 0 Then
            Cursor.Current = Cursors.AppStarting
            FrmAR = New frmAdressen
            FrmAR.MdiParent = Me.MdiParent
            FrmAR.Show()
            FrmAR.txtSucheSuchschluessel.Text = AdressenLesenZuFakNr(uneVonFakNr.Text, "R")
            Cursor.Current = Cursors.Default
        Else
            MsgBox("Bitte zuerst eine Faktura wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Checking any of the three list options unchecks cbOhneLst. Unchecking an option changes
    ''' nothing else.
    ''' </summary>
    Private Sub cbMitKommentar_CheckedChanged(sender As Object, e As EventArgs) Handles cbMitKommentar.CheckedChanged
        If cbMitKommentar.Checked = True Then
            cbOhneLst.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' cbOhneLst excludes all three options. Setting them to False does not trigger their handlers'
    ''' unchecking logic, so there is no cascade back.
    ''' </summary>
    Private Sub cbOhneLst_CheckedChanged(sender As Object, e As EventArgs) Handles cbOhneLst.CheckedChanged
        If cbOhneLst.Checked = True Then
            cbMitKommentar.Checked = False
            cbMitNichtVerrLst.Checked = False
            cbMitLstProTag.Checked = False
        End If
    End Sub

    Private Sub cbMitNichtVerrLst_CheckedChanged(sender As Object, e As EventArgs) Handles cbMitNichtVerrLst.CheckedChanged
        If cbMitNichtVerrLst.Checked = True Then
            cbOhneLst.Checked = False
        End If
    End Sub

    Private Sub cbMitLstProTag_CheckedChanged(sender As Object, e As EventArgs) Handles cbMitLstProTag.CheckedChanged
        If cbMitLstProTag.Checked = True Then
            cbOhneLst.Checked = False
        End If
    End Sub

End Class
