' Loads the Crystal Reports file named in strBericht, binds DsAuswertung and the two heading
' lines, prints it at once when bolDirekt is set, and shows it in the embedded viewer sized to the
' screen. Callers fill the public fields before calling Drucken. The default printer is switched
' to gDruckerSIEMI for the run and set back to gDefaultDrucker either at the end of Drucken or
' when the form closes.
Imports GemBox.Document

Public Class frmAusStaLeistungsGruppenRpt

    Public DsAuswertung As DataSet
    Public strBericht$
    Public strZeile1$
    Public strZeile2$

    Public bolDirekt As Boolean

    Sub Drucken()
        ' Only a direct print restores the default printer at the end of this method; a
        ' viewer-only run leaves gDruckerSIEMI as default until the form closes.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI)

        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        Try

            With rpt

                .Load(strBericht)
                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1"   , strZeile1)
                .SetParameterValue("Zeile2"   , strZeile2)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                If bolDirekt Then
                    ' One copy, not collated; pages 0 to 0 means all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' Runs even if loading failed above, so the viewer may receive an unloaded report.
        Try

            With CRViewer1
                ' das CrystalReport an den Anzeigecontrol übergeben

                .ReportSource = rpt

                .Zoom(gZoomCrystalReports)
                If gDPI_Faktor <> 96 Then
                    ' Scales the screen size by 96/DPI, e.g. a width of 1920 at 120 DPI gives 1920
                    ' / 120 * 96 = 1536.
                    CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                    CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
                Else
                    CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                    CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
                End If

            End With
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")

        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        End If
    End Sub

    Private Sub frmAusStaLeistungsGruppenRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaLeistungsGruppenRpt_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Restores the default printer that a non-direct Drucken run left switched.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)

        ' Dispose the viewer here, then close and dispose the report it held.
        AuswertungFreigeben(CRViewer1)

    End Sub

End Class
