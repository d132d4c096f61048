' Fills a Crystal Reports document with the caller's dataset and text values, shows it in a viewer
' and, if requested, prints it at once. The caller sets the public fields first and then calls
' Drucken. The Windows default printer is switched to gDruckerSIEMI while the form is in use. It
' is switched back after direct printing or when the form closes.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Public Class frmAusArbMitRpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public TotalBetrag As String
    Public TotalAnzahl As String
    Public ArrProjects As String
    Public strKriterien As String
    Public strBericht As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean

    ''' <summary>
    ''' Kept at form level because the viewer still uses it after Drucken returns; FormClosing
    ''' closes and disposes it.
    ''' </summary>
    Dim oRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument


    Private Sub frmAusArbMitRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub


    Public Sub Drucken()
        ' Switching the default printer makes printing from the report go to gDruckerSIEMI.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            With oRpt
                ' bericht laden
                .Load(strBericht)
                'Daten zuordnen

                .SetDataSource(DsAuswertung)
                ' Each parameter name must exist in the loaded report file, or an exception is
                ' raised and reported by the Catch below.
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("adressgruppen", "")
                .SetParameterValue("projektgruppen", "")
                .SetParameterValue("TotalAnzahl", TotalAnzahl)
                .SetParameterValue("TotalBetrag", TotalBetrag)
                .SetParameterValue("Projects", ArrProjects)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                If bolDirekt = True Then
                    ' One copy, not collated; start and end page 0 print all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            'Bericht anzeigen ...
            With CRViewer1
                .ReportSource = oRpt
                .Zoom(gZoomCrystalReports)
                'Auflösungsproblem DPI
                If gDPI_Faktor = 96 Then
                    .Width = Screen.PrimaryScreen.Bounds.Width
                    .Height = Screen.PrimaryScreen.Bounds.Height
                Else
                    .Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                    .Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
                End If
            End With
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' Without direct printing, the switched printer stays in place for printing from the
        ' viewer until the form closes.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on every close, whether or not Drucken printed directly.
    ''' </summary>
    Private Sub frmAusArbMitRpt_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        'Drucker resetten...
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        'Viewer disposen
        CRViewer1.Dispose()

    End Sub

    Private Sub frmAusArbMitRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub
End Class
