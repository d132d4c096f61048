' Prints or previews an address list report from a DataSet that the caller has already filled. The
' caller sets the report path, the text parameters, strTyp, DsAuswertung and bolDirekt, then calls
' Drucken. Drucken binds these values to the report, prints one copy if bolDirekt is set and shows
' the result in CRViewer1. It switches the default printer to gDruckerSIEMI before building the
' report and restores it only after direct printing. For previews, the Closing handler restores
' the printer and disposes the viewer.
Imports CrystalDecisions.Shared
Public Class frmAusStaAdrRpt

    Public strZeile1 As String
    Public strZeile2 As String
    ''' <summary>
    ''' Three group selections, with strundoder1 and strundoder2 placed between them. All are passed
    ''' unchanged as report parameters.
    ''' </summary>
    Public strAdressGruppen As String
    Public strAdressGruppen2 As String
    Public strAdressGruppen3 As String
    Public strSort As String
    Public strGruppen As String
    ''' <summary>
    ''' Decides whether the extra adressgruppen parameter is set. Only the two values tested in
    ''' Drucken set it.
    ''' </summary>
    Public strTyp As String
    Public strKriterien As String
    Public strundoder1 As String
    Public strundoder2 As String
    Public strBericht As String
    ''' <summary>
    ''' Must already be filled by the caller, because Drucken does no database access of its own.
    ''' </summary>
    Public DsAuswertung As DataSet
    Public bolDirekt As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Drucken()
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If
        Dim rpt = New CrystalDecisions.CrystalReports.Engine.ReportDocument
        Try

            With rpt
                ' Paper source is set before Load, while duplex is set only after all parameters
                ' are bound.
                .PrintOptions.PaperSource = PaperSource.Auto
                .Load(strBericht)

                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("gruppen1", strAdressGruppen)
                .SetParameterValue("gruppen2", strAdressGruppen2)
                .SetParameterValue("gruppen3", strAdressGruppen3)
                .SetParameterValue("undoder1", strundoder1)
                .SetParameterValue("undoder2", strundoder2)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                ' Or evaluates both comparisons. The match is exact, and under the default binary
                ' comparison it is case-sensitive.
                If strTyp = "Steuerkundenliste" Or strTyp = "Detailliste" Then
                    ' Only these two types receive strGruppen. For any other strTyp the
                    ' adressgruppen parameter is left unset.
                    .SetParameterValue("adressgruppen", strGruppen)
                End If

                .PrintOptions.PrinterDuplex = PrinterDuplex.Default
                If bolDirekt Then
                    ' Start and end page 0 print the whole report, as one copy that is not
                    ' collated.
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With


        Catch ex As Exception

            ' Errors from Load, binding or printing are shown here, and the viewer still receives
            ' rpt below.
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try
        Try
            CRViewer1.ReportSource = rpt
            CRViewer1.Zoom(gZoomCrystalReports)
            'Dieser Teil wird in allen 3 CrystalReports eingetragen
            If gDPI_Faktor <> 96 Then
                ' Same DPI scaling as the other report forms: a width of 1280 at gDPI_Faktor 120
                ' gives 1280 / 120 * 96 = 1024.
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
        ' Direct printing has finished by this point, so the default printer can be restored. A
        ' preview keeps gDruckerSIEMI until Closing.
        If bolDirekt Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusStaAdrRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaAdrRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If
        ' Disposes the viewer directly, whereas the other two report forms pass CRViewer1 to
        ' AuswertungFreigeben.
        CType(Me.CRViewer1, CrystalDecisions.Windows.Forms.ReportViewer).Dispose()
    End Sub
End Class
