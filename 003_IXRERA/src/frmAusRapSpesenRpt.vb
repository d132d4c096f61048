' Loads a Crystal Reports file, fills it with a data set and caption parameters, optionally prints
' it straight away, and shows it in a viewer sized to the screen. Callers set the public fields
' and then call Drucken. The default printer may be switched for the run, and it is switched back
' after direct printing or when the form closes. Closing the form also releases the report
' document and the viewer.
Option Strict Off
Option Explicit On 

Imports CrystalDecisions.CrystalReports.Engine

Public Class frmAusRapSpesenRpt
	''' <summary>
	''' The caller fills these before calling Drucken. strBericht is the report file path,
	''' DsAuswertung is the data source, and the other strings become report parameters.
	''' </summary>
	Public strZeile1, strZeile2, strZeile3 As String
	Public strWaehrung As String
	Public strBericht, strKriterien As String
	Public DsAuswertung As DataSet
	Dim oRpt As New ReportDocument

    Public bolDirekt As Boolean
    ''' <summary>
    ''' Releases the report engine's document once the form is closing.
    ''' </summary>
    Private Sub frmAusRapSpesenRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        oRpt.Close()
        oRpt.Dispose()
    End Sub
    Public Sub Drucken()
		' Switching the default printer here means PrintToPrinter goes to that printer.
		If gDruckerSIEMI <> gDefaultDrucker Then ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
		Try
			With oRpt
				.Load(strBericht)
				.SetDataSource(DsAuswertung)
				.SetParameterValue("Zeile1", strZeile1)
				.SetParameterValue("Zeile2", strZeile2)
				.SetParameterValue("Zeile3", strZeile3)
				.SetParameterValue("waehrung", strWaehrung)
				.SetParameterValue("ProEZ", gProjektBezeichnungEZ)
				.SetParameterValue("ProEW", gProjektBezeichnungEW)
				.SetParameterValue("ProMZ", gProjektBezeichnungMZ)
				.SetParameterValue("Kriterien", strKriterien)
				.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                ' Prints one copy, uncollated; start and end page 0 mean the whole report.
                If bolDirekt Then .PrintToPrinter(1, False, 0, 0)
			End With
		Catch ex As Exception
			MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
		End Try
		
		Try
			CRViewer1.ReportSource = oRpt
			CRViewer1.Zoom(gZoomCrystalReports)

			' Sets the viewer to the screen size in 96-DPI units: a 1920-pixel-wide screen at
			' factor 120 gives 1920/120*96 = 1536.
			If gDPI_Faktor <> 96 Then
				CRViewer1.Width = Math.Round(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
				CRViewer1.Height = Math.Round(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
			Else
				CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
				CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
			End If

        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        ' Without direct printing, the switched default stays until the Closing handler restores
        ' it.
        If bolDirekt Then
			If gDruckerSIEMI <> gDefaultDrucker Then ModuleTools.SetDefaultPrinter(gDefaultDrucker)
		End If
	End Sub

    Private Sub frmAusRapSpesenRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        CRViewer1.Dispose()
    End Sub

    Private Sub frmAusRapSpesenRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
