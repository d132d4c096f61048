' Produces an access-rights report: menu entries joined with their per-status function flags for
' company gFirma, ordered by MenuLevel, are filled into a DataSet and shown in CRViewer1 when the
' viewer loads. The form-level connection is open only around the fill. The report is loaded and
' bound before it is handed to the viewer, and if that step fails the document is disposed and the
' handler returns, so the viewer never receives it. The printer switch made here is reversed in
' Closing under the same test, and Closing also passes the viewer to AuswertungFreigeben.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Public Class frmAusStaZugriffRpt
    Dim strSQL As String
    Dim objCmd As New SqlClient.SqlCommand
    Dim SQLConnection As New SqlClient.SqlConnection

    Private Sub CRViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRViewer1.Load
        Dim UserRightsReport As New ReportDocument
        Dim UserRights As New DataSet
        Dim UserRightsFile As String
        Dim UserRightsDataAdapter As New SqlDataAdapter

        UserRightsFile = GetAuswertung("UserRights.rpt")
        Text = "Auswertung: " & UserRightsFile

        'Verbindung zur Datenbank herstellen
        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()

        ' Both tables carry a MenuId, so the two copies are aliased StatusFMenuId and MenuMenuId
        ' to keep the result's column names distinct.
        strSQL = "SELECT mStatusFunktion2.StatusId, mStatusFunktion2.MenuId as StatusFMenuId, mMenu2.MenuId as MenuMenuId," _
        & " mMenu2.Anzeige, mMenu2.MenuLevel, mStatusFunktion2.StatusFlag "

        ' The INNER JOIN drops status-function rows whose MenuId has no matching menu, and menus
        ' that have no status-function row.
        strSQL += " FROM mStatusFunktion2 INNER JOIN mMenu2 ON mStatusFunktion2.MenuId = mMenu2.MenuId "

        strSQL += " WHERE mStatusFunktion2.FirmaId = " & gFirma

        ' Rows come out grouped by menu level; this query does not fix the order of rows within
        ' the same level.
        strSQL += " ORDER BY mMenu2.MenuLevel"

        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        UserRightsDataAdapter.SelectCommand = objCmd

        'DataSet füllen
        Try
            ' The connection is closed in Finally whether or not Fill succeeds; a Fill exception
            ' is not caught in this handler.
            UserRightsDataAdapter.Fill(UserRights, "UserRightsPrint")
        Finally
            SQLConnection.Close()
        End Try

        ' With no rows the user is told, and the handler returns before touching the printer or
        ' calling Show.
        If UserRights.Tables(0).Rows.Count = 0 Then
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
            UserRightsReport.Load(UserRightsFile)

            'DataSet an Report übergeben
            UserRightsReport.SetDataSource(UserRights)
            ' Only the two header lines are set here; no NoRecords or FirmaID value is passed to
            ' this report.
            UserRightsReport.SetParameterValue("Zeile1", gFirmaName)
            UserRightsReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Zugriffsrechte drucken")
        Catch exp As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & exp.Message, vbCritical, "SIEMI Fehlermeldung!")
            ' The failed document is released and the handler exits, so the viewer block below,
            ' the cursor reset and Show are all skipped.
            UserRightsReport.Dispose()
            Exit Sub
        End Try

        ' This block runs only after the report above has loaded.
        Try
            CRViewer1.ReportSource = UserRightsReport
            CRViewer1.Zoom(gZoomCrystalReports)
            ' For example, width 2560 at factor 192 gives 2560 / 192 * 96 = 1280; Math.Round turns
            ' any fractional result into a whole pixel count.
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

    Private Sub frmAusStaZugriffRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaZugriffRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            'Default Drucker zur Anmeldung wieder zurück setzen
            SetDefaultPrinter(gDefaultDrucker)
        End If
        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
