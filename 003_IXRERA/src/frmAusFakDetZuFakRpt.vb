' Loads the Crystal Reports file named by strBericht into one shared ReportDocument, binds
' DsAuswertung to it, fills its parameters according to intListe, intDetail1, intDetail2 and
' intDetail3, and shows the result in CRViewer1. The caller sets the public fields first and then
' calls Drucken; a report path or parameter name the report lacks ends in a message box, not an
' exception. For intListe 4, GetTotals first builds per-invoice totals from the first table of
' FakturenDS. The default printer is switched to gDruckerSIEMI while printing. It is switched back
' after a direct print or when the form closes.
Option Explicit On
Imports System.ComponentModel
Imports CrystalDecisions.Shared
#Region " IMPORTIERUNGEN "
Imports CrystalDecisions.CrystalReports.Engine
#End Region

Public Class frmAusFakDetZuFakRpt
#Region " VARIABLEN & deklarationen "
    ''' <summary>
    ''' Text lines passed as parameters Zeile1 to Zeile3 to the main report, and set again in the
    ''' branches that bind the fak_subR subreport.
    ''' </summary>
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    ''' <summary>
    ''' Comma-separated invoice numbers, passed as parameter FakNrs for intListe 4. GetTotals splits
    ''' it and puts each piece unquoted into a RowFilter, so each piece must be a numeric literal
    ''' and the field must not be Nothing when intListe is 4.
    ''' </summary>
    Public strFakNummern As String
    Public strZusatz As String
    Public strKriterien As String
    ''' <summary>
    ''' Full path of the report file that Drucken loads into oRpt.
    ''' </summary>
    Public strBericht As String
    ''' <summary>
    ''' Main data source of the report, bound before any parameter is set.
    ''' </summary>
    Public DsAuswertung As DataSet
    Public intListe As Short 'Für den Subreport: ListeMitLeistArt_sub
    ''' <summary>
    ''' Passed unchanged as parameter Zusatz, next to its label strZusatz as ZusatzBez.
    ''' </summary>
    Public intZusatz As Short
    ''' <summary>
    ''' With intListe 0, intDetail1 = 1 selects the branch that also sets forZeil and rapnum.
    ''' intDetail2 selects the grouping (0 to 5), and intDetail3 = 1 turns forZeil off, any other
    ''' value turns it on.
    ''' </summary>
    Public intDetail1 As Short
    Public intDetail2 As Short
    Public intDetail3 As Short
    ''' <summary>
    ''' Invoice data. A copy of it feeds subreport fak_subR, and its first table is summed by
    ''' GetTotals.
    ''' </summary>
    Public FakturenDS As New DataSet
    ''' <summary>
    ''' Filled by GetTotals as "#"-separated lists with one entry per invoice number, in the order
    ''' of strFakNummern.
    ''' </summary>
    Dim strTotalAnzahl, strTotalBetrag As String
    ''' <summary>
    ''' When True, Drucken prints one copy at once and restores the default printer itself.
    ''' </summary>
    Public bolDirekt As Boolean
    ''' <summary>
    ''' Single report instance for the life of the form; it is loaded in Drucken, still referenced
    ''' by the viewer, and released only in FormClosing.
    ''' </summary>
    Dim oRpt As New ReportDocument
#End Region
    Private Sub frmAusFakDetZuFakRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing before Dispose releases the loaded report file and its data.
        oRpt.Close()
        oRpt.Dispose()
    End Sub

#Region " Drucken "
    ''' <summary>
    ''' Steps run in a fixed order: switch printer, load, bind data, set shared parameters, set
    ''' branch parameters, optionally print, then hand the report to the viewer and size it. The
    ''' second Try still runs after a failure in the first, so the viewer may show a partly prepared
    ''' report.
    ''' </summary>
    Public Sub Drucken()

        ' The default printer stays changed after a preview; only the direct-print path below and
        ' the Closing handler set it back.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Try
            With oRpt
                ' Load must come first; SetDataSource and SetParameterValue act on the loaded
                ' report.
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                ' These six parameters are set for every branch; branches that set them again
                ' write the same values.
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("Zusatz", intZusatz)
                .SetParameterValue("ZusatzBez", strZusatz)
                .SetParameterValue("Kriterien", strKriterien)
                ' intListe 0 is the detail report family; values 1 to 5 each use their own smaller
                ' parameter set, and any other value sets only the shared ones.
                If intListe = 0 Then
                    If intDetail1 = 1 Then
                        If intDetail2 = 1 Then 'Devis nach Mitarbeiter 
                            ' Copy gives the subreport its own DataSet with FakturenDS's structure
                            ' and rows, so the subreport binding does not share FakturenDS itself.
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            .OpenSubreport("fak_subR").SetDataSource(fakDS)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            'DetailBericht nach Mitarbeiter
                        ElseIf intDetail2 = 2 Then
                            .SetParameterValue("proGroup", "mitarbeiter")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                        ElseIf intDetail2 = 4 Then 'Fakturen nach Mitarbeiter mit Saeitenumbruch
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            .OpenSubreport("fak_subR").SetDataSource(fakDS)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            .SetParameterValue("proGroup", "mitarbeiter")
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                        ElseIf intDetail2 = 3 Then
                            .SetParameterValue("proGroup", "liste")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                        ElseIf intDetail2 = 5 Then 'Fakturen nach Leistungsart mit Saeitenumbruch
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            .OpenSubreport("fak_subR").SetDataSource(fakDS)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            .SetParameterValue("proGroup", "liste")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                        ElseIf intDetail2 = 0 Then
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            .SetParameterValue("rapnum", "no")
                        End If
                    Else
                        If intDetail2 = 1 Then ' Fakturen Nach Mitarbeiter
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            oRpt.OpenSubreport("fak_subR").SetDataSource(fakDS)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                        ElseIf intDetail2 = 2 Then
                            oRpt.SetParameterValue("proGroup", "mitarbeiter")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                        ElseIf intDetail2 = 4 Then 'Fakturen Nach Mitarbeiter
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            oRpt.OpenSubreport("fak_subR").SetDataSource(fakDS)
                            oRpt.SetParameterValue("Zeile1", strZeile1)
                            oRpt.SetParameterValue("Zeile2", strZeile2)
                            oRpt.SetParameterValue("Zeile3", strZeile3)
                            oRpt.SetParameterValue("Waehrung", gLeitWaehrung)
                            oRpt.SetParameterValue("proGroup", "mitarbeiter")
                            .SetParameterValue("rapnum", "no")
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                        ElseIf intDetail2 = 3 Then
                            oRpt.SetParameterValue("proGroup", "liste")
                        ElseIf intDetail2 = 5 Then
                            Dim fakDS As New DataSet
                            fakDS = FakturenDS.Copy
                            oRpt.OpenSubreport("fak_subR").SetDataSource(fakDS)
                            oRpt.SetParameterValue("Zeile1", strZeile1)
                            oRpt.SetParameterValue("Zeile2", strZeile2)
                            oRpt.SetParameterValue("Zeile3", strZeile3)
                            oRpt.SetParameterValue("Waehrung", gLeitWaehrung)
                            oRpt.SetParameterValue("proGroup", "liste")
                            .SetParameterValue("rapnum", "no")
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                        ElseIf intDetail2 = 0 Then
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                        End If
                    End If
                ElseIf intListe = 1 Then
                    ' List 1 always turns forZeil off, whatever intDetail3 holds.
                    oRpt.SetParameterValue("forZeil", "off")
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                ElseIf intListe = 2 Then
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                ElseIf intListe = 3 Then
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                ElseIf intListe = 4 Then
                    ' Must run before the two parameters below, which read the fields it fills.
                    GetTotals(FakturenDS.Tables(0))
                    .SetParameterValue("tAnzahl", strTotalAnzahl)
                    .SetParameterValue("tBetrag", strTotalBetrag)
                    .SetParameterValue("FakNrs", strFakNummern)
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                ElseIf intListe = 5 Then
                    Dim fakDS As New DataSet
                    fakDS = FakturenDS.Copy
                    .OpenSubreport("fak_subR").SetDataSource(fakDS)
                    .SetParameterValue("Zeile1", strZeile1)
                    .SetParameterValue("Zeile2", strZeile2)
                    .SetParameterValue("Zeile3", strZeile3)
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                    .SetParameterValue("Zusatz", intZusatz)
                    .SetParameterValue("ZusatzBez", strZusatz)
                    .SetParameterValue("Kriterien", strKriterien)
                End If
                ' One copy, not collated, start and end page 0 meaning all pages.
                If bolDirekt Then .PrintToPrinter(1, False, 0, 0)
            End With
        Catch ex As Exception
            ' Any failure above skips the remaining parameters and the direct print, but the
            ' viewer setup below still runs.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)
            ' The viewer is sized to the primary screen, scaled back to 96 DPI. Example: a
            ' 1920-pixel-wide screen at gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", vbCritical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try
        ' Only direct printing restores the printer here; a preview keeps gDruckerSIEMI until the
        ' form closes.
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub
#End Region

#Region " Subs "
    'Diese Sub habe ich für den Detailbericht Liste
    Private Sub GetTotals(ByVal TableName As DataTable)
        ' Filters the table's DefaultView to each invoice in strFakNummern in turn. For each
        ' invoice it sums an amount per row by LSTCODE range, and a quantity for the ranges that
        ' have one. Both fields start empty and stay empty when strFakNummern is blank.
        strTotalAnzahl = String.Empty
        strTotalBetrag = String.Empty
        Dim Betrag As Double
        Dim Menge As Double
        Dim Anzahl As Double
        Dim i As Integer
        Dim c As Integer
        Dim Filter As String
        Dim RaBetrag As Double
        Dim RaMenge As Double 'für die Mengen
        Dim AnsatzBetrag As Double
        Dim LstCode As Integer

        If strFakNummern.Trim <> "" Then
            Dim AllFakNr() As String = strFakNummern.Split(",")
            If AllFakNr.Length Then
                For c = 0 To AllFakNr.Length - 1
                    ' The piece is used unquoted: " 12" still works, but an empty piece (for
                    ' example from a trailing comma) gives "FAK_NR=", which RowFilter rejects with
                    ' an exception that reaches the Catch in Drucken.
                    Filter = "FAK_NR=" & AllFakNr(c)
                    TableName.DefaultView.RowFilter = Filter
                    For i = 0 To TableName.DefaultView.Count - 1
                        ' LSTCODE has no DBNull check, unlike the three value columns below, which
                        ' count as 0 when null.
                        LstCode = TableName.DefaultView.Item(i).Item("LSTCODE")
                        If Not IsDBNull(TableName.DefaultView.Item(i).Item("LSTANZAHL")) Then
                            Menge = TableName.DefaultView.Item(i).Item("LSTANZAHL")
                        Else
                            Menge = 0
                        End If
                        If Not IsDBNull(TableName.DefaultView.Item(i).Item("LSTFAK")) Then
                            Anzahl = TableName.DefaultView.Item(i).Item("LSTFAK")
                        Else
                            Anzahl = 0
                        End If
                        If Not IsDBNull(TableName.DefaultView.Item(i).Item("AnsatzBetrag")) Then
                            AnsatzBetrag = TableName.DefaultView.Item(i).Item("AnsatzBetrag")
                        Else
                            AnsatzBetrag = 0
                        End If
                        ' Reset per row so codes outside every range below, such as 50000 or
                        ' 700050, add nothing.
                        RaBetrag = 0
                        ' Example: code 150000, LSTANZAHL 2, LSTFAK 3, AnsatzBetrag 10 gives
                        ' amount 60 and quantity +6. Code 450000 with the same values gives amount
                        ' 6. Code 700250 with LSTANZAHL 40 gives amount -40.
                        Select Case LstCode
                            Case 100000 To 399999 '1.Nebenerznisse
                                RaBetrag = Menge * Anzahl * AnsatzBetrag
                                RaMenge += Menge * Anzahl
                            Case 400000 To 699999 '2.Fremdleistungen
                                RaBetrag = Menge * Anzahl
                            Case 700000, 700100 '' Reisekosten
                                RaBetrag = Menge
                            Case 700200 To 700400 ''Von 700200 bis 700400  RA werden abgezogen
                                RaBetrag = Menge * -1
                            Case 700500 To 799999 ''von 700500 bis 799999
                                RaBetrag = 0
                            Case 800000 To 899999 '4.Personalkosten
                                RaBetrag = 0
                            Case 900000 To 999999 '5.Auslagen
                                RaBetrag = Menge * Anzahl * AnsatzBetrag
                                RaMenge += Menge
                        End Select
                        ' Betrag and RaMenge accumulate over all rows of the current invoice and
                        ' are reset only after it is appended.
                        Betrag += RaBetrag
                    Next i
                    ' Example: strFakNummern "12,15" with sums 60 and -40 builds "#60#-40", cut to
                    ' "60#-40" below. The numbers are turned to text in the current culture's
                    ' format.
                    strTotalBetrag = strTotalBetrag & "#" & Betrag
                    strTotalAnzahl = strTotalAnzahl & "#" & RaMenge
                    Betrag = 0
                    RaMenge = 0
                    ' Clearing the filter leaves the table's DefaultView unfiltered for later
                    ' users of the table.
                    TableName.DefaultView.RowFilter = ""
                Next c
                ' Drops the leading "#" that the first append added.
                If strTotalBetrag.Trim <> "" Then strTotalBetrag = strTotalBetrag.Remove(0, 1)
                If strTotalAnzahl.Trim <> "" Then strTotalAnzahl = strTotalAnzahl.Remove(0, 1)
            End If
        End If
    End Sub

#End Region

    Private Sub frmAusFakDetZuFakRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Restores the printer whether or not bolDirekt was set, which covers the preview case
        ' that Drucken leaves switched.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        ' The viewer is disposed here; oRpt itself is released in FormClosing.
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusFakDetZuFakRpt_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Opens topic CrystalReports.Htm in the help file named by HilfeDatei when help is
        ' requested.
        Call Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub
End Class
