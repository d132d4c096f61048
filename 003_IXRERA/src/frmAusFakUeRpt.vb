' Loads a Crystal Reports report from the path in strBericht, binds DsAuswertung and a set of
' header, filter and date parameters, and shows it in CRViewer1, optionally printing it at once.
' Callers set the public fields and then call Drucken. Extra parameters are supplied only for
' matching report files or when an invoice number is given. Each Drucken call builds a new
' ReportDocument and disposes the one the viewer held before, and Closing hands the viewer to
' AuswertungFreigeben. The default printer is switched to gDruckerSIEMI for the run and switched
' back after direct printing or when the form closes.
Imports System.Data.OleDb
Imports System.ComponentModel
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class frmAusFakUeRpt

    Public strZeile1 As String
    Public strZeile2 As String
    Public strZeile3 As String
    Public strKommentar As String
    Public strPrjNumber As String
    Public strListe As String
    Public strSort As String
    Public strAdressGruppenText As String
    Public strProjektGruppenText As String
    Public strKriterien As String

    Public strBericht As String
    Public dblVonBetrag As Double
    Public dblBisBetrag As Double
    Public DsAuswertung As DataSet
    Public StichDatum As String
    Public bolDirekt As Boolean

    ''' <summary>
    ''' Four sets (no suffix, B, C, D) of an invoice number and two MWST values, passed to the
    ''' report only when strRENr is non-blank.
    ''' </summary>
    Public strRENr As String
    Public strMWST1 As String
    Public strMWST2 As String

    Public strRENrB As String
    Public strMWST1B As String
    Public strMWST2B As String

    Public strRENrC As String
    Public strMWST1C As String
    Public strMWST2C As String

    Public strRENrD As String
    Public strMWST1D As String
    Public strMWST2D As String

    ''' <summary>
    ''' Period bounds, always passed as vonDatum and bisDatum, independent of the invoice-number and
    ''' amount parameters.
    ''' </summary>
    Public dtvonDatum As Date
    Public dtbisDatum As Date

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    Public Sub Drucken()


        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        ' A fresh document is created on each call; the previous one is released below, after the
        ' viewer has switched over.
        Dim rptDokument As New ReportDocument

        Try

            With rptDokument

                .Load(strBericht)
                .SetDataSource(DsAuswertung)

                .SetParameterValue("Zeile1", strZeile1)
                .SetParameterValue("Zeile2", strZeile2)
                .SetParameterValue("Zeile3", strZeile3)

                .SetParameterValue("ProEZ", gProjektBezeichnungEZ)

                .SetParameterValue("Kommentar", strKommentar)
                .SetParameterValue("PrjNumber", strPrjNumber)
                .SetParameterValue("strListe", strListe)
                .SetParameterValue("Sort", strSort)
                .SetParameterValue("AdressGruppen", strAdressGruppenText)
                .SetParameterValue("ProjektGruppen", strProjektGruppenText)
                .SetParameterValue("Kriterien", strKriterien)
                .SetParameterValue("vonDatum", dtvonDatum)
                .SetParameterValue("bisDatum", dtbisDatum)

                'Rechnungsnummern-Zeitraum
                If strRENr.Trim.Length > 0 Then

                    .SetParameterValue("strRENr", strRENr)
                    .SetParameterValue("strMWST1", strMWST1)
                    .SetParameterValue("strMWST2", strMWST2)

                    .SetParameterValue("strRENrB", strRENrB)
                    .SetParameterValue("strMWST1B", strMWST1B)
                    .SetParameterValue("strMWST2B", strMWST2B)

                    .SetParameterValue("strRENrC", strRENrC)
                    .SetParameterValue("strMWST1C", strMWST1C)
                    .SetParameterValue("strMWST2C", strMWST2C)

                    .SetParameterValue("strRENrD", strRENrD)
                    .SetParameterValue("strMWST1D", strMWST1D)
                    .SetParameterValue("strMWST2D", strMWST2D)

                End If

                Dim strBerichte As String

                strBerichte = GetAuswertung("fak_un1.rpt")

                Dim strBericht1 As String
                strBericht1 = GetAuswertung("fak_un1G.rpt")

                ' The amount bounds are set only when strBericht equals the value GetAuswertung
                ' returns for fak_un1.rpt or fak_un1G.rpt. Callers must therefore obtain
                ' strBericht the same way for the comparison to hold, and other reports never
                ' receive these parameters.
                If strBericht = strBerichte Or strBericht = strBericht1 Then
                    .SetParameterValue("dblVonBetrag", dblVonBetrag)
                    .SetParameterValue("dblBisBetrag", dblBisBetrag)
                End If

                ' strBerichte is reused for the fak_un2.rpt comparison; only that report receives
                ' StichDatum.
                strBerichte = GetAuswertung("fak_un2.rpt")

                If strBericht = strBerichte Then

                    .SetParameterValue("StichDatum", StichDatum)

                End If

                If bolDirekt = True Then
                    ' Berichtewerden direkt gedruckt
                    .PrintToPrinter(1, False, 0, 0)
                End If

            End With

        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, vbCritical, "SIEMI Fehlermeldung!")

        End Try

        Try

            ' The old document is captured before reassigning, so it is disposed only after the
            ' viewer points at the new one. The identity check skips disposal if the same object
            ' is assigned again.
            Dim rptAlt As ReportDocument = TryCast(CRViewer1.ReportSource, ReportDocument)

            CRViewer1.ReportSource = rptDokument

            If rptAlt IsNot Nothing AndAlso rptAlt IsNot rptDokument Then
                rptAlt.Close()
                rptAlt.Dispose()
            End If

            CRViewer1.Zoom(gZoomCrystalReports)

            ' Same 96-DPI sizing as elsewhere: at gDPI_Faktor 144, a 1080-pixel-high screen yields
            ' 1080 / 144 * 96 = 720.
            If gDPI_Faktor <> 96 Then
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

        ' In view-only mode the printer switch stays active until frmAusFakUeRpt_Closing restores
        ' it.
        If bolDirekt = True Then
            'Wieder auf den ursprünglichen Standarddrucker 
            If gDruckerSIEMI <> gDefaultDrucker Then
                SetDefaultPrinter(gDefaultDrucker)
            End If
        End If

    End Sub

    Private Sub frmAusFakUeRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Wieder auf den ursprünglichen Standarddrucker 
        If gDruckerSIEMI <> gDefaultDrucker Then SetDefaultPrinter(gDefaultDrucker)
        AuswertungFreigeben(CRViewer1)
    End Sub

    Private Sub frmAusFakUeRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

End Class
