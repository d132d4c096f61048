' When the report viewer loads, the current firm's users are read, each with its employee record
' and status name, into a dataset. The dataset is fed into a Crystal Reports file, and the report
' is shown sized to the primary screen. The load handler may switch the Windows default printer to
' gDruckerSIEMI, and the closing handler switches it back, so the two handlers work as a pair.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Public Class frmAusStaBenRpt
    Dim strSQL As String ' SQL string
    ''' <summary>
    ''' The command and connection are form-level because the Closing handler disposes them, while
    ''' the load handler only opens and closes the connection.
    ''' </summary>
    Dim objCmd As New SqlCommand
    Dim SQLConnection As New SqlConnection

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load
        Dim cryReport As New ReportDocument
        Dim myDataSet As New DataSet
        Dim myDataAdapter As New SqlDataAdapter
        Dim strDatei As String = ModuleTools.GetAuswertung("ben_dru.rpt") ' Auswertungsdateiname
        Me.Text = "Auswertung: " & strDatei
        SQLConnection.ConnectionString = myConnectionString
        SQLConnection.Open()
        Try
        strSQL = "SELECT mBenutzer.BenutzerName, mMitarbeiter.Kurzzeichen, mMitarbeiter.FirmaId, mStatus.StatusName, mBenutzer.BenutzerId "
        strSQL += "FROM mBenutzer INNER JOIN mMitarbeiter ON ((mBenutzer.FirmaId = mMitarbeiter.FirmaId) "
        strSQL += "AND (mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId)) "
        strSQL += "INNER JOIN mStatus ON mBenutzer.StatusId = mStatus.StatusId "
        ' This condition sits in the inner join's ON clause, so it still limits the result to
        ' users of gFirma, passed as a parameter.
        strSQL += "and mBenutzer.FirmaId = @FirmaId"
        objCmd.Parameters.Clear()
        objCmd.Parameters.AddWithValue("@FirmaId", gFirma)
        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text
        myDataAdapter.SelectCommand = objCmd
        ' The table name must match what the report file expects, and Tables(0) below relies on
        ' this being the only table filled.
        myDataAdapter.Fill(myDataSet, "UserPrint") ' UserPrint ist das DataSet in User_Rpt (Daten)
        Finally
            ' Runs whether or not Fill succeeds, so the query never leaves the connection open.
            SQLConnection.Close()
        End Try

        ' With no users the report object is released at once, and Me.Show at the end is skipped.
        If myDataSet.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            cryReport.Close()
            cryReport.Dispose()
            Exit Sub
        End If

        ' The printer is switched before the report is loaded, and Closing restores
        ' gDefaultDrucker under the same comparison.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI)
        Try
            cryReport.Load(strDatei)
            cryReport.SetDataSource(myDataSet) ' mit Daten füllen

            ' Parameter
            cryReport.SetParameterValue("FirmaID", gFirma)
            cryReport.SetParameterValue("Zeile1", gFirmaName)
            cryReport.SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Benutzer drucken")
            cryReport.SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            cryReport.Close()
            cryReport.Dispose()
            Exit Sub
        End Try

        Try
            CRViewer1.ReportSource = cryReport
            CRViewer1.Zoom(gZoomCrystalReports)
            If Not (gDPI_Faktor = 96) Then ' Bildschirm nicht 96DPI
                ' Screen pixels are rescaled to 96 DPI: a 1920-pixel-wide screen with gDPI_Faktor
                ' 120 gives 1920 / 120 * 96 = 1536.
                Me.CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                Me.CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                Me.CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        Cursor.Current = Cursors.Default
        Me.Show()
    End Sub

    Private Sub frmAusStaBenRpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' F1 Taste löst Hilfe aus
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaBenRpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Undoes the load handler's printer switch before the viewer's report is released.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        AuswertungFreigeben(CRViewer1)
        objCmd.Dispose()
        SQLConnection.Dispose()
    End Sub
End Class
