' Prints or previews address labels for a list of address IDs chosen by the caller. The caller
' sets strAdressen, SortType, strBericht and bolDirekt, then calls Drucken. Drucken reads each
' ID's row from mAdressen into one DataSet table, binds that table to the report file, prints it
' if bolDirekt is set and shows it in CRViewer1. Drucken switches the default printer to
' gDruckerSIEMI and restores it itself only after direct printing. Otherwise the Closing handler
' restores it and releases the viewer.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Public Class frmAusStaAdrEtiRpt
    ''' <summary>
    ''' IDs joined by a comma and a space, e.g. "12, 7, 30". Drucken splits on exactly ", ", so each
    ''' piece must convert with CInt or the exception leaves Drucken after the Finally closes the
    ''' connection.
    ''' </summary>
    Public strAdressen As String
    ''' <summary>
    ''' Appended as it stands after Order By in each per-ID query.
    ''' </summary>
    Public SortType As String
    Public strBericht As String
    Dim strSQL As String
    ''' <summary>
    ''' Command and connection are reused on every Drucken call. The Finally closes the connection
    ''' so its ConnectionString can be reassigned on the next call.
    ''' </summary>
    Dim objCmd As New SqlCommand
    Dim SQLConnection As New SqlConnection
    Public bolDirekt As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Drucken()
        Dim rpt = New ReportDocument
        Dim DsAuswertung = New DataSet
        Dim da = New SqlDataAdapter
        Dim i As Integer
        Dim str() As String

        'Auswertung Druckposition wie übergeben lesen
        str = Split(strAdressen, ", ")
        SQLConnection.ConnectionString = myConnectionString
        ' Open sits outside the Try, so a failed Open leaves Drucken without passing through the
        ' Finally.
        SQLConnection.Open()
        Try
            DsAuswertung.Clear()
            ' One query per ID, each appended to the same AdressenEti table, so rows keep the
            ' order they were passed in: "12, 7, 30" yields the rows for 12, then 7, then 30. The
            ' Order By only sorts within one ID's rows.
            For i = LBound(str) To UBound(str)
                strSQL = "Select * from mAdressen where AdressenId = " & CInt(str(i)) & " Order By " & SortType
                objCmd.CommandText = strSQL
                objCmd.Connection = SQLConnection
                objCmd.CommandType = CommandType.Text
                da.SelectCommand = objCmd
                da.Fill(DsAuswertung, "AdressenEti")
            Next
        Finally
            SQLConnection.Close()
        End Try
        ' After a preview the default printer stays switched. It is restored below only when
        ' bolDirekt is set, otherwise on Closing.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Try

            With rpt
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                .PrintOptions.PaperSize = PaperSize.PaperA4
                If bolDirekt Then
                    ' One copy, not collated; start and end page 0 print the whole report.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            ' A failed Load or binding is reported here, but the report object is still handed to
            ' the viewer below.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = rpt
            CRViewer1.Zoom(gZoomCrystalReports)
            'Dieser Teil wird in allen 3 CrystalReports eingetragen
            If gDPI_Faktor <> 96 Then
                ' Scales the viewer by the DPI factor: with a screen width of 1920 and gDPI_Faktor
                ' 120, Width = 1920 / 120 * 96 = 1536.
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
        da.Dispose()
        DsAuswertung.Dispose()
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub

    Private Sub frmAusStaAdrEtiRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaAdrEtiRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Covers the preview case, where Drucken left gDruckerSIEMI as the default printer.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        AuswertungFreigeben(CRViewer1)
    End Sub
End Class
