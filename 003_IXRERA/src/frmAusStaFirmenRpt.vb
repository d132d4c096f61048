' Loads a company report for the company in gFirma and shows it in a Crystal Reports viewer.
' Drucken reads the stored MaxUsers value, decrypts it into a number, fills a DataSet with the
' company row, then loads the report file, binds the data and parameters, and sizes the viewer to
' the screen. The command and connection are form fields reused by both queries. When the report
' printer differs from the default printer, it is made the default while the report is open, and
' the closing handler switches back.
Imports System.Data.SqlClient
Imports CrystalDecisions
Imports CrystalDecisions.Windows.Forms
Imports System.Security.Cryptography
Imports FE_SymmetricNamespace


Public Class frmAusStaFirmenRpt

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Dim strSQL As String
    Dim objCmd As New SqlCommand
    Dim SQLConnection As New SqlConnection
    Dim m_symmetric As New FE_Symmetric
    Dim drMaxUsers As SqlDataReader
    Dim strMaxUsers, intMaxUsers, strBericht As String


    ''' <summary>
    ''' Early exits for no data or a parameter error dispose the report document; otherwise it is
    ''' handed to CRViewer1.
    ''' </summary>
    Public Sub Drucken()
        'Verbindung zum Reportdesigner
        Dim rptAusStaFirmen As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        Dim dstAusStaFirmen As DataSet = New DataSet()
        Dim sdaAusStaFirmen As SqlDataAdapter = New SqlDataAdapter()

        strBericht = GetAuswertung("Firma.rpt")

        Me.Text = "Auswertung: " & strBericht

        SQLConnection.ConnectionString = myConnectionString


        strSQL = "SELECT MaxUsers FROM mFirma2012 WHERE FirmaId=@FirmaId AND Version = 2018 "
        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text
        ' objCmd lives as long as the form, so clearing prevents a repeated call from adding a
        ' second @FirmaId parameter.
        objCmd.Parameters.Clear()
        objCmd.Parameters.AddWithValue("@FirmaId", gFirma)

        'Übergabeparameter vorbereiten
        SQLConnection.Open()

        drMaxUsers = objCmd.ExecuteReader

        ' The result of Read is not checked, so with no matching row the field access below raises
        ' an exception that this method does not catch.
        drMaxUsers.Read()

        strMaxUsers = drMaxUsers(0)
        ' The column holds encrypted text; the decrypted value is converted to an integer and
        ' later passed as the report parameter intMaxUsers.
        intMaxUsers = CInt(m_symmetric.DecryptData("SIEMI", strMaxUsers))

        drMaxUsers.Close()
        SQLConnection.Close()

        SQLConnection.Open()

        ' Parameters are not cleared here, so this query reuses the @FirmaId value added for the
        ' first query.
        strSQL = "SELECT * FROM mFirma2012 WHERE mFirma2012.FirmaId = @FirmaId AND Version = 2018 "
        objCmd.CommandText = strSQL
        objCmd.Connection = SQLConnection
        objCmd.CommandType = CommandType.Text

        sdaAusStaFirmen.SelectCommand = objCmd

        'Daten holen
        sdaAusStaFirmen.Fill(dstAusStaFirmen, "Firma")

        SQLConnection.Close()


        'Kontrolle, ob Resultate vorhanden sind, wenn nicht, Meldung ausgeben
        If dstAusStaFirmen.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            rptAusStaFirmen.Dispose()
            Exit Sub
        End If

        'Default Drucker einstellen
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDruckerSIEMI)
        End If

        'Übergabeparameter
        Try
            With rptAusStaFirmen
                .Load(strBericht)
                .SetDataSource(dstAusStaFirmen)

                .SetParameterValue("intMaxUsers", intMaxUsers)

                'Zusatzfeld in Auswertung
                If gRapportZusatz = "Kostenstelle" Then
                    .SetParameterValue("ZusatzBez", "KST")
                ElseIf gRapportZusatz = "Rapportjahr" Then
                    .SetParameterValue("ZusatzBez", "Jahr")
                Else
                    ' Appending five spaces and taking the first five characters always gives
                    ' exactly five characters: "Abt" becomes "Abt  " and "Projekt" becomes
                    ' "Proje".
                    .SetParameterValue("ZusatzBez", Mid(gRapportZusatz & "     ", 1, 5))
                End If

                ' The flag is 0 when gRapportJahr is 0 and 1 for any other value.
                If gRapportJahr = 0 Then
                    .SetParameterValue("Zusatz", 0)
                Else : .SetParameterValue("Zusatz", 1)
                End If


            End With
        Catch ex As Exception
            MsgBox("Fehler beim Erstellen der Auswertung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            rptAusStaFirmen.Dispose()
            Exit Sub
        End Try

        'Report starten
        Try
            CRViewer1.ReportSource = rptAusStaFirmen

            CRViewer1.Zoom(gZoomCrystalReports)


            '-------------------------------------------------------
            'Anpassung Grösse Crystal Reports bei verschiedenen Auflösungen
            If gDPI_Faktor <> 96 Then
                ' The screen size is scaled back to 96 DPI; for example, a width of 1920 with
                ' gDPI_Faktor 120 gives 1920 / 120 * 96 = 1536.
                CRViewer1.Width = Math.Round(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / gDPI_Faktor * 96)
                CRViewer1.Height = Math.Round(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / gDPI_Faktor * 96)
            Else
                CRViewer1.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                CRViewer1.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
            End If

        Catch ex As CrystalDecisions.CrystalReports.Engine.LoadSaveReportException
            MsgBox("Falscher Pfad in Auswertung beim Laden der Auswertung!", MsgBoxStyle.Critical, "SIEMI FehlerMeldung")
        Catch ex As Exception
            MsgBox("Auswertung starten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    Private Sub frmAusStaFirmenRpt_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' F1 opens the topic CrystalReports.Htm in the help file HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "CrystalReports.Htm")
    End Sub

    Private Sub frmAusStaFirmenRpt_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Default Drucker auf Windows einstellen
        If gDruckerSIEMI <> gDefaultDrucker Then
            SetDefaultPrinter(gDefaultDrucker)
        End If

        ' This runs after the printer has been restored, so the viewer is passed on only once the
        ' default printer is back.
        AuswertungFreigeben(CRViewer1)

    End Sub
End Class
