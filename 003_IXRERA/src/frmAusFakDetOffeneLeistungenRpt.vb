''' <summary>
''' Shows a Crystal Reports document in the form's viewer CRViewer1 and can also print it straight
''' away. Callers set the public fields first (report path, data sets, header lines, filter texts
''' and the layout switches intListe and intDetail1 to intDetail4) and then call Drucken. Drucken
''' loads the report into the one shared ReportDocument, binds DsAuswertung, and sets parameters
''' chosen by the switches. In some layouts it also binds a copy of FakturenDS to the subreport
''' "fak_subR", or it computes per-project totals with GetTotals. The default printer is switched to
''' gDruckerSIEMI while the form is in use, and the closing handlers switch it back and release the
''' report and viewer.
''' </summary>
Public Class frmAusFakDetOffeneLeistungenRpt

    ''' <summary>
    ''' strZeile1 to strZeile3 go to the parameters Zeile1 to Zeile3. Several layouts set them a
    ''' second time after binding the subreport, with the same values.
    ''' </summary>
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKriterien As String
    Public strAdressGruppen As String
    Public strProjektGruppen As String
    Public strProjekte As String
    ''' <summary>
    ''' Only ever passed once, as "Sortierung", before any layout branch.
    ''' </summary>
    Public strSort As String
    ''' <summary>
    ''' Path of the report file that Drucken loads. If it cannot be loaded, the first Try shows the
    ''' error and the viewer is still given the unloaded document.
    ''' </summary>
    Public strBericht As String

    ''' <summary>
    ''' Main data source for the whole report, bound right after Load.
    ''' </summary>
    Public DsAuswertung As DataSet
    ''' <summary>
    ''' Never bound directly: layouts that use the subreport get a Copy of it. For intListe = 1,
    ''' GetTotals reads its table at index iAnzahl - 1.
    ''' </summary>
    Public FakturenDS As New DataSet

    ''' <summary>
    ''' 0 selects the detail layouts driven by intDetail1 to intDetail4, and 1 selects the project
    ''' totals. Any other value sets only the common parameters.
    ''' </summary>
    Public intListe As Short
    ''' <summary>
    ''' When 1, the layouts also set the parameter forZeil. Any other value takes the branch that
    ''' never sets it.
    ''' </summary>
    Public intDetail1 As Short
    ''' <summary>
    ''' Layout variant 0 to 5. Variants 1, 4 and 5 bind fak_subR to a copy of FakturenDS. Variants 2
    ''' and 4 set proGroup to "mitarbeiter", 3 and 5 set it to "liste", and 0 and 1 leave it unset.
    ''' </summary>
    Public intDetail2 As Short
    ''' <summary>
    ''' Inverted flag: 1 sends forZeil = "off", anything else sends "on". It is read only when
    ''' intDetail1 = 1.
    ''' </summary>
    Public intDetail3 As Short
    ''' <summary>
    ''' 1 sends rapnum = "yes", anything else sends "no". Every intListe = 0 layout sets it.
    ''' </summary>
    Public intDetail4 As Short

    ''' <summary>
    ''' Filled by GetTotals as '#'-separated lists with one entry per project, in the order of
    ''' strProjekte. strTotalBetrag (the next field) follows the same format.
    ''' </summary>
    Public strTotalAnzahl As String
    Public strTotalBetrag As String
    Public strZusatz As String
    ''' <summary>
    ''' One-based table number into FakturenDS. A value of 0 gives index -1, which throws inside the
    ''' first Try.
    ''' </summary>
    Public iAnzahl As Short
    Public intZusatz As Short
    ''' <summary>
    ''' When True, Drucken prints one copy at once and switches the default printer back at its end.
    ''' When False, the Closing handler does that.
    ''' </summary>
    Public bolDirekt As Boolean
    ''' <summary>
    ''' One report instance for the form's lifetime. It is reused by Drucken and closed and disposed
    ''' only in FormClosing.
    ''' </summary>
    Private oRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>
    ''' Releases the report engine's resources held by oRpt. After this the document cannot be shown
    ''' or printed again.
    ''' </summary>
    Private Sub frmAusFakDetOffeneLeistungenRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Sub Drucken()
        ' The default printer is switched before loading and is switched back at the end of
        ' Drucken only when bolDirekt is set.
        If gDruckerSIEMI <> gDefaultDrucker Then
            'Standartdrucker auf SIEMI-Drucker setzen
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try

            With oRpt
                ' Load must come first, because SetDataSource and every SetParameterValue act on
                ' the loaded report. Any failure jumps to the Catch and skips all later
                ' parameters.
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                ' These parameters are set for every layout. Setting one again later in a branch
                ' overwrites it with the same value.
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("Sortierung", strSort)
                .SetParameterValue("progruppen", strProjektGruppen)
                .SetParameterValue("adrgruppen", strAdressGruppen)
                .SetParameterValue("Zusatz", intZusatz)
                .SetParameterValue("ZusatzBez", strZusatz)
                .SetParameterValue("Kriterien", strKriterien)
                'Detail (1,2,3)
                If intListe = 0 Then

                    ' The Then part sets forZeil in each layout. The Else part below mirrors the
                    ' same intDetail2 cases without forZeil.
                    If intDetail1 = 1 Then
                        'fak_subR Textreport
                        If intDetail2 = 1 Then
                            ' Only the Copy is bound, so the subreport and FakturenDS do not share
                            ' one DataSet instance.
                            Dim SammelDS1 As New DataSet
                            SammelDS1 = FakturenDS.Copy

                            ' OpenSubreport finds the subreport by name. A report file without
                            ' "fak_subR" throws here, and the error is shown by the Catch below.
                            .OpenSubreport("fak_subR").SetDataSource(SammelDS1)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            ' The currency shown comes from the global gLeitWaehrung, not from the
                            ' data sets.
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                        ElseIf intDetail2 = 2 Then
                            ' Variant 2 uses employee grouping but binds no subreport data.
                            .SetParameterValue("proGroup", "mitarbeiter")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 4 Then
                            ' Variant 4 combines subreport data with employee grouping.
                            Dim SammelDS3 As New DataSet
                            SammelDS3 = FakturenDS.Copy
                            .OpenSubreport("fak_subR").SetDataSource(SammelDS3)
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
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)

                        ElseIf intDetail2 = 3 Then
                            'Liste
                            .SetParameterValue("proGroup", "liste")
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 5 Then
                            'Detail Liste und Mitarbeitergruppierung
                            Dim SammelDS3 As New DataSet
                            ' Variant 5 combines subreport data with list grouping, just as
                            ' variant 4 does with employee grouping.
                            SammelDS3 = FakturenDS.Copy
                            .OpenSubreport("fak_subR").SetDataSource(SammelDS3)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            .SetParameterValue("proGroup", "liste")
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 0 Then
                            ' Variant 0 binds no subreport and sets no proGroup. Values of
                            ' intDetail2 above 5 set nothing in this branch.
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail3 = 1 Then
                                .SetParameterValue("forZeil", "off")
                            Else
                                .SetParameterValue("forZeil", "on")
                            End If
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        End If
                    Else
                        ' Same variants as above but with no forZeil. Here variants 2 and 3 set
                        ' only proGroup and rapnum, and rely on the common parameters set before
                        ' the branch.
                        If intDetail2 = 1 Then
                            Dim SammelDS4 As New DataSet
                            SammelDS4 = FakturenDS.Copy

                            oRpt.OpenSubreport("fak_subR").SetDataSource(SammelDS4)
                            .SetParameterValue("Zeile1", strZeile1)
                            .SetParameterValue("Zeile2", strZeile2)
                            .SetParameterValue("Zeile3", strZeile3)
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 2 Then
                            ' Calls on oRpt and calls with a leading dot act on the same object
                            ' inside this With block.
                            oRpt.SetParameterValue("proGroup", "mitarbeiter")
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                        ElseIf intDetail2 = 4 Then
                            Dim SammelDS5 As New DataSet
                            SammelDS5 = FakturenDS.Copy
                            oRpt.OpenSubreport("fak_subR").SetDataSource(SammelDS5)
                            oRpt.SetParameterValue("Zeile1", strZeile1)
                            oRpt.SetParameterValue("Zeile2", strZeile2)
                            oRpt.SetParameterValue("Zeile3", strZeile3)
                            oRpt.SetParameterValue("Waehrung", gLeitWaehrung)
                            oRpt.SetParameterValue("proGroup", "mitarbeiter")
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 3 Then
                            oRpt.SetParameterValue("proGroup", "liste")
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If
                        ElseIf intDetail2 = 5 Then
                            'Liste und Mitarbeitergruppierung
                            Dim SammelDS5 As New DataSet
                            SammelDS5 = FakturenDS.Copy
                            oRpt.OpenSubreport("fak_subR").SetDataSource(SammelDS5)
                            oRpt.SetParameterValue("Zeile1", strZeile1)
                            oRpt.SetParameterValue("Zeile2", strZeile2)
                            oRpt.SetParameterValue("Zeile3", strZeile3)
                            oRpt.SetParameterValue("Waehrung", gLeitWaehrung)
                            oRpt.SetParameterValue("proGroup", "liste")
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        ElseIf intDetail2 = 0 Then
                            .SetParameterValue("Waehrung", gLeitWaehrung)
                            If intDetail4 = 1 Then
                                .SetParameterValue("rapnum", "yes")
                            Else
                                .SetParameterValue("rapnum", "no")
                            End If

                            .SetParameterValue("Zusatz", intZusatz)
                            .SetParameterValue("ZusatzBez", strZusatz)
                            .SetParameterValue("Kriterien", strKriterien)
                            .SetParameterValue("progruppen", strProjektGruppen)
                            .SetParameterValue("adrgruppen", strAdressGruppen)
                        End If
                    End If
                ElseIf intListe = 1 Then
                    ' Fills strTotalAnzahl and strTotalBetrag from one FakturenDS table. The
                    ' report receives them as '#'-joined strings, and the raw comma list
                    ' strProjekte as "projects".
                    Call GetTotals(FakturenDS.Tables(iAnzahl - 1))
                    .SetParameterValue("tAnzahl", strTotalAnzahl)
                    .SetParameterValue("tBetrag", strTotalBetrag)
                    .SetParameterValue("projects", strProjekte)
                    .SetParameterValue("Waehrung", gLeitWaehrung)
                End If

                'Auswertung direkt drucken
                If bolDirekt Then
                    ' Arguments: one copy, not collated, and start and end page 0, which Crystal
                    ' treats as all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With
        Catch ex As System.Exception
            ' After an error here, execution still goes on to attach oRpt to the viewer, which may
            ' then show a partly configured report.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        Try
            ' The viewer gets the report whether or not it was printed.
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)

            'Auflösung auf Grundeinstellungen setzen
            If gDPI_Faktor <> 96 Then
                ' Scales the screen size back to 96 DPI. For example, a width of 1920 with
                ' gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
                Me.CRViewer1.Width = System.Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                Me.CRViewer1.Height = System.Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                Me.CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            ' Raised when the viewer cannot load the report file given in strBericht.
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        'Standartdrucker wieder auf Windows-Default
        If bolDirekt Then
            ' Only when bolDirekt is set. Otherwise the printer stays switched until the form's
            ' Closing handler runs.
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    ''' <summary>
    ''' For each project id in strProjekte, filters the table's DefaultView to that project and sums
    ''' the rows by their LSTCODE range. It appends "#amount" and "#quantity" to the output strings
    ''' and finally strips the leading '#'.
    ''' </summary>
    Private Sub GetTotals(ByVal TableName As DataTable)
        Dim i As Integer
        Dim iP As Integer
        'Anzahl Projekte
        Dim aProjekte() As String
        Dim dStdAnzahl As Double
        Dim dBetrag As Double
        'Summe Kosten
        Dim dSummeBetrag As Double

        Dim iLSTCode As Integer
        Dim ldStd As Double
        Dim ldFakbetrag As Double
        Dim ldAnsatz As Double

        ' Cleared so that a second call does not append to the previous result. An empty
        ' strProjekte leaves both strings empty.
        strTotalAnzahl = String.Empty
        strTotalBetrag = String.Empty

        'Check, ob Projekte ausgewählt
        If strProjekte.Trim <> "" Then

            'Projekte aufsplitten
            aProjekte = strProjekte.Split(",")
            ' Each entry of aProjekte goes unquoted into the RowFilter expression below, so
            ' entries must be valid numeric literals for the ProjekteId column.
            If aProjekte.Length = 0 Then
                Exit Sub
            End If

            For iP = 0 To aProjekte.Length - 1
                ' The filter acts on the table's shared DefaultView, so it is reset after each
                ' project.
                TableName.DefaultView.RowFilter = "ProjekteId=" & aProjekte(iP)
                For i = 0 To TableName.DefaultView.Count - 1
                    ' A DBNull here cannot be converted to Integer and throws. The three value
                    ' columns below are read as 0 when null.
                    iLSTCode = TableName.DefaultView(i)("LSTCODE")
                    If IsDBNull(TableName.DefaultView(i)("LSTANZAHL")) Then
                        ldStd = 0
                    Else
                        ldStd = TableName.DefaultView(i)("LSTANZAHL")
                    End If
                    If IsDBNull(TableName.DefaultView(i)("LSTFAK")) Then
                        ldFakbetrag = 0
                    Else
                        ldFakbetrag = TableName.DefaultView(i)("LSTFAK")
                    End If
                    If IsDBNull(TableName.DefaultView(i)("AnsatzBetrag")) Then
                        ldAnsatz = 0
                    Else
                        ldAnsatz = TableName.DefaultView(i)("AnsatzBetrag")
                    End If

                    ' Worked example: code 250000 with LSTANZAHL 2, LSTFAK 1 and AnsatzBetrag 120
                    ' adds 240 to the amount and 2 to the quantity. Code 500000 with 3 and 15 adds
                    ' 45. Code 700000 with LSTANZAHL 50 adds 50, and code 700300 subtracts 50.
                    Select Case iLSTCode
                        Case 100000 To 399999
                            'Zeit Betrag = Anzahl * Std
                            dBetrag = ldStd * ldFakbetrag * ldAnsatz
                            ' For codes 100000 to 399999, the quantity is weighted by LSTFAK. For
                            ' codes 900000 to 999999 below, the raw LSTANZAHL is added instead.
                            dStdAnzahl = dStdAnzahl + ldStd * ldFakbetrag
                        Case 400000 To 699999
                            'Material
                            dBetrag = ldStd * ldFakbetrag
                        Case 700000, 700100
                            'Anzahlung/Rabatt
                            dBetrag = ldStd
                        Case 700200 To 700400
                            'Anzahlung/Rabatt Abschlußrechnung
                            dBetrag = -ldStd
                        Case 700500 To 799999
                            ' Codes from 700500 to 899999 add nothing to the amount or the
                            ' quantity.
                            dBetrag = 0
                        Case 800000 To 899999
                            'Frei
                            dBetrag = 0
                        Case 900000 To 999999
                            'Fremdleistungen
                            dBetrag = ldStd * ldFakbetrag * ldAnsatz
                            dStdAnzahl = dStdAnzahl + ldStd
                    End Select

                    ' Sums over every row of the current project's filtered view.
                    dSummeBetrag = dSummeBetrag + dBetrag

                Next
                ' The numbers are turned into text with default Double-to-String conversion, so
                ' the decimal separator follows the current culture.
                strTotalBetrag = strTotalBetrag & "#" & dSummeBetrag
                strTotalAnzahl = strTotalAnzahl & "#" & dStdAnzahl

                'Variablen für nächstes Projekt zurücksetzen
                dSummeBetrag = 0
                dStdAnzahl = 0
                ' Clears the filter so the table's view is unfiltered for the next project and
                ' after the method returns.
                TableName.DefaultView.RowFilter = ""
            Next
        End If

        'Trennmarke am Anfang entfernen
        If strTotalBetrag.Trim <> "" Then
            ' Removes the leading separator. For example, projects "3,7" give "#240#45", which
            ' becomes "240#45".
            strTotalBetrag = strTotalBetrag.Remove(0, 1)
        End If
        If strTotalAnzahl.Trim <> "" Then
            strTotalAnzahl = strTotalAnzahl.Remove(0, 1)
        End If
    End Sub

    ''' <summary>
    ''' Restores the Windows default printer whether or not bolDirekt was set, then disposes the
    ''' viewer.
    ''' </summary>
    Private Sub frmAusFakDetOffeneLeistungenRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Standartdrucker wieder auf Windows-Default
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        Me.CRViewer1.Dispose()
    End Sub

    Private Sub frmAusFakDetOffeneLeistungenRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' Opens the "CrystalReports.Htm" topic of the help file named by HilfeDatei when the user
        ' asks for help on this form.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub
End Class
