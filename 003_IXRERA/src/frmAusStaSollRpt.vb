''' <summary>
''' Loads every mSollZeit row for gFirma into a DataSet table named SollZeit when the viewer loads.
''' It binds that data to the report file from GetAuswertung, together with company header
''' parameters, and sizes the viewer to the primary screen. The default printer is switched to
''' gDruckerSIEMI while the form is open and set back to gDefaultDrucker on Closing. An empty result
''' ends the handler after a message, before the printer switch and before the form is shown.
''' </summary>
Public Class frmAusStaSollRpt

    Dim strSQL As String
    Dim objCmd As New SqlClient.SqlCommand
    Dim SQLConnection As New SqlClient.SqlConnection

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load
        Dim strRPath As String
        Dim rptReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter

        strRPath = GetAuswertung("mitsoll.rpt")

        Me.Text = "Auswertung: " & strRPath

        'connect to database
        SQLConnection.ConnectionString = myConnectionString

        'live data from database
        SQLConnection.Open()
        strSQL = "SELECT * FROM mSollZeit WHERE mSollZeit.FirmaId = @FirmaId"
        objCmd.CommandText = strSQL
        ' Clearing first leaves a single @FirmaId on the form-level command if the handler runs
        ' again.
        objCmd.Parameters.Clear()
        objCmd.Parameters.AddWithValue("@FirmaId", gFirma)
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text
        da.SelectCommand = objCmd
        ' Fill is not wrapped in Try/Finally, so if it throws, the Close below is skipped and the
        ' exception leaves the handler.
        da.Fill(ds, "SollZeit")
        SQLConnection.Close()

        ' Tables(0) is SollZeit. Returning here means the viewer gets no report and the printer is
        ' never switched.
        If ds.Tables(0).Rows.Count() = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            rptReport.Load(strRPath)
            rptReport.SetDataSource(ds)
            rptReport.SetParameterValue("FirmaID", gFirma)
            rptReport.SetParameterValue("Zeile1", gFirmaName)
            rptReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Soll-Zeiten drucken")
            rptReport.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = rptReport
            CRViewer1.Zoom(gZoomCrystalReports)
            ' The scaling factor is 96 / gDPI_Faktor. For example, a screen 1080 pixels tall with
            ' gDPI_Faktor 144 becomes 1080 / 144 * 96 = 720.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch nwLsr As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        Cursor.Current = Cursors.Default
        MyBase.Show()
    End Sub

    Private Sub frmAusStaSollRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaSollRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Restores gDefaultDrucker whenever the two printers differ, whether or not the load
        ' handler got as far as switching it.
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        CRViewer1.Dispose()
    End Sub
End Class
