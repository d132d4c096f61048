' Loads a Crystal Reports file, fills it with a DataSet and header parameters, optionally prints
' it at once, and shows it in an embedded viewer sized to the primary screen. Callers set the
' public fields first and then call Drucken. The one ReportDocument lives as long as the form and
' is closed and disposed in FormClosing. The default printer is switched to gDruckerNORRATIA for
' the run and switched back after a direct print or when the form closes.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusRapLeiRpt
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strWaehrung As String
    Public strKriterien As String
    Public strBericht As String
    Public strZusatz As String
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean

    Public intZusatz As Integer

    ''' <summary>
    ''' Drucken loads into this single instance and the viewer is bound to it, so it must stay open
    ''' until the form closes.
    ''' </summary>
    Dim oRpt As ReportDocument = New ReportDocument

    Private Sub frmAusRapLeiRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        oRpt.Close()
        oRpt.Dispose()

    End Sub

    Public Sub Drucken()

        ' The swap happens before loading, so a direct print below runs while gDruckerNORRATIA is
        ' the default printer.
        If Not gDruckerNORRATIA = gDefaultDrucker Then
            SetDefaultPrinter(gDruckerNORRATIA)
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
                .SetParameterValue("Waehrung", strWaehrung)
                .SetParameterValue("Zusatz", intZusatz)
                .SetParameterValue("ZusatzBez", strZusatz)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                If bolDirekt Then
                    ' Zero for both page bounds prints all pages, as one uncollated copy.
                    .PrintToPrinter(nCopies:=1, collated:=False, startPageN:=0, endPageN:=0)
                End If

            End With

        Catch ex As Exception

            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try

        ' This block also runs when the first one caught an error, so the viewer gets oRpt in
        ' whatever state it reached.
        Try

            CRViewer1.ReportSource = oRpt

            CRViewer1.Zoom(gZoomCrystalReports)

            ' At 120 DPI a 1920-pixel-wide screen gives 1920 / 120 * 96 = 1536.
            If gDPI_Faktor <> 96 Then
                Me.CRViewer1.Width = Math.Round((Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96))
                Me.CRViewer1.Height = Math.Round((Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96))
            Else
                Me.CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If

        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "NORRATIA FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try

        ' Only a direct print restores the printer here; otherwise the swap stays until the
        ' Closing handler undoes it.
        If bolDirekt Then
            If Not gDruckerNORRATIA = gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusRapLeiRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' This runs whether or not bolDirekt was set, so after a direct print it just sets the
        ' same default again.
        If Not gDruckerNORRATIA = gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        CRViewer1.Dispose()

    End Sub

    Private Sub frmAusRapLeiRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        ' F1 opens the CrystalReports.Htm topic of the application's help file.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")

    End Sub

End Class
