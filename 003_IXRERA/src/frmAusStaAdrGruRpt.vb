' Shows a report of all address groups as soon as the embedded viewer loads. The CRViewer1 Load
' handler gets the report path from ModuleTools.GetAuswertung and reads every row of
' mAdressenGruppen into the AdrGru table. If the table is empty it stops with a message. Otherwise
' it switches the default printer to gDruckerSIEMI, binds the company and title parameters and
' hands the report to the viewer. Only the Closing handler undoes the printer switch, and it also
' releases the viewer.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmAusStaAdrGruRpt
    Dim strSQL As String
    Dim objCmd As New SqlCommand
    ''' <summary>
    ''' Used only by the Load handler, which opens and closes the connection within one call.
    ''' </summary>
    Dim SQLConnection As New SqlConnection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs when the viewer loads, so the data read and the report build happen while the form is
    ''' being displayed. No fields need to be set by a caller beforehand.
    ''' </summary>
    Private Sub CRViewer1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CRViewer1.Load

        Dim rpt = New ReportDocument
        Dim DsAuswertung = New DataSet
        Dim SQLAdapter = New SqlDataAdapter
        Dim Ausdruck As String

        Ausdruck = ModuleTools.GetAuswertung("adrgru.rpt")

        ' The window title shows the path returned for adrgru.rpt.
        Me.Text = "Auswertung: " & Ausdruck

        'DataTable laden
        SQLConnection.ConnectionString = myConnectionString
        ' Open is inside the Try, so a failed Open or Fill still runs the Finally before the
        ' exception leaves the handler.
        Try
            SQLConnection.Open()
            strSQL = "SELECT * FROM mAdressenGruppen"
            objCmd.CommandText = strSQL
            objCmd.Connection = SQLConnection
            objCmd.CommandType = CommandType.Text
            SQLAdapter.SelectCommand = objCmd

            SQLAdapter.Fill(DsAuswertung, "AdrGru")
        Finally
            SQLConnection.Close()
        End Try
        ' Test if there is any row in the Table
        If DsAuswertung.Tables(0).Rows.Count() = 0 Then
            MsgBox("Keine Daten vorhanden!")
            rpt.Close()
            rpt.Dispose()
            Exit Sub
        End If
        ' From here until Closing, the default printer is gDruckerSIEMI whenever it differs from
        ' gDefaultDrucker.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Try
            With rpt
                .Load(Ausdruck)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("FirmaID", gFirma)
                .SetParameterValue("Zeile1", gFirmaName)
                .SetParameterValue("Zeile2", "Auswertungen-Stammdaten-Adressgruppen drucken")
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
            End With


        Catch ex As Exception

            ' If Load or a parameter fails, the report is closed and disposed and the handler
            ' exits, so the viewer gets no source. The printer stays switched until Closing.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            rpt.Close()
            rpt.Dispose()
            Exit Sub

        End Try


        Try
            CRViewer1.ReportSource = rpt
            CRViewer1.Zoom(gZoomCrystalReports)
            'Dieser Teil wird in allen 3 CrystalReports eingetragen
            If gDPI_Faktor <> 96 Then
                ' DPI scaling example: a screen height of 1080 with gDPI_Faktor 144 gives 1080 /
                ' 144 * 96 = 720.
                CRViewer1.Width = CType(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96, Integer)
                CRViewer1.Height = CType(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96, Integer)
            Else
                CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            End If
        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' Reached only when the data was present and the report was built, since both earlier
        ' exits return before this point.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Me.Show()
    End Sub
    Private Sub frmAusStaAdrGruRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaAdrGruRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, including after the empty-data exit where no switch took place. In
        ' that case, because the check compares only the two global names, it still sets
        ' gDefaultDrucker whenever they differ.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        AuswertungFreigeben(CRViewer1)
    End Sub
End Class
