' Displays a Crystal Reports evaluation in a viewer form and can also print it directly. The
' caller sets the public fields first and then calls Drucken, which loads the report file, binds
' the dataset and parameters, prints if bolDirekt is set, and attaches the report to the viewer
' sized to the screen. The Windows default printer is switched to the program's printer for this
' work and switched back afterwards.
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing


Public Class frmAusRapArbURpt

	Public strZeile1 As String
	Public strZeile2 As String
	Public strZeile3 As String
	Public strWaehrung As String
	Public strMonate As String
	Public strKriterien As String
	Public strBericht As String
	Public DsAuswertung As DataSet
    Public bolDirekt As Boolean
    ''' <summary>
    ''' Created with the form and used by both Drucken and the viewer; it is closed and disposed
    ''' only in FormClosing.
    ''' </summary>
    Dim oRpt As New ReportDocument

    Private Sub frmAusRapArbURpt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Sub Drucken()

        If gDruckerNORRATIA <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerNORRATIA)
        End If

        Try
            With oRpt
                .Load(strBericht)

                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("Waehrung", strWaehrung)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                ' AuswertungMonate is set only for non-blank text. A Nothing value throws on Trim,
                ' and the Catch below then reports it, so no direct print happens.
                If strMonate.Trim.Length > 0 Then
                    .SetParameterValue("AuswertungMonate", strMonate)
                End If
                If bolDirekt Then
                    ' One copy, not collated; start and end page 0 means all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try

        Try
            With Me.CRViewer1
                .ReportSource = oRpt
                .Zoom(gZoomCrystalReports)
                ' Converts to 96-DPI units, e.g. width 1920 with factor 120 gives 1920 / 120 * 96
                ' = 1536.
                If gDPI_Faktor <> 96 Then
                    .Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                    .Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
                Else
                    .Width = Screen.PrimaryScreen.Bounds.Width
                    .Height = Screen.PrimaryScreen.Bounds.Height
                End If
            End With
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "NORRATIA FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
        ' The default printer is restored here only after a direct print. Otherwise the Closing
        ' handler restores it.
        If bolDirekt Then
            If gDruckerNORRATIA <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusRapArbURpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        If gDruckerNORRATIA <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        CRViewer1.Dispose()

    End Sub

    Private Sub frmAusRapArbURpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested

        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")

    End Sub

End Class
