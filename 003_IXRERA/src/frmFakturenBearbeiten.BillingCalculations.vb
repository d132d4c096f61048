' Builds the detail lines of an invoice from the billing rows selected by a filter, and adds up
' their totals. BillingCalculations handles each row that has a LeistungenCode in turn. It works
' out an amount from quantity, factors, rate, discount and currency factor according to the code
' range, splits off VAT into shared per-code accumulators, and adds the net to the two ByRef
' totals. It then fills the shared cell arrays arrString, arrTab and arrTabArt, with iAnzTab as
' the next free cell. These cells are emitted through ZeileSchreibenXML, ZeileSchreibenXMLleer,
' InsertCurrBetrag or Zeile1ffvonKommentar, depending on the form's check boxes and invoice flags.
' Consecutive rows that share a code and VAT rate are grouped through iLeistCodeAlt and
' dblMwSt_Alt, so the group is printed once with a sum from SummeLCode or SummeLCodeFW. Shared
' accumulators such as dblTotalStunden, dblTotalStundenBetrag, tMWST1, tMWST2 and intAnzZeilen are
' changed here but never reset by this method.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmFakturenBearbeiten
    Inherits System.Windows.Forms.Form

#Region " Funktionen (verschoben aus Modul modMDI) "

    '*******************************************************************************************
    'Produziert die Zeilen der Rechnung (ohne Kopfgeld)
    '*******************************************************************************************
    Private Function BillingCalculations(ByVal ds As DataSet, ByVal strfilter As String, _
                                         ByRef dblTotal As Double, ByRef dblTotalX As Double, _
                                         Optional ByVal DoAuslandCal As Boolean = False, _
                                         Optional ByVal SubGroup As String = Nothing) As Boolean

        ' dblMWST2 receives the VAT share split off the current row's amount. It is added back in
        ' the per-day listing and feeds the tMWST accumulators and the akonto final totals.
        Dim dblMWST2 As Double
        ' bolZeile is assigned only inside the per-day listing branch (cbMitLstProTag). Outside
        ' it, it stays at its initial False, which sends every row to the grouped description
        ' logic.
        Dim bolZeile As Boolean
        Dim s As Integer
        Dim Bezeichnung As String = ""
        Dim strDatum As String = ""
        Dim dblMwSt As Double = 0
        Dim strEreignisse As String = ""
        Dim strBez As String = ""
        ' strDatum_alt, strBez/dblComp and iLeistCodeAlt/dblMwSt_Alt carry state from row to row,
        ' so repeated dates, repeated descriptions and rows of the same code/rate group are
        ' printed only once.
        Dim strDatum_alt As String = ""
        Dim dblComp As Double = 0
        Dim iLeistCodeAlt As Integer = 0
        Dim dblMwSt_Alt As Double = 0
        ' strWaehrung is put in front of the Code column in the rate cell, separated by a space.
        Dim strWaehrung As String = "à"
        Dim dvFakturen As DataView
        Dim bolCodeOk As Boolean
        Dim bolWaehrung As Boolean = False
        ' bolAHVPlichtig starts False and is set True by the first row with VAT included and a
        ' positive rate. It is not reset inside the loop, so it also governs the akonto VAT
        ' adjustment of all later rows in the same call.
        Dim bolAHVPlichtig As Boolean = False
        Dim strMWST As String = ""

        ' Both ByRef totals restart at zero on each call. dblTotal collects every counted net
        ' amount; dblTotalX collects only rows that LesenJahrMWST1 reports as not VAT-liable.
        dblTotal = 0
        dblTotalX = 0

        'Die DataSets und Views mit den Filtern etwas ausdünnen...
        dvFakturen = ds.Tables(0).DefaultView
        ' RowFilter is set on the table's own DefaultView, so the filter stays on
        ' ds.Tables(0).DefaultView after the method returns. Every lookup by index s below reads
        ' through this filtered view.
        dvFakturen.RowFilter = strfilter

        ' When the filter matches no row, nothing is written and both totals stay 0.
        If dvFakturen.Count > 0 Then
            ClearArrayXML()
            ' A subgroup heading, preceded by one blank line, is written only when subtotals are
            ' enabled through tFakZwischentotale, a SubGroup text is passed and cbOhneLst is
            ' unchecked.
            If tFakZwischentotale = "1" AndAlso SubGroup <> Nothing AndAlso Not cbOhneLst.Checked Then
                ZeileSchreibenXMLleer(1)
                arrString(0) = SubGroup
                ZeileSchreibenXML(1, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")
            End If

            ' Each pass runs in a fixed order: compute the amount and update the totals, build the
            ' text cells, write the amount or text line, then write the comment. Jumping to
            ' RowsNext skips only the output steps.
            For s = 0 To dvFakturen.Count - 1

                'die Leistungen aus den rapporten sollen nicht fakturiert werden, diese Leistungen haben 
                'keinen Code..........
                If IsDBNull(dvFakturen.Item(s).Row.Item("LeistungenCode")) Then
                    ' Rows without a LeistungenCode are skipped entirely. They add nothing to
                    ' totals or counters and leave the stored date, description and group key
                    ' unchanged.
                    Continue For
                Else
                    'wenn keine Rapporte fakturiert werden sollen darf so nicht verfahren werden
                    ClearArrayXML()
                    ' iAnzTab indexes the next free cell in arrString/arrTab/arrTabArt and
                    ' restarts at 0 for each coded row.
                    iAnzTab = 0
                End If

                ' strDatum is compared later with strDatum_alt, so a date is printed only on the
                ' first of several consecutive rows of the same day.
                If Not IsDBNull(dvFakturen.Item(s).Row.Item("RapporteDatum")) Then
                    strDatum = dvFakturen.Item(s).Row.Item("RapporteDatum")
                Else
                    strDatum = ""
                End If

                'wenn ein MWST-Code definiert ist, wird dieser in der Tabelle Leistungen nachgefragt,
                'ansonsten wird der im Kunden definierte MWST-Code gebraucht, der aktuelle wird dann als
                'konstante festgelegt. Der Fakturierungscode wird nachher wieder überschrieben.

                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Satz")) Then
                    ' Satz is the VAT rate in percent, for example 7.7. A null rate becomes 0,
                    ' which sets the row's VAT share to 0 in the domestic split.
                    dblMwSt = dvFakturen.Item(s).Row.Item("Satz")
                Else
                    dblMwSt = 0
                End If

                ' Null columns fall back to neutral values: LeistungenFaktor and ProAnzahl to 1;
                ' quantity, rate, discount and currency factor to 0.
                Dim Anzahl, AnsatzBetrag, LeistungenFaktor, ProAnzahl, Rabatt, WaehrungFaktor As Double
                Dim strLeistCode As Integer

                ' When InklExkl is null, strEreignisse keeps the previous row's value. In the
                ' split below, "I" divides VAT out of the amount and "E" computes it on top of the
                ' amount.
                If Not IsDBNull(dvFakturen.Item(s).Row.Item("InklExkl")) Then
                    strEreignisse = UCase(dvFakturen.Item(s).Row.Item("InklExkl"))
                End If

                strLeistCode = dvFakturen.Item(s).Row.Item("LeistungenCode")

                ' bolCodeOk marks the codes whose amount cell is written even when tInklFr is not
                ' "1": 700000, 700300, 700400 and the ranges 400000–599999 and 800000–899999.
                If strLeistCode = 700000 Or strLeistCode = 700300 Or strLeistCode = 700400 Or _
                   (strLeistCode >= 400000 And strLeistCode <= 599999) Or (strLeistCode >= 800000 And _
                    strLeistCode <= 899999) Then
                    bolCodeOk = True
                Else
                    bolCodeOk = False
                End If

                'wenn kein Betrag aber eine Anzahl angegeben ist????????????????....
                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Anzahl")) Then
                    Anzahl = dvFakturen.Item(s).Row.Item("Anzahl")
                Else
                    Anzahl = 0
                End If

                If Not IsDBNull(dvFakturen.Item(s).Row.Item("AnsatzBetrag")) Then
                    AnsatzBetrag = dvFakturen.Item(s).Row.Item("AnsatzBetrag")
                Else
                    AnsatzBetrag = 0
                End If
                If Not IsDBNull(dvFakturen.Item(s).Row.Item("LeistungenFaktor")) Then
                    LeistungenFaktor = dvFakturen.Item(s).Row.Item("LeistungenFaktor")
                Else
                    LeistungenFaktor = 1
                End If

                If Not IsDBNull(dvFakturen.Item(s).Row.Item("ProAnzahl")) Then
                    ProAnzahl = dvFakturen.Item(s).Row.Item("ProAnzahl")
                Else
                    ProAnzahl = 1
                End If

                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Rabatt")) Then
                    Rabatt = dvFakturen.Item(s).Row.Item("Rabatt")
                Else
                    Rabatt = 0
                End If

                If Not IsDBNull(dvFakturen.Item(s).Row.Item("WaehrungFaktor")) Then
                    WaehrungFaktor = dvFakturen.Item(s).Row.Item("WaehrungFaktor")
                Else
                    WaehrungFaktor = 0
                End If

                ' Codes 700000–799999 always use factor 1. The divisions by LeistungenFaktor in
                ' the 7xxxxx cases therefore divide by 1, and the amount stays Anzahl times any
                ' currency factor.
                If strLeistCode >= 700000 And strLeistCode <= 799999 Then
                    LeistungenFaktor = 1
                End If

                ' A currency factor is applied only when its magnitude is neither 0 nor 1. For
                ' example, Anzahl 10 with factor 1 and WaehrungFaktor 1.1 gives 11 and sets
                ' bolWaehrung, which later selects SummeLCodeFW. WaehrungFaktor 0 or 1 gives 10
                ' and selects SummeLCode.
                If Math.Abs(WaehrungFaktor) > 0 And Not Math.Abs(WaehrungFaktor) = 1 Then
                    dblBetrag = Anzahl * LeistungenFaktor * WaehrungFaktor
                    bolWaehrung = True
                Else
                    dblBetrag = Anzahl * LeistungenFaktor
                    bolWaehrung = False
                End If

                ' The code range selects the amount formula. Codes matched by no case, such as
                ' 700101–700199, 700401–799999 or anything below 100000, keep Anzahl times factor.
                Select Case strLeistCode

                    Case 100000 To 399999
                        ' Example: Anzahl 2, factor 1, AnsatzBetrag 120, ProAnzahl 1 and Rabatt 10
                        ' give 2 * 120 * 1 * 90 / 100 = 216. The raw quantity is also added to the
                        ' shared dblTotalStunden.
                        dblBetrag = dblBetrag * AnsatzBetrag * ProAnzahl * (100 - Rabatt) / 100
                        dblTotalStunden = dblTotalStunden + Anzahl

                    Case 400000 To 699999
                        ' For 400000–699999, Anzahl already holds the money amount, so only
                        ' ProAnzahl and the discount are applied. For example, 500 with ProAnzahl
                        ' 1 and 5 percent discount gives 475.
                        dblBetrag = dblBetrag * ProAnzahl * (100 - Rabatt) / 100

                    ' With the factor forced to 1, the advance amount is Anzahl passed through
                    ' fncConvertToDec05, and its sign is kept.
                    Case 700000 To 700100       '700000 bis 700100==Vorschuss, Anzahl ist der um den MWST
                        '                      Anteil reduzierte Betrag, Faktor muss 1 sein
                        dblBetrag = fncConvertToDec05(dblBetrag / LeistungenFaktor)

                    ' These three codes are negated after fncConvertToDec05, so an Anzahl of 50
                    ' yields -50 on the row.
                    Case 700200 To 700400       '700200 bis 700400==700200 Spesen, 700300 Mat Einkauf, 700400==Mat Verkauf
                        dblBetrag = fncConvertToDec05(-(dblBetrag / LeistungenFaktor))

                    Case 800000 To 899999

                        ' 800000 amounts stay positive on an akonto invoice and become negative
                        ' otherwise, which lowers dblTotal on a normal invoice.
                        If bolAkontoRechnung Then
                            dblBetrag = dblBetrag * ProAnzahl * (100 - Rabatt) / 100
                        Else
                            dblBetrag = -(dblBetrag * ProAnzahl * (100 - Rabatt) / 100)
                        End If

                    ' Unbilled hours are priced like hourly codes, and counted in dblTotalStunden,
                    ' only when cbMitNichtVerrLst is checked. Otherwise the amount stays Anzahl
                    ' times factor.
                    Case 900000 To 999999
                        'nicht verrechnete Lohnstunden  
                        If cbMitNichtVerrLst.Checked Then
                            dblBetrag = dblBetrag * AnsatzBetrag * ProAnzahl * (100 - Rabatt) / 100
                            dblTotalStunden = dblTotalStunden + Anzahl
                        End If

                End Select

                ' dblTotalStundenBetrag adds the amount of every coded row, in all ranges, before
                ' VAT is split off. It is compared with the row amount when spacing hourly lines
                ' in the per-day listing.
                dblTotalStundenBetrag = dblTotalStundenBetrag + dblBetrag

                Dim bolMwstPflichtig As Boolean

                ' 800000 rows enter neither the VAT accumulators nor the totals, unless akonto is
                ' printed (bolAkontoDrucken) or this is an akonto invoice.
                If Not (strLeistCode >= 800000 And strLeistCode <= 899999 And Not bolAkontoDrucken And Not bolAkontoRechnung) Then

                    ' On foreign invoices (bolAusland) no VAT is split. The full amount goes into
                    ' dblTotal only, never into dblTotalX.
                    If Not bolAusland Then

                        'Zuerst den MWSt Betrag des Artikels ausrechnen und entsprechend vom Brutto abziehen
                        If dblMwSt > 0 Then
                            ' Example with VAT included: 107.70 at 7.7 percent gives dblMWST2 =
                            ' 107.70 / 1.077 * 0.077 = 7.70 and a net of 100. For -107.70 the net
                            ' is -100 and dblMWST2 becomes -7.70, so the VAT share carries the
                            ' sign of the amount.
                            If strEreignisse = "I" Then
                                bolAHVPlichtig = True
                                dblMWST2 = Math.Abs(dblBetrag) / (1 + dblMwSt / 100) * (dblMwSt / 100)
                                If dblBetrag < 0 Then
                                    dblBetrag = -(Math.Abs(dblBetrag) - dblMWST2)
                                Else
                                    dblBetrag = dblBetrag - dblMWST2
                                End If
                                If dblBetrag < 0 Then
                                    dblMWST2 = -dblMWST2          'ergebnisse korrigieren
                                End If
                            ElseIf strEreignisse = "E" Then
                                ' With VAT excluded, the amount stays net and the VAT is computed
                                ' on its magnitude with the amount's sign, so -200 at 8 percent
                                ' gives -16.
                                dblMWST2 = Math.Abs(dblBetrag) * dblMwSt / 100
                                If dblBetrag < 0 Then
                                    dblMWST2 = -dblMWST2
                                End If
                            End If
                        Else
                            dblMWST2 = 0
                        End If

                        'jetzt die MWSt aufsummieren. Zur Berechnung die Methode LesenJahrMWST1 als Function=Liste.MWST  
                        '"über "Filter" durchführen um den korrekten Tax-Satz aus zuwählen.
                        iCase = dvFakturen.Item(s).Row.Item("MWSTCode")

                        ' iCase comes from MWSTCode. LesenJahrMWST1 with code and rate decides
                        ' whether the VAT goes to the liable accumulators or to their X
                        ' counterparts. MWSTCode 2 and 4 feed tMWST1 with TaxPer2_4, 3 and 5 feed
                        ' tMWST2 with TaxPer3_5, and any other MWSTCode adds nothing.
                        bolMwstPflichtig = False
                        'aufrufen von Liste.MWST im Mode= 1 mit ParameterLeistungsCode und ParameterTax
                        If LesenJahrMWST1(strLeistCode, dblMwSt) > 0 Then bolMwstPflichtig = True
                        Select Case iCase
                            Case 2

                                If bolMwstPflichtig Then
                                    TaxPer2_4 = dblMwSt / 100
                                    tMWST1 += dblMWST2
                                Else
                                    TaxPer2_4X = dblMwSt / 100
                                    tMWST1X += dblMWST2
                                End If

                            ' Code 4 sets TaxPer2_4 even for non-liable rows. For 800000 rows
                            ' outside an akonto invoice it subtracts the share; since those rows
                            ' are negative, dblMWST2 is negative too, and subtracting it raises
                            ' the accumulator by its magnitude.
                            Case 4
                                TaxPer2_4 = dblMwSt / 100
                                If bolMwstPflichtig Then
                                    If strLeistCode >= 800000 And strLeistCode < 900000 And Not bolAkontoRechnung Then
                                        tMWST1 -= dblMWST2
                                    Else
                                        tMWST1 += dblMWST2
                                    End If
                                Else

                                    If strLeistCode >= 800000 And strLeistCode < 900000 And Not bolAkontoRechnung Then
                                        tMWST1X -= dblMWST2
                                    Else
                                        tMWST1X += dblMWST2
                                    End If

                                End If

                            ' Codes 3 and 5 are handled identically, each choosing between the
                            ' liable and the X accumulator.
                            Case 3
                                If bolMwstPflichtig Then
                                    TaxPer3_5 = dblMwSt / 100
                                    tMWST2 += dblMWST2
                                Else
                                    TaxPer3_5X = dblMwSt / 100
                                    tMWST2X += dblMWST2
                                End If

                            Case 5
                                If bolMwstPflichtig Then
                                    TaxPer3_5 = dblMwSt / 100
                                    tMWST2 += dblMWST2
                                Else
                                    TaxPer3_5X = dblMwSt / 100
                                    tMWST2X += dblMWST2
                                End If

                        End Select

                        'wenn Akontorechnung am Schluss und keine MWST-Rechnung 
                        If bolAkontoSchluss And (strLeistCode >= 800000 And strLeistCode <= 899999) _
                        And Not bolAkontoRechnung Then

                            ' For 800000 rows on an akonto final invoice that is not itself an
                            ' akonto invoice, the VAT magnitude is taken off the already negative
                            ' net. For example, net -100 with VAT -7.70 adds -107.70 to dblTotal.
                            dblMWST2 = Math.Abs(dblMWST2)
                            dblTotal = dblTotal + dblBetrag - dblMWST2
                            If Not bolMwstPflichtig Then
                                dblTotalX = dblTotalX + (dblBetrag - dblMWST2)
                            End If
                        Else
                            ' In every other case the net amount is added to dblTotal, and also to
                            ' dblTotalX when the row is not VAT-liable.
                            dblTotal = dblTotal + dblBetrag
                            If Not bolMwstPflichtig Then
                                dblTotalX = dblTotalX + dblBetrag
                            End If
                        End If

                    Else
                        dblTotal = dblTotal + dblBetrag
                    End If

                End If

                ' In the per-day listing, bolZeile decides which codes get their own dated line.
                ' The base set is 100000–399999 and 600000–699999. cbHonorarSpesen widens it to
                ' all of 100000–699999 plus 700000, cbZuAb adds 700100 and 700200, and
                ' cbMitNichtVerrLst adds every code from 900000 up.
                If cbMitLstProTag.Checked Then
                    'hier ist die Berechnung um Spesen und Honorare auszuweisen, wird vorher auf
                    'Properties abgefragt.

                    If Not cbHonorarSpesen.Checked Then
                        If cbMitNichtVerrLst.Checked Then
                            If cbZuAb.Checked Then
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 399999 Or _
                                           strLeistCode >= 600000 And strLeistCode <= 699999 Or _
                                           strLeistCode = 700100 Or strLeistCode = 700200 Or strLeistCode >= 900000)
                            Else
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 399999 Or _
                                           strLeistCode >= 600000 And strLeistCode <= 699999 Or strLeistCode >= 900000)
                            End If
                        Else
                            If cbZuAb.Checked Then
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 399999 Or _
                                           strLeistCode >= 600000 And strLeistCode <= 699999 Or _
                                           strLeistCode = 700100 Or strLeistCode = 700200)
                            Else
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 399999 Or _
                                           strLeistCode >= 600000 And strLeistCode <= 699999)
                            End If
                        End If
                    Else
                        If cbMitNichtVerrLst.Checked Then
                            If cbZuAb.Checked Then
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 699999 Or _
                                       strLeistCode = 700000 Or strLeistCode = 700100 Or strLeistCode = 700200 Or strLeistCode >= 900000)
                            Else
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 699999 Or _
                                       strLeistCode = 700000 Or strLeistCode >= 900000)
                            End If
                        Else
                            If cbZuAb.Checked Then
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 699999 Or _
                                           strLeistCode = 700000 Or strLeistCode = 700100 Or strLeistCode = 700200)
                            Else
                                bolZeile = (strLeistCode >= 100000 And strLeistCode <= 699999 Or _
                                           strLeistCode = 700000)
                            End If
                        End If
                    End If

                    ' In the per-day listing a row with VAT included shows its gross amount again.
                    ' The VAT share, rounded through the "n" format and parsed back, is added to
                    ' the net, so net 100 plus 7.70 prints 107.70. Rows with VAT excluded keep
                    ' their net.
                    If Not bolAusland Then
                        If bolZeile AndAlso dblMWST2 <> 0 Then
                            If strEreignisse = "I" Then
                                If dblBetrag < 0 Then
                                    dblBetrag = -(Math.Abs(dblBetrag) + CDbl(dblMWST2.ToString("n")))
                                Else
                                    dblBetrag = dblBetrag + CDbl(dblMWST2.ToString("n"))
                                End If

                            ElseIf strEreignisse = "E" Then
                                dblBetrag = dblBetrag
                            End If
                        End If
                    End If
                End If


                ' The description follows strSprache. Romanisch uses the German column, and a null
                ' translation falls back to Bezeichnung.
                Select Case strSprache

                    Case "deutsch"
                        If Not IsDBNull(dvFakturen.Item(s).Row.Item("Deutsch")) Then
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Deutsch")
                        Else
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                        End If
                    Case "französisch"
                        If Not IsDBNull(dvFakturen.Item(s).Row.Item("Franzoesisch")) Then
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Franzoesisch")
                        Else
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                        End If
                    Case "italienisch"
                        If Not IsDBNull(dvFakturen.Item(s).Row.Item("Italienisch")) Then
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Italienisch")
                        Else
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                        End If
                    Case "englisch"
                        If Not IsDBNull(dvFakturen.Item(s).Row.Item("Englisch")) Then
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Englisch")
                        Else
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                        End If
                    Case "romanisch"
                        If Not IsDBNull(dvFakturen.Item(s).Row.Item("Deutsch")) Then
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Deutsch")
                        Else
                            Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                        End If
                    Case Else
                        Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")

                End Select

                ' A translation that is blank after trimming also falls back to Bezeichnung.
                If (Bezeichnung.Trim.Length = 0) Then
                    Bezeichnung = dvFakturen.Item(s).Row.Item("Bezeichnung")
                End If

                ' With cbZuAb unchecked, 700100 and 700200 rows produce no output at all, although
                ' their amounts have already entered the totals and VAT accumulators above.
                If (strLeistCode = 700100 Or strLeistCode = 700200) And Not cbZuAb.Checked Then
                    GoTo RowsNext
                End If

                ' Lines chosen by bolZeile consist of a first cell holding the date, or a marker
                ' on internal invoices, followed by the description or the first comment line.
                If bolZeile Then
                    ' Fee and expense codes are left out here when cbHonorarSpesen is checked, and
                    ' 700300/700400 never get a dated line.
                    If Not (cbHonorarSpesen.Checked And (strLeistCode >= 400000 And strLeistCode <= 599999 Or strLeistCode = 700000)) Then
                        If Not (strLeistCode = 700300 Or strLeistCode = 700400) Then
                            If Not IsDBNull(dvFakturen.Item(s).Row.Item("RapporteDatum")) AndAlso Not cbOhneLst.Checked Then
                                ' On internal invoices (bolRechnungIntern), 600000 rows show "1"
                                ' and 800000 rows show "./." in the first cell instead of the
                                ' date. Rows with a null date, or with cbOhneLst checked, get no
                                ' first cell.
                                If (strLeistCode >= 600000 And strLeistCode <= 699999) And bolRechnungIntern Then
                                    arrString(iAnzTab) = "1"
                                    iAnzTab += 1
                                Else
                                    If (strLeistCode >= 800000 And strLeistCode <= 899999) And bolRechnungIntern Then
                                        arrString(iAnzTab) = "./."
                                        iAnzTab += 1
                                    Else

                                        ' For example, three consecutive rows of the same day show
                                        ' the date on the first row and two blanks on the others.
                                        If strDatum <> strDatum_alt Then
                                            arrString(iAnzTab) = dvFakturen.Item(s).Row.Item("RapporteDatum")
                                            strDatum_alt = strDatum
                                        Else
                                            arrString(iAnzTab) = "  "
                                        End If
                                        iAnzTab += 1
                                    End If
                                End If
                            End If

                            If Not Bezeichnung = Nothing AndAlso Not cbOhneLst.Checked Then
                                ' Internal 600000 and 800000 rows take their text from the first
                                ' comment line via Zeile1vonKommentar. Other rows show the
                                ' description only when arrString(0) already holds text, such as
                                ' the date.
                                If ((strLeistCode >= 600000 And strLeistCode <= 699999) Or (strLeistCode >= 800000 And strLeistCode <= 899999)) And bolRechnungIntern Then
                                    arrString(iAnzTab) = Zeile1vonKommentar(dvFakturen.Item(s).Row.Item("Kommentar"))
                                    arrTab(iAnzTab) = CInt(lrandChr1)
                                    arrTabArt(iAnzTab) = 0
                                    iAnzTab += 1
                                Else
                                    If arrString(0).Length > 0 Then
                                        arrString(iAnzTab) = Bezeichnung
                                        arrTab(iAnzTab) = CInt(lrandChr1)
                                        arrTabArt(iAnzTab) = 0
                                        iAnzTab += 1
                                    End If
                                End If
                            End If
                            ' intAnzZeilen counts produced lines across calls. Spacing for other
                            ' codes in the per-day listing is added only once it exceeds 1.
                            intAnzZeilen += 1
                        End If
                    End If
                Else
                    ' Rows not chosen by bolZeile form the grouped listing, where a description is
                    ' printed once for each run of equal description and VAT rate.
                    If Not (cbHonorarSpesen.Checked And (strLeistCode >= 400000 And strLeistCode <= 599999 Or strLeistCode = 700000)) Then
                        If Not Bezeichnung = Nothing Then
                            If Bezeichnung.Trim.Length > 0 Then
                                ' This branch covers hourly codes, the 600000s, the rebates
                                ' 700300/700400, 700100/700200 with cbZuAb, and unbilled hours
                                ' with cbMitNichtVerrLst. Fees 400000–599999, 700000 and akonto
                                ' codes take the Else branch.
                                If strLeistCode >= 100000 And strLeistCode <= 399999 Or _
                                   strLeistCode >= 600000 And strLeistCode <= 699999 Or _
                                   cbZuAb.Checked And (strLeistCode = 700100 Or strLeistCode = 700200) Or _
                                   strLeistCode = 700300 Or strLeistCode = 700400 Or _
                                   cbMitNichtVerrLst.Checked And strLeistCode >= 900000 Then

                                    '                     Spesenrabatt=700300          Materialrabatt=700400
                                    If (strBez <> Bezeichnung Or dblComp <> dblMwSt) AndAlso _
                                    (Not cbOhneLst.Checked Or strLeistCode = 700300 Or strLeistCode = 700400) Then

                                        ' The text is printed only when it differs from the
                                        ' previous description or the VAT rate changed. With
                                        ' cbOhneLst checked, only the rebate rows still get it.
                                        ' LeistSchriftF "1" prefixes the text with "%".
                                        If LeistSchriftF = "1" Then
                                            arrString(iAnzTab) = "%" & Bezeichnung
                                        Else
                                            arrString(iAnzTab) = Bezeichnung
                                        End If

                                        iAnzTab = iAnzTab + 1
                                        intAnzZeilen += 1
                                    End If
                                Else

                                    ' The same duplicate check applies to fees, advances and
                                    ' akonto rows.
                                    If strBez <> Bezeichnung Or dblComp <> dblMwSt Then

                                        'hier die Akontozahlungen in der Liste als Zahlungseingang ersichtlich machen.
                                        ' entweder Akonto ausweisen oder Selber Verrechnen
                                        If strLeistCode >= 800000 And strLeistCode <= 899999 Then
                                            ' An 800000 row whose FakturenArt is not 2 sets the
                                            ' shared bolAkontoZahlungen. This method never clears
                                            ' it, so later akonto rows in the same call are also
                                            ' shown as payments.
                                            If dvFakturen.Item(s).Row.Item("FakturenArt") <> 2 Then bolAkontoZahlungen = True
                                        End If

                                        ' As with the totals, akonto rows are skipped unless
                                        ' akonto is printed or this is an akonto invoice.
                                        If Bezeichnung.Trim.Length > 0 AndAlso Not (strLeistCode >= 800000 And strLeistCode <= 899999 And Not bolAkontoDrucken And _
                                                Not bolAkontoRechnung) Then

                                            ' An akonto payment gets a "./." cell at tab 0 and the
                                            ' first comment line at lrandChr1. Other rows show the
                                            ' description unless cbOhneLst is checked.
                                            If strLeistCode >= 800000 And strLeistCode <= 899999 And bolAkontoZahlungen Then
                                                arrString(iAnzTab) = "./."
                                                arrTab(iAnzTab) = 0
                                                arrTabArt(iAnzTab) = 0
                                                iAnzTab += 1
                                                arrString(iAnzTab) = Zeile1vonKommentar(dvFakturen.Item(s).Row.Item("Kommentar"))
                                                arrTab(iAnzTab) = CInt(lrandChr1)
                                                arrTabArt(iAnzTab) = 0
                                                iAnzTab += 1
                                            Else
                                                If Not cbOhneLst.Checked Then
                                                    arrString(iAnzTab) = Bezeichnung
                                                    iAnzTab += 1
                                                End If
                                            End If

                                            intAnzZeilen += 1

                                        End If
                                    End If
                                End If
                                ' The description and rate are remembered even when nothing was
                                ' printed, so the next row is always compared with this one.
                                strBez = Bezeichnung                ' Bezeichnung merken um doppelzeilen zu vermeiden...
                                dblComp = dblMwSt
                            End If
                        End If
                    End If
                End If


                ' Detail columns (VAT rate, unit, quantity, rate, discount) are added only for
                ' codes 100000–699999, or from 900000 with cbMitNichtVerrLst. They appear only
                ' while code or rate differ from the stored group key.
                If strLeistCode >= 100000 And strLeistCode <= 699999 Or (cbMitNichtVerrLst.Checked And strLeistCode >= 900000) Then
                    If cbMitLstProTag.Checked Or Not (FakZwischentotale) Then

                        ' For example, a rate of 7.7 produces the cell "7.70% MWST" at lrandMWST,
                        ' formatted by the current culture.
                        If tInklMWST = "1" AndAlso (iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt) Then

                            If dblMwSt > 0 AndAlso Not cbOhneLst.Checked Then
                                strMWST = dblMwSt.ToString("n")
                                strMWST = strMWST & "% MWST"
                                arrString(iAnzTab) = strMWST
                                arrTab(iAnzTab) = CInt(lrandMWST)
                                arrTabArt(iAnzTab) = 0
                                iAnzTab = iAnzTab + 1
                            End If
                        End If
                        ' Unit and quantity are shown only for hourly and unbilled-hour codes.
                        ' Outside the per-day listing, the quantity is replaced by SummeAnzahlCode
                        ' for the whole code/rate group.
                        If tInklStd = "1" And (strLeistCode >= 100000 And strLeistCode <= 399999 Or cbMitNichtVerrLst.Checked And strLeistCode >= 900000) Then
                            If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Einheit")) AndAlso Not cbOhneLst.Checked Then
                                    arrString(iAnzTab) = dvFakturen.Item(s).Row.Item("Einheit")
                                    arrTab(iAnzTab) = CInt(lrandChr2)
                                    arrTabArt(iAnzTab) = 0
                                    iAnzTab = iAnzTab + 1
                                End If
                                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Anzahl")) Then
                                    If Not cbMitLstProTag.Checked Then
                                        Anzahl = SummeAnzahlCode(strLeistCode, dblMwSt)
                                    End If
                                    If Not cbOhneLst.Checked Then
                                        arrString(iAnzTab) = Anzahl.ToString("n")
                                        arrTab(iAnzTab) = CInt(lrandChr3)
                                        arrTabArt(iAnzTab) = 3
                                        iAnzTab = iAnzTab + 1
                                    End If
                                End If
                            End If
                        End If
                        ' With tInklaFr "1", hourly codes show the currency text with Code and the
                        ' AnsatzBetrag. A rate of 0 or less is left out.
                        If tInklaFr = "1" And (strLeistCode >= 100000 And strLeistCode <= 399999 Or cbMitNichtVerrLst.Checked And strLeistCode >= 900000) Then
                            If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                If Not IsDBNull(dvFakturen.Item(s).Row.Item("Code")) AndAlso Not cbOhneLst.Checked Then
                                    arrString(iAnzTab) = strWaehrung & " " & CStr(dvFakturen.Item(s).Row.Item("Code"))
                                    arrTab(iAnzTab) = CInt(lrandChr4)
                                    arrTabArt(iAnzTab) = 0
                                    iAnzTab = iAnzTab + 1
                                End If
                                If AnsatzBetrag > 0 AndAlso Not cbOhneLst.Checked Then
                                    arrString(iAnzTab) = AnsatzBetrag.ToString("n")
                                    arrTab(iAnzTab) = CInt(lrandChr5)
                                    arrTabArt(iAnzTab) = 3
                                    iAnzTab = iAnzTab + 1
                                End If
                            End If
                        End If
                        If tInklPosRabatt = "1" AndAlso (iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt) Then
                            If Rabatt > 0 AndAlso Not cbOhneLst.Checked Then
                                ' For example, Rabatt 10 is written as "-10" at lrandChr6,
                                ' followed by a "  %" cell 40 units to the right, both of cell
                                ' type 3.
                                arrString(iAnzTab) = -CDbl(Rabatt.ToString("n"))        'Rabatt als Negativbetrag
                                arrTab(iAnzTab) = CInt(lrandChr6)
                                arrTabArt(iAnzTab) = 3
                                iAnzTab = iAnzTab + 1
                                arrString(iAnzTab) = "  %"
                                arrTab(iAnzTab) = CInt(lrandChr6 + 40)
                                arrTabArt(iAnzTab) = 3
                                iAnzTab = iAnzTab + 1
                            End If
                        End If
                    End If

                End If

                ' Rows with bolCodeOk, or every row when tInklFr is "1", receive an amount cell
                ' through InsertCurrBetrag. All other rows are written as text-only lines in the
                ' Else branch.
                If tInklFr = "1" Or bolCodeOk Then        'alles ausser Kommentare, leerzeichen usw...
                    Select Case strLeistCode
                        Case 100000 To 399999, 900000 To 999999
                            ' With FakZwischentotale set, hourly rows are written with their text
                            ' cells only, without an amount.
                            If Not FakZwischentotale Then

                                If cbMitLstProTag.Checked Then
                                    If Not cbOhneLst.Checked Then
                                        ' In the per-day listing each hourly row prints its own
                                        ' amount. A spacer line is added when bolZeilenAbstand is
                                        ' set and the running dblTotalStundenBetrag exceeds this
                                        ' row's amount.
                                        If bolZeilenAbstand And dblTotalStundenBetrag > dblBetrag Then
                                            ZeileSchreibenXMLleer(1)
                                        End If
                                        InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)
                                    End If
                                Else
                                    ' Outside the per-day listing, the first row of a code/rate
                                    ' group prints the summed amount and stores the group key.
                                    ' Following rows with the same key print nothing.
                                    If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                        If bolWaehrung Then
                                            dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                        Else
                                            'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                            dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                        End If

                                        If Not cbOhneLst.Checked Then
                                            If bolZeilenAbstand Then
                                                ZeileSchreibenXMLleer(1)
                                            End If

                                            InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)

                                        End If
                                        iLeistCodeAlt = strLeistCode
                                        dblMwSt_Alt = dblMwSt

                                    End If
                                End If
                            Else
                                ZeileSchreibenXML(iAnzTab, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")
                            End If

                        ' Fees 400000–599999 print in the Sp columns. ZwischenTZaehlerBar makes
                        ' sure only one blank line precedes the first such block, and this method
                        ' never resets it.
                        Case 400000 To 599999
                            If Not (cbMitLstProTag.Checked And cbHonorarSpesen.Checked) Then
                                If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                    If bolWaehrung Then
                                        dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                    Else
                                        'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                        dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                    End If
                                    ' With cbHonorarSpesen checked, the sum is still computed and
                                    ' the group key updated, but no amount line is written.
                                    If Not cbHonorarSpesen.Checked Then
                                        If Not cbOhneLst.Checked Then
                                            If ZwischenTZaehlerBar = 0 Then
                                                ZeileSchreibenXMLleer(1)
                                                ZwischenTZaehlerBar += 1
                                            End If

                                            InsertCurrBetrag(dvFakturen, s, CInt(lrandFrSp), CInt(lrandBetragSp), dblBetrag)

                                        End If
                                    End If
                                    iLeistCodeAlt = strLeistCode
                                    dblMwSt_Alt = dblMwSt
                                End If
                            End If

                        Case 700000
                            If Not (cbMitLstProTag.Checked And cbHonorarSpesen.Checked) Then
                                If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                    ' Code 700000 also gets the VAT rate cell ahead of its summed
                                    ' amount, in the same format as the detail columns.
                                    If tInklMWST = "1" AndAlso (iLeistCodeAlt <> strLeistCode Or _
                       dblMwSt_Alt <> dblMwSt) Then
                                        If dblMwSt > 0 AndAlso Not cbOhneLst.Checked Then
                                            strMWST = dblMwSt.ToString("n")
                                            strMWST = strMWST & "% MWST"
                                            arrString(iAnzTab) = strMWST
                                            arrTab(iAnzTab) = CInt(lrandMWST)
                                            arrTabArt(iAnzTab) = 0
                                            iAnzTab = iAnzTab + 1
                                        End If
                                    End If
                                    If bolWaehrung Then
                                        dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                    Else
                                        'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                        dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                    End If

                                    If Not cbHonorarSpesen.Checked Then
                                        If Not cbOhneLst.Checked Then
                                            If ZwischenTZaehlerBar = 0 Then
                                                ZeileSchreibenXMLleer(1)
                                                ZwischenTZaehlerBar += 1
                                            End If

                                            InsertCurrBetrag(dvFakturen, s, CInt(lrandFrSp), CInt(lrandBetragSp), dblBetrag)

                                        End If
                                    End If
                                    iLeistCodeAlt = strLeistCode
                                    dblMwSt_Alt = dblMwSt
                                End If
                            End If

                        Case 700100, 700200

                            ' In the per-day listing each 700100/700200 row prints its own amount.
                            ' Otherwise the group is summed, and 700200 has its sign flipped after
                            ' summing.
                            If cbMitLstProTag.Checked Then
                                If Not cbOhneLst.Checked Then
                                    If ZwischenTZaehlerBar = 0 Then
                                        ZeileSchreibenXMLleer(1)
                                        ZwischenTZaehlerBar += 1
                                    End If

                                    If bolZeilenAbstand AndAlso Not cbOhneLst.Checked Then
                                        ZeileSchreibenXMLleer(1)
                                    End If
                                    InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)

                                End If
                            Else
                                If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                    If bolWaehrung Then
                                        dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                    Else
                                        'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                        dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                    End If
                                    If strLeistCode = 700200 Then
                                        dblBetrag = dblBetrag * -1
                                    End If

                                    If Not cbOhneLst.Checked Then
                                        If ZwischenTZaehlerBar = 0 Then
                                            ZeileSchreibenXMLleer(1)
                                            ZwischenTZaehlerBar += 1
                                        End If

                                        If bolZeilenAbstand AndAlso Not cbOhneLst.Checked Then
                                            ZeileSchreibenXMLleer(1)
                                        End If
                                        InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)

                                    End If
                                    iLeistCodeAlt = strLeistCode
                                    dblMwSt_Alt = dblMwSt

                                End If
                            End If

                        Case 700300, 700400 'Spesen- und Materialrabatt
                            ' Rebate groups print even with cbOhneLst checked. They are preceded
                            ' by AnzZvRabatt blank lines and also advance ZwischenTZaehlerBar,
                            ' which suppresses the single spacer in front of later fee blocks.
                            If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                If bolWaehrung Then
                                    dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                Else
                                    'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                    dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                End If

                                ZeileSchreibenXMLleer(AnzZvRabatt)
                                ZwischenTZaehlerBar += 1

                                InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)

                                iLeistCodeAlt = strLeistCode
                                dblMwSt_Alt = dblMwSt
                            End If

                        Case Else
                            ' In the per-day listing, other codes except akonto print each row's
                            ' own amount. A spacer is added once more than one line has been
                            ' produced.
                            If cbMitLstProTag.Checked And Not (strLeistCode >= 800000 And strLeistCode <= 899999) Then
                                If bolZeilenAbstand AndAlso intAnzZeilen > 1 Then
                                    ZeileSchreibenXMLleer(1)
                                End If
                                InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)
                            Else
                                If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                                    If bolWaehrung Then
                                        dblBetrag = SummeLCodeFW(strLeistCode, dblMwSt, strEreignisse)
                                    Else
                                        'hier die gesplitteten zeilen zu einem LeistungsCode zusammenfassen... 
                                        dblBetrag = SummeLCode(strLeistCode, dblMwSt, strEreignisse)
                                    End If
                                    If (strLeistCode >= 800000 And strLeistCode <= 899999) Then
                                        ' On an akonto invoice the summed akonto amount is negated
                                        ' before it is printed.
                                        If bolAkontoRechnung Then
                                            dblBetrag = -1 * dblBetrag
                                            If Not cbOhneLst.Checked Then
                                                InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)
                                            End If
                                        Else                            'mwst-Berechnung bei normaler Rechung
                                            'Die MWST muss von Brutto abgezogen werden
                                            If Not (bolAHVPlichtig And Not bolAkontoSchluss) Then 'so nur wenn nicht AHV-Pflichtig und Akontoschluss
                                                If bolAkontoSchluss Then
                                                    If Not bolAusland Then
                                                        If dblMwSt > 0 Then
                                                            If strEreignisse = "I" Then
                                                                ' With VAT included, the VAT is computed on the full
                                                                ' amount and rounded to a twentieth. For example,
                                                                ' 1003 at 7.7 percent gives 77.231; times 20 is
                                                                ' 1544.62, Math.Round gives 1545, and divided by 20
                                                                ' that is 77.25, which is subtracted.
                                                                dblMWST2 = Math.Round(Math.Abs(dblBetrag) / 100 * dblMwSt * 20) / 20
                                                                dblBetrag = dblBetrag - dblMWST2
                                                            ElseIf strEreignisse = "E" Then
                                                                ' With VAT excluded, the VAT is added to the
                                                                ' magnitude in the direction of the sign, so -100 at
                                                                ' 8 percent gives -108 and 100 gives 108.
                                                                If dblBetrag < 0 Then
                                                                    dblBetrag = dblBetrag - Math.Abs(dblBetrag) * dblMwSt / 100
                                                                Else
                                                                    dblBetrag = dblBetrag + Math.Abs(dblBetrag) * dblMwSt / 100
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                            ' Akonto lines are written only when bolAkontoDrucken
                                            ' is set and bolAkontoNurTotal is not. The first one
                                            ' is preceded by a blank line, counted in
                                            ' ZwischenTZaehlerAkonto.
                                            If (Not cbOhneLst.Checked Or strLeistCode >= 800000 And strLeistCode < 900000) AndAlso (bolAkontoDrucken And Not bolAkontoNurTotal) Then
                                                If ZwischenTZaehlerAkonto = 0 Then
                                                    ZeileSchreibenXMLleer(1)
                                                    ZwischenTZaehlerAkonto += 1
                                                End If
                                                If tInklMWST = "1" AndAlso (iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt) Then
                                                    If dblMwSt > 0 AndAlso Not cbOhneLst.Checked Then
                                                        strMWST = dblMwSt.ToString("n")
                                                        strMWST = strMWST & "% MWST"
                                                        arrString(iAnzTab) = strMWST
                                                        arrTab(iAnzTab) = CInt(lrandMWST)
                                                        arrTabArt(iAnzTab) = 0
                                                        iAnzTab = iAnzTab + 1
                                                    End If
                                                End If

                                                ' On an akonto final invoice the amount goes into
                                                ' the normal amount columns, otherwise into the Sp
                                                ' columns.
                                                If bolAkontoSchluss Then
                                                    InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)
                                                Else
                                                    InsertCurrBetrag(dvFakturen, s, CInt(lrandFrSp), CInt(lrandBetragSp), dblBetrag)
                                                End If

                                            End If

                                        End If
                                    Else

                                        ' The remaining codes print their group sum unless
                                        ' cbOhneLst is checked.
                                        If Not cbOhneLst.Checked And Not (strLeistCode = 700300 Or strLeistCode = 700400) Then   'Spesenrabatt=700300, Materialrabatt=700400 (nicht anzeigen)
                                            InsertCurrBetrag(dvFakturen, s, CInt(lrandFr), CInt(lrandBetrag), dblBetrag)
                                        End If
                                    End If

                                    iLeistCodeAlt = strLeistCode
                                    dblMwSt_Alt = dblMwSt
                                End If
                            End If
                    End Select
                Else
                    ' Rows without an amount cell: in the per-day listing every row's cells are
                    ' written. Otherwise only the first row of a code/rate group is written, and
                    ' only when its first cell holds text.
                    If cbMitLstProTag.Checked Then
                        If bolZeilenAbstand Then
                            ZeileSchreibenXMLleer(1)
                        End If
                        ZeileSchreibenXML(iAnzTab, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")
                    Else
                        If iLeistCodeAlt <> strLeistCode Or dblMwSt_Alt <> dblMwSt Then
                            If arrString(0).Length > 0 Then
                                If bolZeilenAbstand Then
                                    ZeileSchreibenXMLleer(1)
                                End If
                                ZeileSchreibenXML(iAnzTab, arrString, CDbl(hSchrift), arrTab, arrTabArt, 0, False, False, False, "")
                            End If
                            iLeistCodeAlt = strLeistCode
                            dblMwSt_Alt = dblMwSt
                        End If
                    End If
                End If

                ' The cells and iAnzTab are cleared after each row, so the comment below fills
                ' from cell 0 and the next row starts empty.
                ClearArrayXML()
                iAnzTab = 0

                'Kommentarbildung

                If cbMitKommentar.Checked Then

                    ' A comment needs cbMitKommentar and more than one non-blank character. It is
                    ' suppressed for fees when cbHonorarSpesen is checked, for akonto rows with
                    ' bolAkontoNurTotal, and entirely when cbOhneLst is checked.
                    If Not IsDBNull(dvFakturen.Item(s).Row.Item("Kommentar")) Then
                        Bezeichnung = dvFakturen.Item(s).Row.Item("Kommentar")

                        If Bezeichnung.Trim.Length > 1 Then
                            If Not (cbHonorarSpesen.Checked And (strLeistCode >= 400000 And strLeistCode <= 599999 Or strLeistCode = 700000)) Then
                                If Not (strLeistCode >= 800000 And strLeistCode <= 899999 And bolAkontoNurTotal) Then
                                    If Not cbOhneLst.Checked Then
                                        If cbMitLstProTag.Checked Then
                                            ' In the per-day listing, internal-invoice comments
                                            ' for 600000, 700300–700400 and 800000 rows start at
                                            ' lrandChr1. Fee, expense and akonto comments start at
                                            ' tKommentarTab, with akonto comments dropped unless
                                            ' akonto is printed in detail or this is an akonto
                                            ' invoice. All other comments start at lrandChr1.
                                            If ((strLeistCode >= 600000 And strLeistCode <= 699999) Or (strLeistCode >= 700300 And strLeistCode <= 700400) Or (strLeistCode >= 800000 And strLeistCode <= 899999)) And bolRechnungIntern Then
                                                arrTab(0) = CInt(lrandChr1)
                                                arrString(0) = dvFakturen.Item(s).Row.Item("Kommentar")
                                                Zeile1ffvonKommentar(arrString(0), CInt(hSchrift), strLeistCode, CInt(lrandChr1), 999)
                                            Else

                                                If (strLeistCode >= 400000 And strLeistCode <= 599999) Or ((strLeistCode >= 700000 And strLeistCode < 900000)) Then
                                                    If Not (strLeistCode >= 800000 And strLeistCode < 900000 And Not bolAkontoRechnung And (bolAkontoNurTotal Or Not bolAkontoDrucken)) Then
                                                        arrTab(0) = tKommentarTab
                                                        arrString(0) = dvFakturen.Item(s).Row.Item("Kommentar")
                                                        Zeile1ffvonKommentar(arrString(0), CInt(hSchrift), strLeistCode, tKommentarTab, 999)
                                                    End If
                                                Else
                                                    arrString(0) = dvFakturen.Item(s).Row.Item("Kommentar")
                                                    arrTab(0) = CInt(lrandChr1)
                                                    Zeile1ffvonKommentar(arrString(0), CInt(hSchrift), strLeistCode, CInt(lrandChr1), 999)
                                                End If
                                            End If

                                        Else
                                            ' Outside the per-day listing, every comment starts at
                                            ' tKommentarTab. Akonto comments appear only when
                                            ' akonto is printed or this is an akonto invoice.
                                            If Not (strLeistCode >= 800000 And strLeistCode < 900000 And Not bolAkontoRechnung And Not bolAkontoDrucken) Then
                                                If strLeistCode >= 800000 And strLeistCode < 900000 And (bolAkontoRechnung Or bolAkontoDrucken) Then
                                                    arrTab(0) = tKommentarTab
                                                    arrString(0) = dvFakturen.Item(s).Row.Item("Kommentar")
                                                    Zeile1ffvonKommentar(arrString(0), CInt(hSchrift), strLeistCode, tKommentarTab, 999)
                                                Else
                                                    If Not (strLeistCode >= 800000 And strLeistCode < 900000 And bolAkontoNurTotal) Then
                                                        arrTab(0) = tKommentarTab
                                                        arrString(0) = dvFakturen.Item(s).Row.Item("Kommentar")
                                                        Zeile1ffvonKommentar(arrString(0), CInt(hSchrift), strLeistCode, tKommentarTab, 999)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                        ' bolKursiv is reset after every row with a non-null Kommentar, whether or
                        ' not the comment was printed.
                        bolKursiv = False
                    End If
                End If

' Target of the jump taken by 700100/700200 rows when cbZuAb is unchecked. These rows skip all
' output but keep their share of the totals.
RowsNext:
            Next
        End If

    End Function

#End Region

End Class
