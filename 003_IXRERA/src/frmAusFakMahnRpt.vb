''' <summary>
''' Loads a Crystal Reports file into a report document, fills it from the DataSet and caption
''' fields, optionally prints it at once, and then shows it in the form's viewer sized to the
''' primary screen. Callers set the public fields before calling Drucken. While this runs, the
''' Windows default printer may be switched to gDruckerSIEMI. It is switched back after a direct
''' print, or when the form closes.
''' </summary>
Public Class frmAusFakMahnRpt
    Public DsAuswertung As DataSet
    Public strBericht As String
    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strShowText As String
    Public strTage As String
    Public bolDirekt As Boolean

    Public Sub Drucken()
        Dim rptDokument As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        ' The printer switch comes before any report work, so both restore steps below compare the
        ' same two global printer names.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        ' A failed load or fill only raises a message box, and the code still continues to the
        ' viewer step.
        Try
            With rptDokument
                'Lade Rechnung
                .Load(strBericht)
                'Setze die Datenquelle
                .SetDataSource(DsAuswertung)
                'Setze die Bezeichnungen
                .SetParameterValue("Zeile1", strZeile1)
                ' Each name passed to SetParameterValue must match a parameter field defined in
                ' the loaded report file.
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)
                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)
                .SetParameterValue("ShowText", strShowText)
                .SetParameterValue("Period", strTage)

                ' The arguments print one copy, uncollated, and a 0 to 0 page range, which prints
                ' all pages.
                If bolDirekt = True Then
                    'drucke Bericht
                    .PrintToPrinter(1, False, 0, 0)
                End If
            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        Try
            With CRViewer1
                .ReportSource = rptDokument
                .Zoom(gZoomCrystalReports)
                ' The viewer size is scaled back to 96 DPI; for example, a 1920-pixel-wide screen
                ' at a factor of 120 gives Math.Round(1920 / 120 * 96) = 1536.
                If gDPI_Faktor <> 96 Then
                    'Dies wird eigentlich gelöst durch App.Manifest: <assemblyIdentity name="IXRERA" version="1.0.0.0" type="win32">,s.a. AssemblyInfo.vb
                    .Width = Math.Round(Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                    .Height = Math.Round(Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
                Else
                    .Width = Screen.PrimaryScreen.Bounds.Width
                    .Height = Screen.PrimaryScreen.Bounds.Height
                End If
            End With
        Catch LoadEx As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

        ' When the report is only viewed, the switched printer stays the default until the Closing
        ' handler restores it.
        If bolDirekt = True Then
            If gDruckerSIEMI <> gDefaultDrucker Then
                'Standarddrucker zurück setzen
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusFakMahnRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Restores the default printer whenever the two names differ, even if nothing was printed
        ' directly.
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        'Speicher freigeben
        CRViewer1.Dispose()

    End Sub

    'Event wenn die Hilfe angefordert wird
    Private Sub frmAusFakMahnRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
