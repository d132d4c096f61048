' Loads a Crystal Reports layout from the path in strBericht, binds DsAuswertung and the header
' and filter text parameters, optionally prints it at once, and then shows it in the viewer sized
' to the primary screen. Callers set the public fields first and then call Drucken. The one
' ReportDocument is shared by Drucken and the closing handlers, which release it. Drucken may make
' gDruckerSIEMI the default printer; it is reset to gDefaultDrucker after an error, at the end of
' a direct print, and again when the form closes.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Public Class frmAusArbGesamtRpt

#Region "Declarations"
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKriterien As String
    Public strBericht As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean
    Public intListe As Short
    Public dtvondat As Date
    Public dtbisdat As Date
    Public arrOL As String
    Public arrOR As String
    Public strAdressGruppenText As String
    Public strProjektGruppenText As String
    Public TotalAnzahl As String
    Public TotalBetrag As String
    Public strReport As String
    ''' <summary>
    ''' Created with the form and reused by each Drucken call; FormClosing closes and disposes it.
    ''' </summary>
    Dim oRpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
#End Region

    Private Sub frmAusArbGesamtRpt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Sub Drucken()

        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI)

        Try
            With oRpt
                .Load(strBericht)

                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)

                .SetParameterValue("AdressGruppen", strAdressGruppenText)
                .SetParameterValue("projektgruppen", strProjektGruppenText)

                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                ' Totals are passed only when strReport is not "1" and intListe is 0. The date
                ' range and arrOL/arrOR are passed only when intListe is 6. Other combinations set
                ' neither group.
                If strReport <> "1" And intListe = 0 Then
                    .SetParameterValue("TotalAnzahl", TotalAnzahl)
                    .SetParameterValue("TotalBetrag", TotalBetrag)
                ElseIf intListe = 6 Then
                    .SetParameterValue("vondat", dtvondat)
                    .SetParameterValue("bisdat", dtbisdat)
                    .SetParameterValue("arrOL", arrOL)
                    .SetParameterValue("arrOR", arrOR)
                End If

                ' Prints one copy, and only when bolDirekt is True. The report is still shown in
                ' the viewer below.
                If bolDirekt = True Then .PrintToPrinter(1, False, 0, 0)

            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
            ' Exiting here leaves the viewer without a report source.
            If bolDirekt = True Then If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
            Exit Sub
        End Try

        '****************************************************************************************************************************************************
        Try

            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)

            ' Scales the screen size by 96/gDPI_Faktor, e.g. a 2880-pixel width at gDPI_Faktor 144
            ' gives 2880 / 144 * 96 = 1920.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If

        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", vbCritical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try

        If bolDirekt = True Then If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)

    End Sub

    Private Sub frmAusArbGesamtRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Restores the default printer even when bolDirekt is False.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusArbGesamtRpt_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
