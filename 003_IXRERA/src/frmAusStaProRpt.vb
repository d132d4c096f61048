' Displays, and optionally prints, a project-details report whose data and texts are supplied from
' outside the form. A caller fills the public fields (report path, DataSet, header lines, sort and
' criteria texts, group texts and the direct-print flag) and then calls Drucken. Drucken loads the
' report, sets its parameters, prints at once when bolDirekt is set, and attaches the report to
' the viewer. The viewer's own Load handler is empty, so Drucken is where the report is built.
Imports System.ComponentModel
Public Class frmAusStaProRpt

    'use this form for Project details

    'crystal Report
    Public DsAuswertung As DataSet
    ''' <summary>
    ''' strBericht is the report file path passed to Load; the other strings become report
    ''' parameters in Drucken.
    ''' </summary>
    Public strBericht As String
    Public strSort As String
    Public strKriterien As String
    Public strZeile1 As String
    Public strZeile2 As String
    Public strProGru As String
    ''' <summary>
    ''' The value "leer" means the projektgruppen parameter is left unset.
    ''' </summary>
    Public strGruppen As String
    ''' <summary>
    ''' When True, Drucken sends the report straight to the printer as well as showing it.
    ''' </summary>
    Public bolDirekt As Boolean

    Public Sub Drucken()

        ' The default printer is switched before loading, so a direct print goes to gDruckerSIEMI.
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        'crystal reports
        Dim cryRep As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        'Report Header
        Try
            With cryRep
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("progruppen", strProGru)
                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ProEW", gProjektBezeichnungEW)
                .SetParameterValue("ProMZ", gProjektBezeichnungMZ)
                .SetParameterValue("Sortierung", strSort)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")
                If strGruppen <> "leer" Then
                    .SetParameterValue("projektgruppen", strGruppen)
                End If
                If bolDirekt = True Then
                    ' Prints one uncollated copy during setup. A failure here is caught like any
                    ' other setup error.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        ' This step runs even when setup failed, so the viewer can still receive a report that was
        ' not fully loaded.
        Try
            CRViewer1.ReportSource = cryRep
            CRViewer1.Zoom(gZoomCrystalReports)
            If gDPI_Faktor <> 96 Then
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96
            Else
                CRViewer1.Width = Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = Screen.PrimaryScreen.Bounds.Height
            End If
        Catch nwLsr As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' After a direct print, the default printer is restored at once. Otherwise it stays
        ' switched while the viewer is open, and Closing restores it.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusStaProRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaProRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If gDruckerSIEMI <> gDefaultDrucker Then
            Call ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        CRViewer1.Dispose()
    End Sub

    Private Sub CRViewer1_Load(sender As Object, e As EventArgs) Handles CRViewer1.Load

    End Sub
End Class
