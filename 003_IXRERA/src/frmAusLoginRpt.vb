' Reads login records from SQL Server into a DataSet and shows them through a Crystal Reports
' report in CRViewer1 as soon as the viewer loads. The viewer's Load handler uses the form-level
' command and connection. It queries, checks for rows, switches the default printer, binds the
' report and finally shows the form. Closing restores the printer and hands the viewer to
' AuswertungFreigeben.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Public Class frmAusLoginRpt

    Dim strSQL As String
    Dim objCmd As New SqlCommand()
    Dim SQLConnection As New SqlClient.SqlConnection()

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub CRViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRViewer1.Load
        Dim rptDokument As New CrystalDecisions.CrystalReports.Engine.ReportDocument()
        Dim dts As New DataSet
        Dim oDA As New SqlDataAdapter
        Dim strAuswertung As String

        strAuswertung = GetAuswertung("rptLogin.rpt")

        Text = "Auswertung: " & strAuswertung

        ' The connection string is assigned on each load, before Open, because the connection
        ' object is a form field.
        SQLConnection.ConnectionString = myConnectionString

        Try
            SQLConnection.Open()

            strSQL = "SELECT mLogin.LoginId, mBenutzer.BenutzerName, mMitarbeiter.Kurzzeichen, mLogin.StartZeit, mFirma2012.FirmaName, mLogin.Produkt "
            ' Inner joins drop any login without a matching employee, user or company row. The
            ' Version filter keeps only the matching company rows, and results are sorted by user
            ' name.
            strSQL &= "FROM mLogin INNER JOIN mMitarbeiter ON mMitarbeiter.MitarbeiterId = mLogin.MitarbeiterId "
            strSQL &= "INNER JOIN mBenutzer ON mBenutzer.BenutzerName = mLogin.BenutzerName "
            strSQL &= "INNER JOIN mFirma2012 ON mFirma2012.FirmaId = mMitarbeiter.FirmaId "
            strSQL &= "where mFirma2012.Version = 2018 "
            strSQL &= "Order By mBenutzer.BenutzerName "

            objCmd.CommandText = strSQL
            objCmd.Connection = SQLConnection
            objCmd.CommandType = CommandType.Text

            oDA.SelectCommand = objCmd
            ' Fill creates the table named Login, which becomes the Tables(0) checked below.
            oDA.Fill(dts, "Login")
        Catch ex As Exception
            MsgBox("Fehler beim Lesen der Daten: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")
            rptDokument.Dispose()
            ' Exit Sub still runs Finally, so the connection is closed on every path out of this
            ' block.
            Exit Sub
        Finally
            SQLConnection.Close()
        End Try

        ' An empty result ends here, before the printer is switched, so nothing needs restoring.
        ' The document is disposed because it was never handed to the viewer.
        If dts.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            rptDokument.Dispose()
            Exit Sub
        End If

        'Standarddrucker einstellen
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        Try
            'Datensatz festlegen
            rptDokument.Load(strAuswertung)
            rptDokument.SetDataSource(dts)

            rptDokument.SetParameterValue("Zeile1", gFirmaName)

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")

        End Try

        Try
            CRViewer1.ReportSource = rptDokument


            CRViewer1.Zoom(gZoomCrystalReports)

            ' CInt rounds first, so a factor such as 96.4 counts as 96 and leaves the viewer at
            ' full screen size.
            If CInt(gDPI_Faktor) <> 96 Then
                CRViewer1.Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height

            End If

        Catch ox As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")

        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")

        End Try

        ' Resets the cursor and shows the form only when data was found; both early exits above
        ' skip these steps.
        Cursor.Current = Cursors.Default
        Me.Show()

    End Sub

    Private Sub frmAusLoginRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "LoginListe.Htm")
    End Sub

    Private Sub frmAusLoginRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Wieder auf den ursprünglichen Standarddrucker 
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        AuswertungFreigeben(CRViewer1)
    End Sub
End Class
