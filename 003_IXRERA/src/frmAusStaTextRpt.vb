' Loads every row of mTextkonserven, ordered by Code, into a DataSet, binds it to a Crystal
' Reports document and shows it in CRViewer1 when the viewer's Load event fires. The form-level
' connection is opened only for the fill and closed again, so the report works from the in-memory
' DataSet. The load handler switches the default printer and Closing switches it back under the
' same test, so those two conditions must stay matched; Closing also passes the viewer to
' AuswertungFreigeben.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient

Public Class frmAusStaTextRpt
    Dim strSQL As String
    Dim objCmd As New SqlClient.SqlCommand
    Dim SQLConnection As New SqlClient.SqlConnection

    Private Sub CRViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRViewer1.Load
        Dim TextkonservenReport As New ReportDocument
        Dim Textkonserven As New DataSet
        Dim TextkonservenDataAdapter As New SqlDataAdapter
        Dim TextkonservenReportFile As String

        ' The returned value is used twice: as the window title suffix and as the file name passed
        ' to Load further down.
        TextkonservenReportFile = GetAuswertung("lei_tk.rpt")
        Text = "Auswertung: " & TextkonservenReportFile

        'Verbindung zur Datenbank herstellen
        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()

        strSQL = "SELECT * FROM mTextkonserven order by Code"

        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        TextkonservenDataAdapter.SelectCommand = objCmd

        'DataSet füllen
        Try
            ' Finally closes the connection even when Fill throws; that exception is not caught
            ' here and leaves the handler.
            TextkonservenDataAdapter.Fill(Textkonserven, "TextKonserven")
        Finally
            SQLConnection.Close()
        End Try

        ' Tables(0) is the TextKonserven table because the DataSet starts empty; with no rows the
        ' handler returns before the printer switch and without calling Show.
        If Textkonserven.Tables(0).Rows.Count = 0 Then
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
            TextkonservenReport.Load(TextkonservenReportFile)

            'DataSet an Report übergeben
            TextkonservenReport.SetDataSource(Textkonserven)
            ' This report takes FirmaID in addition to the two header lines and the empty-result
            ' text.
            TextkonservenReport.SetParameterValue("FirmaID", gFirma)
            TextkonservenReport.SetParameterValue("Zeile1", gFirmaName)
            TextkonservenReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Textkonserven drucken")
            TextkonservenReport.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
        Catch exp As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & exp.Message, vbCritical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = TextkonservenReport
            CRViewer1.Zoom(gZoomCrystalReports)
            ' At 96 the screen size is used as is; otherwise it is scaled by 96 divided by the
            ' factor, e.g. width 1920 at factor 120 gives 1920 / 120 * 96 = 1536.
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
        ' The cursor is set back to the default on both the success path and the caught-error
        ' paths, before the form is shown.
        Cursor.Current = Cursors.Default

        Show()

    End Sub

    Private Sub frmAusStaTextRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaTextRpt_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            'Default Drucker zur Anmeldung wieder zurück setzen
            SetDefaultPrinter(gDefaultDrucker)
        End If
        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
