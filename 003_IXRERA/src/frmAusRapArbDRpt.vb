''' <summary>
''' Form that shows or prints one Crystal report built from a dataset supplied by the caller. The
''' caller first sets the public fields, then calls Drucken. Drucken loads the report file named in
''' strBericht, binds DsAuswertung, and fills parameters. It can print directly, and then hands the
''' report to the viewer, sized to the screen. The system default printer may be switched to
''' gDruckerSIEMI during this. It is switched back after a direct print or when the form closes. The
''' shared report object is released in FormClosing.
''' </summary>
Public Class frmAusRapArbDRpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strVonDatum As String
    Public strKriterien As String
    Public strBericht As String
    Public strProjekt As String
    Public DsAuswertung As DataSet
    Public INV1 As String
    Public INV2 As String
    Public INV3 As String
    Public INV4 As String
    Public INV5 As String
    Public INVCode2 As Integer
    Public INVCode3 As Integer
    Public INVCode4 As Integer
    Public INVCode5 As Integer
    Public dtvonDatum As Date
    Public dtbisDatum As Date
    Public intMonat As Integer
    Public intJahr As Integer
    Public bolDirekt As Boolean
    ''' <summary>
    ''' Shared by Drucken and FormClosing, so it must stay open while the viewer displays it.
    ''' </summary>
    Dim oRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private Sub frmAusRapArbDRpt_FormClosing(ByVal sender As Object,
                                             ByVal e As System.Windows.Forms.FormClosingEventArgs) _
            Handles MyBase.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub
    Public Sub Drucken()
        ' The default printer stays switched until the end of Drucken for direct prints, otherwise
        ' until the Closing handler runs.
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call SetDefaultPrinter(gDruckerSIEMI)
        End If
        Try
            With oRpt
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                ' Only the exact value "1" selects the month/year parameter set; any other value,
                ' including Nothing, selects the INV set. Names must match the report's
                ' parameters, or SetParameterValue throws into the catch below.
                If strProjekt = "1" Then
                    oRpt.SetParameterValue("Month", intMonat)
                    oRpt.SetParameterValue("Year", intJahr)
                    oRpt.SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                    oRpt.SetParameterValue("ProEW", gProjektBezeichnungEW)
                    oRpt.SetParameterValue("ProMZ", gProjektBezeichnungMZ)
                Else
                    oRpt.SetParameterValue("lNV1", INV1)
                    oRpt.SetParameterValue("lNV2", INV2)
                    oRpt.SetParameterValue("lNV3", INV3)
                    oRpt.SetParameterValue("lNV4", INV4)
                    oRpt.SetParameterValue("lNV5", INV5)
                    oRpt.SetParameterValue("INVCode2", INVCode2)
                    oRpt.SetParameterValue("INVCode3", INVCode3)
                    oRpt.SetParameterValue("INVCode4", INVCode4)
                    oRpt.SetParameterValue("INVCode5", INVCode5)
                    ' Only month numbers are passed, so the report receives no year for this
                    ' range.
                    oRpt.SetParameterValue("vonMonat", Month(dtvonDatum))
                    oRpt.SetParameterValue("bisMonat", Month(dtbisDatum))
                End If
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                ' One copy, not collated; start and end page 0 print all pages.
                If bolDirekt Then _
                        .PrintToPrinter(1, False, 0, 0)
            End With

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        Try
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)
            ' Screen pixels are converted to 96-DPI units, e.g. a width of 1920 at factor 120
            ' gives 1920 / 120 * 96 = 1536.
            If gDPI_Faktor <> 96.0 Then
                CRViewer1.Width = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96))
                CRViewer1.Height = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96))
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex1 As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                Call SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub
    Private Sub frmAusRapArbDRpt_Closing(ByVal sender As Object,
                                         ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles MyBase.Closing
        ' Restores the default printer whether or not a direct print happened.
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call SetDefaultPrinter(gDefaultDrucker)
        End If
        CRViewer1.Dispose()

    End Sub

    Private Sub frmAusRapArbDRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' Opens the shared Crystal Reports topic in the help file.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub
End Class
