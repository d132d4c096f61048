' Shows a Crystal Reports report in CRViewer1 and can print it directly. The caller fills the
' public fields (report path, DataSet, header lines, totals, flags) and then calls Drucken.
' Drucken loads a fresh ReportDocument, passes those values as named report parameters and sizes
' the viewer to the screen. The default printer is switched to gDruckerNORRATIA and is set back to
' gDefaultDrucker after a direct print or when the form closes.
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmAusArbPro1Rpt
	Public strZeile1 As String
	Public strZeile2 As String
	Public strZeile3 As String
	Public strKriterien As String
    Public strBericht As String
    Public strSort As String
	Public DsAuswertung As DataSet
	Public strAdressGruppenText As String
	Public strProjektGruppenText As String
	Public TotalBetrag As String
	Public TotalAnzahl As String
    Public ArrProjects As String
    Public bolDirekt As Boolean
    Public bolKomprimiert As Boolean

    ' Define a report document.
    Private oRpt As New ReportDocument

    Public Sub New()
        InitializeComponent()
    End Sub

	''' <summary>
	''' Releases the report held in oRpt when the form closes.
	''' </summary>
	Private Sub frmAusArbPro1Rpt_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
		oRpt.Close()
		oRpt.Dispose()
	End Sub
	Public Sub Drucken()
		If gDruckerNORRATIA <> gDefaultDrucker Then SetDefaultPrinter(gDruckerNORRATIA)

		' The previous report is closed and disposed before a new one is created, so repeated
		' calls do not keep earlier documents open.
		oRpt.Close()
		oRpt.Dispose()
		oRpt = New ReportDocument
		Dim rptDocument As ReportDocument = oRpt
		Try
			With rptDocument
			    '--- Initialisieren des Berichtes
			    .Load(strBericht)
				.SetDataSource(DsAuswertung)
				' Parameter names must match those defined in the loaded report file.
				' bolKomprimiert is passed as a Boolean and all the other values as strings.
				.SetParameterValue("Zeile1", strZeile1)
				.SetParameterValue("Zeile2", strZeile2)
				.SetParameterValue("Zeile3", strZeile3)
				.SetParameterValue("AdressGruppen", strAdressGruppenText)
				.SetParameterValue("projektgruppen", strProjektGruppenText)
				.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
				.SetParameterValue("TotalAnzahl", TotalAnzahl)
				.SetParameterValue("TotalBetrag", TotalBetrag)
                .SetParameterValue("Projects", ArrProjects)
                .SetParameterValue("Sortierung", strSort)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("komprimiert", bolKomprimiert)
                If bolDirekt Then
                    ' Prints one copy, uncollated, with start and end page 0, which means the
                    ' whole report.
                    .PrintToPrinter(1, False, 0, 0)
                End If
			End With
		Catch ex As Exception
			MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "NORRATIA Fehlermeldung!")
		End Try
		Try
			CRViewer1.ReportSource = rptDocument
			CRViewer1.Zoom(CInt(gZoomCrystalReports))
			If gDPI_Faktor = 96 Then
				CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
				CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
			Else
				' Scales the primary screen size back to 96 DPI. For example, at gDPI_Faktor 120 a
				' width of 1920 gives 1920 / 120 * 96 = 1536.
				CRViewer1.Width = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96))
				CRViewer1.Height = CInt(Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96))
			End If


		Catch ex As LoadSaveReportException
			MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", vbCritical, "NORRATIA FehlerMeldung")
		Catch ex As Exception
			MsgBox("Auswertung starten: " & ex.Message, vbCritical, "NORRATIA Fehlermeldung!")
		End Try

		' Without bolDirekt, the switched default printer stays in place until the form closes.
		If bolDirekt Then
			If gDruckerNORRATIA <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
		End If
	End Sub

	''' <summary>
	''' Restores the default printer whether or not bolDirekt was set, then frees the viewer.
	''' </summary>
	Private Sub frmAusArbPro1Rpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		If gDruckerNORRATIA <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
		CRViewer1.Dispose()
	End Sub

	Private Sub frmAusArbPro1Rpt_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
		Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
	End Sub
End Class
