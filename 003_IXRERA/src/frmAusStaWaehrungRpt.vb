' Builds a currency report from mWaehrung rows whose WaehrungFlag is '0' and whose FirmaId equals
' gFirma, then displays it in CRViewer1 once the viewer loads. Data flows from the form-level
' command and connection into a DataSet, which is bound to the report document before that
' document becomes the viewer's source. The load handler and the Closing handler share the same
' printer test, one making gDruckerSIEMI the default and the other restoring gDefaultDrucker;
' Closing also hands the viewer to AuswertungFreigeben.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Public Class frmAusStaWaehrungRpt
    Dim strSQL As String
    Dim objCmd As New SqlClient.SqlCommand
    Dim SQLConnection As New SqlClient.SqlConnection

    Private Sub CRViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRViewer1.Load
        Dim WaehrungReport As New ReportDocument
        Dim Waehrung As New DataSet
        Dim WaehrungDataAdapter As New SqlDataAdapter
        Dim WaehrungReportFile As String

        WaehrungReportFile = GetAuswertung("lei_waeh.rpt")
        Text = "Auswertung: " & WaehrungReportFile

        'Verbindung zur Datenbank herstellen
        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()

        ' The company filter takes gFirma's value as written into the SQL text, and WaehrungFlag
        ' is compared as the string '0'.
        strSQL = "SELECT * FROM mWaehrung WHERE mWaehrung.WaehrungFlag = '0'" _
        & " AND mWaehrung.FirmaId = " & gFirma

        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        WaehrungDataAdapter.SelectCommand = objCmd

        'DataSet füllen
        Try
            ' If Fill throws, Finally still closes the connection and the exception leaves the
            ' handler uncaught.
            WaehrungDataAdapter.Fill(Waehrung, "Waehrung")
        Finally
            SQLConnection.Close()
        End Try

        ' An empty result stops here with a message, before the default printer is changed and
        ' without calling Show.
        If Waehrung.Tables(0).Rows.Count = 0 Then
            'Keine Daten vorhanden
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        If gDruckerSIEMI <> gDefaultDrucker Then
            'Default Drucker umstellen SIEMI Drucker
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            'Auswertungs.rpt laden
            WaehrungReport.Load(WaehrungReportFile)

            'DataSet an Report übergeben
            WaehrungReport.SetDataSource(Waehrung)
            ' No FirmaID parameter is set for this report; the company is already applied in the
            ' WHERE clause.
            WaehrungReport.SetParameterValue("Zeile1", gFirmaName)
            WaehrungReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Währungen drucken")
            WaehrungReport.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
        Catch exp As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & exp.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = WaehrungReport
            CRViewer1.Zoom(gZoomCrystalReports)
            ' Worked example: height 1080 at factor 144 becomes 1080 / 144 * 96 = 720; at exactly
            ' 96 the raw screen bounds are used.
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch exp As Exception
            MsgBox("Auswertung starten: " & exp.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try
        Cursor.Current = Cursors.Default

        Show()

    End Sub

    Private Sub frmAusStaWaehrungRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaWaehrungRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            'Default Drucker zur Anmeldung wieder zurück setzen
            SetDefaultPrinter(gDefaultDrucker)
        End If
        ' The viewer is passed on every close, whether or not a report was attached to it.
        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
