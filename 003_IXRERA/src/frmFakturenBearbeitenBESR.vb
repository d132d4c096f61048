' Loads a Crystal Reports file, binds it to a dataset and an amount parameter, then exports it to
' PDF, prints it directly, or shows it in the viewer. Callers set the public fields and then call
' Drucken. The default printer is switched to strDrucker for the run and set back either after
' direct printing or when the form closes. BerichtSchliessen releases mReport before each new
' load, after PDF or direct output, and on closing and disposal.
#Region "Imports"

Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports VB = Microsoft.VisualBasic

#End Region

Public Class frmFakturenBearbeitenBESR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Path of the report file passed to Load.
    ''' </summary>
    Public strBericht As String
    Public DsAuswertung As DataSet
    Public strDrucker As String
    ''' <summary>
    ''' Passed unchanged to the report parameter BetragEZ.
    ''' </summary>
    Public strBetrag As String
    ''' <summary>
    ''' When bolPDF is set, it takes precedence: a PDF export never also prints.
    ''' </summary>
    Public bolDirekt As Boolean
    Public bolPDF As Boolean
    Public strExportDatei As String
    Private mReport As ReportDocument

    Public Sub Drucken()

        ' ----------------------------------------------------------
        ' Bericht drucken
        ' ----------------------------------------------------------
        If strDrucker <> gDefaultDrucker Then
            ' Printing goes to the Windows default printer, so the chosen printer is made the
            ' default first.
            Call ModuleTools.SetDefaultPrinter(strDrucker)
        End If

        ' Releases any report from an earlier call before loading a new one, so repeated calls
        ' keep only one open.
        Call BerichtSchliessen()
        Dim Report As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' Kept in mReport so BerichtSchliessen can close and dispose it later.
        mReport = Report

        Try

            With Report
                .Load(strBericht)

                .SetDataSource(DsAuswertung)

                .SetParameterValue("BetragEZ", strBetrag)
                .PrintOptions.PaperSize = PaperSize.PaperA4

                If bolPDF Then
                    Try
                        Dim CrExportOptions As ExportOptions
                        Dim CrDiskFileDestinationOptions As DiskFileDestinationOptions
                        Dim CrFormatTypeOptions As PdfRtfWordFormatOptions

                        CrExportOptions = New ExportOptions()

                        CrDiskFileDestinationOptions = New DiskFileDestinationOptions()

                        CrFormatTypeOptions = New PdfRtfWordFormatOptions()

                        With CrExportOptions
                            .ExportDestinationType = ExportDestinationType.DiskFile
                            .ExportFormatType = ExportFormatType.PortableDocFormat
                            .DestinationOptions = CrDiskFileDestinationOptions
                            .FormatOptions = CrFormatTypeOptions
                        End With
                        ' The PDF is written to the path in strExportDatei.
                        Report.ExportToDisk(ExportFormatType.PortableDocFormat, strExportDatei)

                    Catch ex As Exception
                        MsgBox(ex.ToString)
                    End Try
                ElseIf bolDirekt Then
                    ' Prints one uncollated copy on the current default printer.
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With

        Catch ex As Exception

            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

        Try
            ' The viewer is assigned in every mode, zoomed to the saved setting.
            CRViewer1.ReportSource = Report
            ' Bericht auf gespeicherten Zoom einstellen:
            CRViewer1.Zoom(gZoomCrystalReports)
        Catch lsr As LoadSaveReportException
            ' Fehlermeldung, wenn Auswertung nicht gefunden!
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception

            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

        ' The default printer is restored here only after direct printing. In the other modes, the
        ' Closing handler restores it.
        If bolDirekt Then
            If strDrucker <> gDefaultDrucker Then
                Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

        ' PDF export and direct printing show no viewer, so the report is released here.
        If bolPDF Or bolDirekt Then Call BerichtSchliessen()

    End Sub


#Region "Form Events"

    Private Sub frmFakturenBearbeitenBESR_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' --------------------------------------------------------------------------------
        ' Schliessen
        ' --------------------------------------------------------------------------------
        If strDrucker <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        ' The viewer is disposed before the report it displays is released.
        Me.CRViewer1.Dispose()
        Call BerichtSchliessen()

    End Sub

    Private Sub frmFakturenBearbeitenBESR_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Call BerichtSchliessen()
    End Sub

    ''' <summary>
    ''' The null check and reset let this run any number of times, from Drucken, Closing and
    ''' Disposed alike.
    ''' </summary>
    Private Sub BerichtSchliessen()
        If mReport IsNot Nothing Then
            mReport.Close()
            mReport.Dispose()
            mReport = Nothing
        End If
    End Sub

#End Region

    Private Sub frmFakturenBearbeitenBESR_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' --------------------------------------------------------------------------------
        ' Hilfe
        ' --------------------------------------------------------------------------------
        Call Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub


End Class
