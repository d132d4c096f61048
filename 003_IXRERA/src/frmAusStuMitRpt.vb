' Shows a Crystal Reports document, and can also print it, using values the caller puts in the
' public fields. The caller sets the report path, dataset, header lines, lnv values, criteria and
' bolDirekt, then calls Drucken. Drucken loads the report, binds the data and parameters, prints
' when bolDirekt is set, and then attaches the report to the viewer. The Windows default printer
' is switched to gDruckerSIEMI for this work. It is switched back after a direct print, and again
' when the form closes.
Option Explicit On
Option Strict On

Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel
Imports CrystalDecisions.Windows.Forms
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Management
Imports ExpTreeLib
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Public Class frmAusStuMitRpt

    ''' <summary>
    ''' Created with the form and used by Drucken; FormClosing closes and disposes it.
    ''' </summary>
    Dim oRpt As ReportDocument = New ReportDocument
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public TotalBetrag As String
    Public TotalAnzahl As String
    Public ArrProjects As String
    Public lnv1 As String
    Public lnv2 As String
    Public lnv3 As String
    Public lnv4 As String
    Public lnv5 As String
    Public lnv1B As String
    Public lnv2B As String
    Public lnv3B As String
    Public lnv4B As String
    Public lnv5B As String
    Public strBericht As String
    Public strKriterien As String
    Public DsAuswertung As Data.DataSet
    Public bolDirekt As Boolean

    Private Sub frmAusStuMitRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Public Sub Drucken()
        ' The printer is switched before loading; when bolDirekt is False it stays switched until
        ' the Closing handler restores it.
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
                .SetParameterValue("lnv1", lnv1)
                .SetParameterValue("lnv2", lnv2)
                .SetParameterValue("lnv3", lnv3)
                .SetParameterValue("lnv4", lnv4)
                .SetParameterValue("lnv5", lnv5)
                .SetParameterValue("lnv1B", lnv1B)
                .SetParameterValue("lnv2B", lnv2B)
                .SetParameterValue("lnv3B", lnv3B)
                .SetParameterValue("lnv4B", lnv4B)
                .SetParameterValue("lnv5B", lnv5B)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                ' One copy, uncollated; start and end page 0 print every page.
                If bolDirekt Then .PrintToPrinter(1, False, 0, 0)
            End With
        Catch exc As Exception
            ' Errors are shown but not rethrown, so the viewer block below still runs with
            ' whatever state oRpt reached.
            MsgBox("Fehler beim Erstellen der Auswertung: " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        Try
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)
            ' The viewer is sized to the screen bounds scaled by 96 / gDPI_Faktor. For example,
            ' with a factor of 120 and a width of 1920, the viewer becomes 1920 / 120 * 96 = 1536
            ' wide.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = CInt(Math.Round((Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor) * 96))
                CRViewer1.Height = CInt(Math.Round((Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor) * 96))
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch exLSR As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch exc As Exception
            MsgBox("Auswertung starten: " & exc.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        ' Only a direct print restores the default printer here; otherwise the switch is undone on
        ' closing.
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusStuMitRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub


    ''' <summary>
    ''' Restores the default printer whenever the two differ, even if Drucken already did so, then
    ''' disposes the viewer.
    ''' </summary>
    Private Sub frmAusStuMitRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        Me.CRViewer1.Dispose()
    End Sub
End Class
