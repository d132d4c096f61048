' Shows the dMWST rows of the current company (gFirma) in a Crystal Reports viewer. When the
' viewer loads, its handler reads the rows into a DataSet and stops with a message if there are
' none. Otherwise it switches the system default printer to gDruckerSIEMI, binds the data and the
' header parameters to the report file, and sizes the viewer to the screen. The Closing handler
' sets the default printer back to gDefaultDrucker and passes the viewer to AuswertungFreigeben.
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class frmAusStaMWSTRpt

    Private strSQL As String
    Private objCmd As New SqlClient.SqlCommand()
    Private SQLConnection As New SqlClient.SqlConnection()

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load
        Dim rptDocument As New ReportDocument
        Dim DsAuswertung As New DataSet
        Dim daData As New SqlClient.SqlDataAdapter()

        ' Titel für das Formular und Name Report ermitteln
        Dim strBericht As String = GetAuswertung("mwst_dru.rpt")
        ' The string from GetAuswertung serves two purposes: it is shown in the title and it is
        ' later passed to ReportDocument.Load, so it is used as the report file path.
        Me.Text = "Auswertung: " & strBericht

        SQLConnection.ConnectionString = myConnectionString
        ' The connection is opened before the Try, and the Finally closes it once Fill has run,
        ' whether Fill succeeds or throws.
        SQLConnection.Open()
        Try

        strSQL = "SELECT * FROM dMWST WHERE dMWST.FirmaId = @FirmaId"

        objCmd.CommandText = strSQL
        ' The command is a form field, so clearing first keeps a repeated Load from adding a
        ' second @FirmaId parameter.
        objCmd.Parameters.Clear()
        ' @FirmaId restricts the rows to the current company; the same gFirma value is also passed
        ' to the report as its FirmaID parameter.
        objCmd.Parameters.AddWithValue("@FirmaId", gFirma)
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        daData.SelectCommand = objCmd
        daData.Fill(DsAuswertung, "MWST")
        Finally
            SQLConnection.Close()
        End Try

        ' Daten vorhanden ?
        If DsAuswertung.Tables(0).Rows.Count = 0 Then
            ' Tables(0) is the "MWST" table, the only one filled. Exiting here skips the printer
            ' switch and Me.Show, so the form is not shown by this handler.
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            With rptDocument
                .Load(strBericht)
                .SetDataSource(DsAuswertung)

                .SetParameterValue("FirmaID", gFirma)
                .SetParameterValue("Zeile1", gFirmaName)
                .SetParameterValue("Zeile2", "Auswertungen-Stammdaten-MWST drucken")
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
            End With
        Catch ex As Exception
            ' Only a message is shown here; execution continues and the viewer still receives the
            ' document.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = rptDocument
            CRViewer1.Zoom(gZoomCrystalReports)

            If gDPI_Faktor <> 96 Then  ' Anpassung an weitere DPI Einstellungen
                ' The screen size is scaled back to 96 DPI. Example: width 1920 at gDPI_Faktor 120
                ' gives 1920 / 120 * 96 = 1536, and height 1080 gives 864.
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch eCrystal As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Cursor.Current = Cursors.Default

        ' The form is shown only after the report is bound and the viewer is sized.
        Me.Show()

    End Sub

    Private Sub frmAusStaMWSTRpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaMWSTRpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
