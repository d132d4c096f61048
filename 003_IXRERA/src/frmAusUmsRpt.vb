' Shows and optionally prints the revenue report chosen on frmAusUms with Crystal Reports. The
' caller fills the public fields with the report path, data set, header lines and option flags,
' then calls Drucken. Drucken loads the report, binds the data, sets the parameters, prints
' directly if asked, then attaches the report to the viewer and sizes it to the screen. The global
' default printer is switched to gDruckerSIEMI while this runs and switched back either in Drucken
' or when the form closes.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusUmsRpt

    ''' <summary>
    ''' Each form instance has one ReportDocument; Drucken loads it and FormClosing closes and
    ''' disposes it.
    ''' </summary>
    Dim oRpt As New ReportDocument

    ''' <summary>
    ''' These fields are copied into same-purpose report parameters, so they must be set before
    ''' Drucken is called.
    ''' </summary>
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String

    Public strWaehrung As String
    Public strKriterien As String
    Public strAdressGruppenText As String
    Public strProjektGruppenText As String
    Public strProAdr As String
    Public strSort As String
    Public strBericht As String


    Public bolDirekt As Boolean
    Public bolAlle As Boolean
    Public bolSeitenumbruch As Boolean
    Public DsAuswertung As DataSet

    Public dblProzentBudget As Double


    Private Sub frmAusUmsRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()

    End Sub

    Public Sub Drucken()

        Dim Bericht_UMS_a As String
        Dim Bericht_UMS_d As String
        Dim Bericht_UMSNV_a As String
        Dim Bericht_UMSNV_d As String
        Dim Bericht_UMSPM_a As String
        Dim Bericht_UMSPM_d As String
        Dim Bericht_UMSMZ_a As String
        Dim Bericht_UMSMZ_d As String

        ' The eight known report files are resolved through GetAuswertung so that strBericht can
        ' be compared with them below; the match decides which layout-specific parameters are set.
        Bericht_UMS_a = GetAuswertung("aus_um11_a.rpt")
        Bericht_UMS_d = GetAuswertung("aus_um11_d.rpt")

        Bericht_UMSNV_a = GetAuswertung("aus_um11NV_a.rpt")
        Bericht_UMSNV_d = GetAuswertung("aus_um11NV_d.rpt")

        Bericht_UMSPM_a = GetAuswertung("aus_um21_a.rpt")
        Bericht_UMSPM_d = GetAuswertung("aus_um21_d.rpt")

        Bericht_UMSMZ_a = GetAuswertung("aus_um21mz_a.rpt")
        Bericht_UMSMZ_d = GetAuswertung("aus_um21mz_d.rpt")


        ' The SIEMI printer becomes the default before loading, so a direct print below goes to
        ' it.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI)

        Try
            With oRpt
                'Laden der Auswertung
                .Load(strBericht)

                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)


                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ProEW", gProjektBezeichnungEW)
                .SetParameterValue("ProMZ", gProjektBezeichnungMZ)

                .SetParameterValue("lproadr", strProAdr)

                .SetParameterValue("adressgruppen", strAdressGruppenText)
                .SetParameterValue("projektgruppen", strProjektGruppenText)
                .SetParameterValue("Sort", strSort)

                .SetParameterValue("Kriterien", strKriterien)

                ' The report receives the flag as the text "ja" or "nein", not as a boolean.
                If bolAlle Then
                    .SetParameterValue("Alle", "ja")
                Else
                    .SetParameterValue("Alle", "nein")
                End If

                ' Only the aus_um11 and aus_um11NV layouts receive Seitenumbruch, passed as "1" or
                ' "0".
                If strBericht = Bericht_UMS_a Or strBericht = Bericht_UMS_d Or strBericht = Bericht_UMSNV_a Or strBericht = Bericht_UMSNV_d Then
                    If bolSeitenumbruch Then
                        .SetParameterValue("Seitenumbruch", "1")
                    Else
                        .SetParameterValue("Seitenumbruch", "0")
                    End If
                End If

                ' Only the aus_um21 and aus_um21mz layouts receive the budget percentage, as a
                ' number.
                If strBericht = Bericht_UMSPM_a Or strBericht = Bericht_UMSPM_d Or strBericht = Bericht_UMSMZ_a Or strBericht = Bericht_UMSMZ_d Then
                    .SetParameterValue("ProzentBudget", dblProzentBudget)
                End If


                ' One copy, not collated; start and end page 0 print all pages.
                If bolDirekt Then
                    .PrintToPrinter(1, False, 0, 0)

                End If

            End With
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch Ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & Ex.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try

        ' This block runs even when the first one caught an error, so the viewer still opens.
        Try
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)

            ' At other DPI settings the screen size is scaled to 96 DPI; for example, 1920 pixels
            ' at gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
            If gDPI_Faktor <> 96.0 Then
                Me.CRViewer1.Width = System.Math.Round((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor) * 96)
                Me.CRViewer1.Height = System.Math.Round((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor) * 96)
            Else
                Me.CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            End If


        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

        ' Only a direct print restores the printer here; otherwise the Closing handler restores
        ' it.
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        End If

    End Sub

    Private Sub frmAusUmsRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' F1 opens the Crystal Reports topic in the application help file.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    ''' <summary>
    ''' The default printer is restored again in case Drucken left the SIEMI printer set, and the
    ''' viewer is released with the form.
    ''' </summary>
    Private Sub frmAusUmsRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        CRViewer1.Dispose()

    End Sub

End Class
