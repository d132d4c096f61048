' Displays a Crystal report, and can also print it directly, using data and header texts that the
' caller supplies through public fields instead of querying them here. All fields must be set
' before Drucken runs, because Drucken reads them. Drucken switches the default printer, loads and
' binds the report, prints one copy when bolDirekt is True, and then hands the document to the
' viewer. The default printer is restored at the end of Drucken in direct mode and again when the
' form closes.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Runtime.InteropServices
Imports System.ComponentModel

Public Class frmAusStaMitRpt
    ''' <summary>
    ''' Bound with SetDataSource as the report's data, so it must be filled before Drucken is
    ''' called.
    ''' </summary>
    Public DsAuswertung As DataSet
    ''' <summary>
    ''' Report file path passed to ReportDocument.Load.
    ''' </summary>
    Public strBericht As String
    Public strZeile1 As String
    Public strZeile2 As String
    Public strAnzahlMitarbeiter As String
    ''' <summary>
    ''' Abteilung and Abt2 to Abt5 are passed unchanged as report parameters with the same names.
    ''' </summary>
    Public Abteilung As String
    Public strKriterien As String
    Public Abt2 As String
    Public Abt3 As String
    Public Abt4 As String
    Public Abt5 As String
    ''' <summary>
    ''' When True, Drucken sends the report to the printer as well as showing it in the viewer.
    ''' </summary>
    Public bolDirekt As Boolean

    ''' <summary>
    ''' Drucken neither shows the form nor resets the cursor; it only builds, optionally prints, and
    ''' attaches the report.
    ''' </summary>
    Public Sub Drucken()
        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ModuleTools.SetDefaultPrinter(gDruckerSIEMI)
        End If

        Dim rptDocument As New ReportDocument

        Try
            With rptDocument
                .Load(strBericht)
                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Abteilung", Abteilung)
                .SetParameterValue("Abt2", Abt2)
                .SetParameterValue("Abt3", Abt3)
                .SetParameterValue("Abt4", Abt4)
                .SetParameterValue("Abt5", Abt5)
                .SetParameterValue("AnzahlMitarbeiter", strAnzahlMitarbeiter)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("NoRecords", "Keine Datensätze gefunden!")

                If bolDirekt = True Then
                    ' Prints one uncollated copy, with 0 for both page arguments, as soon as all
                    ' parameters are set.
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            CRViewer1.ReportSource = rptDocument
            CRViewer1.Zoom(gZoomCrystalReports)

            If gDPI_Faktor <> 96 Then  ' Anpassung an weitere DPI Einstellungen
                ' With Option Strict Off, the Double from Math.Round is narrowed to the Integer
                ' Width. Example: 2560 / 144 * 96 = 1706.67, which rounds to 1707.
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

        ' The printer is restored only in direct mode. Otherwise it stays switched to
        ' gDruckerSIEMI until the Closing handler runs.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
                ModuleTools.SetDefaultPrinter(gDefaultDrucker)
            End If
        End If
    End Sub

    Private Sub frmAusStaMitRpt_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaMitRpt_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        If gDruckerSIEMI <> gDefaultDrucker Then ' Drucker gesetzt
            ModuleTools.SetDefaultPrinter(gDefaultDrucker)
        End If

        ' The Closing handler always resets the printer when the two names differ, whichever mode
        ' Drucken used.
        AuswertungFreigeben(CRViewer1)
    End Sub

End Class
