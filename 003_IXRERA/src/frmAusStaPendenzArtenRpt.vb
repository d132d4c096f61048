' Lists every row of mPendenzArten, sorted by Art, in a Crystal Reports viewer. The viewer's Load
' handler reads the table into a DataSet with no filter and quits with a message when it is empty.
' Otherwise it switches the default printer to gDruckerSIEMI, binds the data and three header
' lines to the report named by GetAuswertung, and fits the viewer to the screen. Closing restores
' gDefaultDrucker and releases the viewer through AuswertungFreigeben; help requests open the
' "LoginListe.Htm" topic.
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class frmAusStaPendenzArtenRpt

    Private strSQL As String
    Private objCmd As New SqlClient.SqlCommand()
    ''' <summary>
    ''' The connection is reused on every Load. ConnectionString can only be reassigned while it is
    ''' closed, which the Finally around Fill guarantees.
    ''' </summary>
    Private SQLConnection As New SqlClient.SqlConnection()

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load
        Dim rptDocument As New ReportDocument
        Dim DsAuswertung As New DataSet
        Dim daData As New SqlClient.SqlDataAdapter()

        ' Titel für das Formular und Name Report ermitteln
        Dim strBericht As String = GetAuswertung("PendenzArten.rpt")
        Me.Text = "Auswertung: " & strBericht

        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()

        ' The query has no parameters, so objCmd.Parameters is never filled or cleared.
        strSQL = "SELECT * from mPendenzArten"
        strSQL &= " Order By Art "

        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        daData.SelectCommand = objCmd
        Try
            ' The Try only closes the connection; a failing query still throws out of the Load
            ' handler before any message is shown.
            daData.Fill(DsAuswertung, "PendenzArten")
        Finally
            SQLConnection.Close()
        End Try

        ' Daten vorhanden ?
        If DsAuswertung.Tables(0).Rows.Count = 0 Then
            ' Tables(0) is "PendenzArten". Returning here skips the printer switch and Me.Show.
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ' Closing sets the default printer back whenever the names differ.
            ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            With rptDocument
                .Load(strBericht)
                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", gFirmaName)
                .SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Pendenzarten")
                ' The report still receives Zeile3, but as an empty string.
                .SetParameterValue("Zeile3", "")
            End With
        Catch ex As Exception
            ' After this message the document, possibly without data, is still handed to the
            ' viewer.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = rptDocument
            CRViewer1.Zoom(gZoomCrystalReports)

            If gDPI_Faktor <> 96 Then  ' Anpassung an weitere DPI Einstellungen
                ' Example: 1920 / 120 * 96 = 1536 pixels at a DPI factor of 120.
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

        ' Show runs last, after the data source and size are set.
        Me.Show()

    End Sub

    Private Sub frmAusStaPendenzArtenRpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "LoginListe.Htm")
    End Sub

    Private Sub frmAusStaPendenzArtenRpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
