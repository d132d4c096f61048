' Loads a Crystal Reports file, fills it with a dataset and text parameters, and either prints it
' straight away or shows it in a viewer sized to the screen. Callers set the public fields first
' and then call Drucken. The default printer is switched to gDruckerSIEMI before loading. It is
' switched back at the end of a direct print, and also when the form closes.
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmAusStuProRpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strFakDat As String
    Public strBericht As String
    Public strSort As String
    Public strKriterien As String

    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean         'Direct Drucken, ohne Vorschau

    ''' <summary>
    ''' The form owns this report and closes and disposes it in FormClosing, so a loaded report
    ''' lives until the form closes.
    ''' </summary>
    Dim oRpt As New ReportDocument

    Private Sub frmAusStuProRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    ''' <summary>
    ''' Only fills and optionally prints the report; showing the form is left to the caller.
    ''' </summary>
    Public Sub Drucken()
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI) 'Drucker auf SIEMI-Drucker umstellen
        Try
            With oRpt
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("Fakturen", strFakDat)
                .SetParameterValue("Sortierung", strSort)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                If bolDirekt = True Then
                    ' One copy, no collation; start and end page 0 print all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' Runs even if loading failed, so a bad path can raise a second error message here.
        Try
            With Me.CRViewer1
                .ReportSource = oRpt
                .Zoom(gZoomCrystalReports)
                If gDPI_Faktor <> 96 Then
                    ' Scales the screen size by 96 over the DPI factor. For example, a width of
                    ' 1920 at a factor of 120 gives 1920 / 120 * 96 = 1536.
                    .Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                    .Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
                Else
                    .Width = Screen.PrimaryScreen.Bounds.Width
                    .Height = Screen.PrimaryScreen.Bounds.Height
                End If
            End With
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        If bolDirekt = True Then        'Defaultdrucker Wiederherstellen
            If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        End If
    End Sub
    Private Sub frmAusStuProRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub
    Private Sub frmAusStuProRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Restores the default printer for the preview path, which Drucken leaves switched.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker) 'Drucker wieder auf Default umstellen
        Me.CRViewer1.Dispose()
    End Sub
End Class
