' Shows a Crystal report for a data set the caller has prepared and, when asked, also prints it
' directly. Callers fill the public fields first and then call Drucken. Drucken loads the report
' file, binds the data and header parameters, and sizes the viewer to the screen. The system
' default printer is switched to gDruckerSIEMI while the report is in use. It is switched back
' after a direct print or when the form closes.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms

Public Class frmAusStaLeistungRpt

    Public DsAuswertung As DataSet
    Public strBericht As String
    Public strZeile1 As String
    Public strKriterien As String
    Public strZeile2 As String

    Public bolDirekt As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Drucken()

        ' The chosen printer is made the system default before the report is loaded and printed.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Dim myRepDoc As New ReportDocument

        Try
            With myRepDoc
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                If bolDirekt = True Then
                    ' One copy, not collated, page range 0 to 0.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = myRepDoc

            CRViewer1.Zoom(gZoomCrystalReports)
            If gDPI_Faktor <> 96 Then
                ' Screen size is scaled back to 96 DPI units; e.g. a 1920 pixel wide screen at
                ' factor 120 gives 1920 / 120 * 96 = 1536.
                CRViewer1.Width = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96))
                CRViewer1.Height = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96))
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
        End Try

        ' Only a direct print restores the default here; in viewer mode the form's Closing handler
        ' does it.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub
    Private Sub frmAusStaLeistungRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaLeistungRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        AuswertungFreigeben(CRViewer1)
    End Sub


End Class
