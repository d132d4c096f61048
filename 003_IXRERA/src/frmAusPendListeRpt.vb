Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmAusPendListeRpt
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' strZeile1 to strZeile3 are passed unchanged as the report parameters Zeile1 to Zeile3.
    ''' </summary>
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strWaehrung As String
    ''' <summary>
    ''' Report file path given to Load.
    ''' </summary>
    Public strBericht As String
    Public DsAuswertung As System.Data.DataSet
    ''' <summary>
    ''' When True, Drucken also prints the report once, then restores the default printer itself.
    ''' </summary>
    Public bolDirekt As Boolean
    Public strSort As String
    Public strKriterien As String
    Public strZusatz As String
    Public intZusatz As Integer
    ''' <summary>
    ''' intUmbruch, intMitBemerkungen and intMitBeschreibung are passed as the Integer parameters
    ''' Umbruch, mitBemerkungen and mitBeschreibung.
    ''' </summary>
    Public intUmbruch As Integer
    Public intMitBemerkungen As Integer
    Public intMitBeschreibung As Integer

    ''' <summary>
    ''' One report document per form: Drucken loads and fills it, the viewer shows it, and
    ''' FormClosing closes and disposes it.
    ''' </summary>
    Private oRpt As New ReportDocument

    ''' <summary>
    ''' Drucken loads strBericht, fills it with DsAuswertung and the public fields as report
    ''' parameters, optionally prints it, then binds it to CRViewer1 sized to the primary screen.
    ''' The public fields must be set before it is called.
    ''' </summary>
    Public Sub Drucken()
        ' The Windows default printer is switched only when the two names differ. It is switched
        ' back at the end of Drucken only in direct mode, and otherwise when the form closes.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDruckerSIEMI)
        Try
            With oRpt
                ' Load comes first because it replaces the report, so data and parameters set
                ' before it would be lost.
                .Load(strBericht)
                .SetDataSource(DsAuswertung)
                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ProEW", gProjektBezeichnungEW)
                .SetParameterValue("ProMZ", gProjektBezeichnungMZ)
                .SetParameterValue("Sort", strSort)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("Umbruch", intUmbruch)
                .SetParameterValue("mitBeschreibung", intMitBeschreibung)
                .SetParameterValue("mitBemerkungen", intMitBemerkungen)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                If bolDirekt = True Then
                    ' One uncollated copy; page range 0 to 0 prints all pages.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch Err As Exception
            ' Any failure while loading, filling or printing is shown here, and Drucken still goes
            ' on to the viewer block.
            MsgBox("Fehler beim Erstellen der Auswertung: " & Err.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            ' The viewer gets the report even if the first block failed.
            CRViewer1.ReportSource = oRpt
            CRViewer1.Zoom(gZoomCrystalReports)
            ' 96 DPI is the unscaled case, where screen pixels are used as they are.
            If gDPI_Faktor <> 96 Then
                ' Scales the screen size back to 96 DPI units, e.g. 1920 / 144 * 96 = 1280; Option
                ' Strict Off converts the Double to Integer implicitly.
                Me.CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96
                Me.CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96
            Else
                Me.CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                Me.CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            End If
        Catch Exc As LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch Err As Exception
            MsgBox("Auswertung starten: " & Err.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
        
        ' In viewer mode the default printer stays switched so that printing from the viewer uses
        ' it. The Closing handler restores it.
        If bolDirekt = True Then If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)

    End Sub

    Private Sub frmAusPendListeRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Restores the default printer whenever the names differ, even if Drucken already did so
        ' in direct mode.
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        Me.CRViewer1.Dispose()
    End Sub

    Private Sub frmAusPendListeRpt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' oRpt is created once per form and disposed here, so Drucken cannot be called again on
        ' this instance.
        oRpt.Close()
        oRpt.Dispose()
    End Sub

    Private Sub frmAusPendListeRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested

        ' Opens the CrystalReports topic of the help file when help is requested on this form.
        Call Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")

    End Sub

End Class
