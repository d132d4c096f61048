' Loads a Crystal Reports file into a report document, fills it from a DataSet and named
' parameters, optionally prints it at once and shows it in the form's viewer. Callers set the
' public fields first and then call Drucken. The document in oRpt stays alive until the form
' closes. Drucken may make gDruckerSIEMI the system default printer, and gDefaultDrucker is put
' back either at the end of a direct print or when the form closes.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusRapPro1Rpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strWaehrung As String
    Public strBericht As String
    Public strZusatz As String
    Public strProjektGruppenText As String
    Public strKriterien As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean
    Public intZusatz As Integer
    ''' <summary>
    ''' Created with the form and released in FormClosing. Each Drucken call loads into this same
    ''' document.
    ''' </summary>
    Private oRpt As ReportDocument = New CrystalDecisions.CrystalReports.Engine.ReportDocument

    Private Sub frmAusRapPro1Rpt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Public Sub Drucken()

        ' The default printer is switched even when bolDirekt is False. In that case Drucken
        ' leaves it switched and only the Closing handler restores it.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            With oRpt
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                ' The currency parameter is passed only when strWaehrung holds non-blank text.
                If strWaehrung.Trim.Length > 0 Then .SetParameterValue("waehrung", strWaehrung)
                .SetParameterValue("Zusatz", intZusatz)
                .SetParameterValue("ZusatzBez", strZusatz)
                .SetParameterValue("progruppen", strProjektGruppenText)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                If bolDirekt Then
                    ' Prints one copy, uncollated; start and end page 0 mean all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
            ' A load failure returns before the viewer gets a source, so the form shows no report.
            If bolDirekt AndAlso gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
            Exit Sub
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            If bolDirekt AndAlso gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
            Exit Sub
        End Try

        Try
            Me.CRViewer1.ReportSource = oRpt
            Me.CRViewer1.Zoom(gZoomCrystalReports)
            ' Scales the screen size by 96/DPI. For example, a 2880-pixel width at gDPI_Faktor 144
            ' gives 2880 / 144 * 96 = 1920.
            If gDPI_Faktor <> 96 Then
                Me.CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                Me.CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                Me.CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the default printer whether or not the report was printed directly.
    ''' </summary>
    Private Sub frmAusRapPro1Rpt_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusRapPro1Rpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' F1 opens the Crystal Reports topic in the application help file.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
