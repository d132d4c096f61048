' Loads a Crystal Reports file, feeds it the caller's DataSet and header, sort and filter texts as
' parameters, optionally prints it at once, and shows it in the viewer sized to the screen.
' Callers set the public fields first and then call Drucken. While the report runs, the Windows
' default printer is switched to gDruckerSIEMI and switched back later.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Windows.Forms

Public Class frmAusSollIstRpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKriterien As String
    Public strBericht As String
    Public strArt As String
    Public strSort As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean

    Private Sub frmAusSollIstRpt_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    ''' <summary>
    ''' One report document per form; it is closed and disposed when the form closes, so Drucken is
    ''' meant to run once per form instance.
    ''' </summary>
    Private oRpt As New ReportDocument
    Public Sub Drucken()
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
                .SetParameterValue("lGruppe", gProjektBezeichnungMZ)
                .SetParameterValue("Art", strArt)
                .SetParameterValue("Sortierung", strSort)
                .SetParameterValue("Kriterien", strKriterien)
                ' PrintToPrinter(1, False, 0, 0) prints one uncollated copy, and page bounds of 0
                ' mean all pages.
                If bolDirekt Then
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch Ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & Ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' The viewer is still bound even if loading above failed, so its errors surface here
        ' separately.
        Try
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(CInt(gZoomCrystalReports))
            If (gDPI_Faktor <> 96.0) Then
                ' The viewer size is rescaled from screen pixels, for example a 1920-pixel width
                ' at gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
                CRViewer1.Width = CInt(System.Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96.0))
                CRViewer1.Height = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96.0))
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch crex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' For preview only, the printer stays switched until the Closing handler restores it.
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub

    Private Sub frmAusSollIstRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusSollIstRpt_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' F1 opens the Crystal Reports help topic from HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
