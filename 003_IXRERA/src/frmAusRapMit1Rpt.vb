' Shows a Crystal Reports report for the staff evaluation and can print it directly. The caller
' fills the public fields (report path, dataset, header lines, criteria, extra flags) and then
' calls Drucken. Drucken loads the report, binds the dataset and parameters, optionally prints,
' and then attaches the report to the viewer. While the report is in use, the system default
' printer is switched to gDruckerSIEMI and switched back either in Drucken (direct mode) or when
' the form closes.
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusRapMit1Rpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKriterien As String
    Public strBericht As String
    Public strZusatz As String
    Public bolDirekt As Boolean
    Public intZusatz As Integer
    Public intNurNichtAbgegeben As Integer
    Public DsAuswertung As DataSet
    ''' <summary>
    ''' The form owns this report document; it is closed and disposed in FormClosing.
    ''' </summary>
    Dim oRpt As New ReportDocument

    Private Sub frmAusRapMit1Rpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Public Sub Drucken()

        ' Switched only when the two printers differ; every path below that restores it applies
        ' the same comparison.
        If Not gDruckerSIEMI = gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Try

            With oRpt
                .Load(strBericht)
                ' The dataset must be bound after Load, because loading replaces the report
                ' definition that the parameters and data belong to.
                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)

                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ProEW", gProjektBezeichnungEW)
                .SetParameterValue("ProMZ", gProjektBezeichnungMZ)

                .SetParameterValue("Zusatz", intZusatz)
                .SetParameterValue("ZusatzBez", strZusatz)
                .SetParameterValue("NurNichtAbgegeben", intNurNichtAbgegeben)

                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                If bolDirekt Then
                    ' One copy, not collated; 0 as both start and end page prints all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex_LoadSaveReportException As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
            ' In direct mode the printer is restored here, because Exit Sub skips the restore at
            ' the end of the method.
            If bolDirekt AndAlso Not gDruckerSIEMI = gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
            Exit Sub
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
            If bolDirekt AndAlso Not gDruckerSIEMI = gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
            Exit Sub
        End Try

        Try


            Me.CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)

            If Not gDPI_Faktor = 96 Then
                ' Scales the viewer back to 96-dpi units, e.g. a width of 1920 at gDPI_Faktor 120
                ' gives 1920 / 120 * 96 = 1536.
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If

        Catch ex_LoadSaveReportException As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")

        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try


        ' In preview mode the printer stays switched while the viewer is open; the Closing handler
        ' restores it.
        If bolDirekt AndAlso Not gDruckerSIEMI = gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
    End Sub


    Private Sub frmAusRapMit1Rpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If Not gDruckerSIEMI = gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        Me.CRViewer1.Dispose()
    End Sub

    Private Sub frmAusRapMit1Rpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
