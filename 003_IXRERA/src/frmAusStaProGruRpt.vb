''' <summary>
''' Shows a company's project-group master data in a Crystal Reports viewer. When the viewer loads,
''' the form reads every mProjekteGruppen row for gFirma into a DataSet table named ProGru. If
''' gDruckerSIEMI differs from gDefaultDrucker, it makes gDruckerSIEMI the default printer. It then
''' binds the data and header parameters to the report file from GetAuswertung and sizes the viewer
''' to the primary screen. Closing the form undoes the printer switch and releases the viewer and
''' the form-level connection.
''' </summary>
Public Class frmAusStaProGruRpt

    Dim strSQL As String
    ''' <summary>
    ''' The command and connection are held at form level so that Closing can dispose the
    ''' connection.
    ''' </summary>
    Dim objCmd As New SqlClient.SqlCommand
    Dim SQLConnection As New SqlClient.SqlConnection

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load
        Dim strRPath As String
        Dim rptReport As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim ds As New DataSet
        Dim da As New SqlClient.SqlDataAdapter

        strRPath = GetAuswertung("progru.rpt")

        Me.Text = "Auswertung: " & strRPath

        'connect to database
        SQLConnection.ConnectionString = myConnectionString

        'live data from database
        SQLConnection.Open()
        strSQL = "SELECT * FROM mProjekteGruppen WHERE mProjekteGruppen.FirmaId = @FirmaId"
        objCmd.CommandText = strSQL
        ' Clearing first leaves a single @FirmaId on the shared command if the load handler runs
        ' again.
        objCmd.Parameters.Clear()
        objCmd.Parameters.AddWithValue("@FirmaId", gFirma)
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text
        da.SelectCommand = objCmd
        ' The Finally closes the connection even if Fill throws, so a failed query does not leave
        ' the connection open.
        Try
            da.Fill(ds, "ProGru")
        Finally
            SQLConnection.Close()
        End Try

        ' Tables(0) is the ProGru table just filled. An empty result only warns here, and the
        ' report is still built with its NoRecords parameter set below.
        If ds.Tables(0).Rows.Count() = 0 Then
            MsgBox("Keine Daten vorhanden!")
        End If

        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            rptReport.Load(strRPath)
            rptReport.SetDataSource(ds)
            ' Any failure while setting a parameter is handled by the general Catch below.
            rptReport.SetParameterValue("FirmaID", gFirma)
            rptReport.SetParameterValue("Zeile1", gFirmaName)
            rptReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-" & gProjektBezeichnungEW & "gruppen drucken")

            rptReport.SetParameterValue("ProEW", gProjektBezeichnungEW)
            rptReport.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

        Catch nwLsr As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI")
            rptReport.Dispose()
            Exit Sub
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            rptReport.Dispose()
            Exit Sub
        End Try


        Try
            CRViewer1.ReportSource = rptReport
            CRViewer1.Zoom(gZoomCrystalReports)
            ' The viewer size is the screen size scaled by 96 / gDPI_Faktor. For example, a screen
            ' 1920 pixels wide with gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536. When gDPI_Faktor
            ' is 96, the raw screen size is used.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch nwLsr As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        Cursor.Current = Cursors.Default
        MyBase.Show()
    End Sub

    Private Sub frmAusStaProGruRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaProGruRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' This is the same comparison used on load, so the default printer is only reset when the
        ' two printers differ.
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        AuswertungFreigeben(CRViewer1)
        SQLConnection.Dispose()
    End Sub
End Class
