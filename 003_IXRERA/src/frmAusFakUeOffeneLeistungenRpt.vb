' Shows a Crystal Reports report in CRViewer1 and can also print it directly. Callers fill the
' public fields (report path, DataSet, header lines, group and criteria texts, bolDirekt) and then
' call Drucken. Drucken loads oRpt, binds the data and parameters, and hands oRpt to the viewer.
' The default printer is switched to gDruckerSIEMI for the run. It is switched back at the end of
' a direct print, or otherwise when the form closes; oRpt itself is released in FormClosing.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusFakUeOffeneLeistungenRpt

    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKriterien As String
    Public strAdressGruppen As String
    Public strProjektGruppen As String
    Public strBericht As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean

    ''' <summary>
    ''' Form-level report document, reused by every Drucken call and released only in FormClosing,
    ''' so the viewer can keep showing it after Drucken returns.
    ''' </summary>
    Private oRpt As New ReportDocument()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmAusFakUeOffeneLeistungenRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Public Sub Drucken()

        ' The switch happens before Load so that PrintToPrinter and the viewer both run under
        ' gDruckerSIEMI. When the two names match, nothing is changed here or restored later in
        ' this form.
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

                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ProEW", gProjektBezeichnungEW)
                .SetParameterValue("ProMZ", gProjektBezeichnungMZ)

                .SetParameterValue("AdressGruppen", strAdressGruppen)
                .SetParameterValue("projektgruppen", strProjektGruppen)
                .SetParameterValue("Kriterien", strKriterien)
                ' The report receives this flag as the integer 1 or 0, not as a Boolean.
                If gProjektNrAktiv = True Then
                    .SetParameterValue("ProjektNrAktiv", 1)
                Else
                    .SetParameterValue("ProjektNrAktiv", 0)
                End If

                ' PrintToPrinter(1, False, 0, 0) prints one uncollated copy, and start and end
                ' page 0 mean all pages. Without bolDirekt the report is only shown in the viewer.
                If bolDirekt = True Then
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")

        End Try

        ' This block runs whether or not the loading above succeeded, and it reports its own
        ' errors separately.
        Try

            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)

            ' Sizes the viewer to the primary screen in 96-DPI units: a 1920-pixel-wide screen at
            ' gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height

            End If

        Catch ox As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")

        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")

        End Try

        ' In view-only mode the printer switch stays in effect until the Closing handler restores
        ' it.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        End If

    End Sub

    Private Sub frmAusFakUeOffeneLeistungenRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Wieder auf den ursprünglichen Standarddrucker 
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusFakUeOffeneLeistungenRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
