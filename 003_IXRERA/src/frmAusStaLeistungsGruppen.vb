' Lets the user pick a range of service groups by name and a printer, then builds a report listing
' each group with its services. On load, the printer list is filled from the installed printers.
' Both range combos get the same sorted group names, preset to the full range. The OK handler
' queries groups joined to their services within the chosen names. It then hands the data set and
' header texts to frmAusStaLeistungRpt and calls its Drucken, either printing directly or showing
' the viewer.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmAusStaLeistungsGruppen

    Private Sub frmAusStaLeistungsGruppen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PopulateInstalledPrintersCombo()
        PopulateLeistungsGruppen()
        cmbVonLstGru.Focus()
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills both range combos only for the MSSQL database; for Pervasive the lists stay empty.
    ''' </summary>
    Private Sub PopulateLeistungsGruppen()
        If myDatabase = "MSSQL" Then

            Dim conSql As New SqlConnection
            Dim comSql As New SqlCommand
            Dim myReader As SqlDataReader
            Dim strSelect As String
            Dim LstGrBez As String

            conSql.ConnectionString = myConnectionString
            conSql.Open()

            strSelect = "Select LeistungenGruppenId, Bezeichnung From mLeistungenGruppen order by Bezeichnung"
            Try
                comSql.Connection = conSql
                comSql.CommandText = strSelect
                myReader = comSql.ExecuteReader()

                cmbVonLstGru.Items.Clear()
                cmbBisLstGru.Items.Clear()

                Do While myReader.Read
                    ' Null or blank names are skipped, so the combos can hold fewer entries than
                    ' the table has rows.
                    If Not myReader.IsDBNull(1) Then
                        LstGrBez = myReader.GetString(1)
                    Else
                        LstGrBez = ""
                    End If
                    If LstGrBez.Trim.Length > 0 Then
                        cmbVonLstGru.Items.Add(LstGrBez)
                        cmbBisLstGru.Items.Add(LstGrBez)
                    End If
                Loop
                myReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try

            conSql.Close()

            ' The default selection is the whole range: with three names, Von gets index 0 and Bis
            ' index 2; with none, Bis gets -1, which leaves it unselected.
            If cmbVonLstGru.Items.Count > 0 Then cmbVonLstGru.SelectedIndex = 0
            cmbBisLstGru.SelectedIndex = cmbBisLstGru.Items.Count - 1

        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Selects the printer stored in gDruckerSIEMI, filling it with the system default printer's
    ''' name when empty.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        Dim i As Integer
        Dim strPrinter As String

        Dim doc As New PrintDocument()

        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = doc.PrinterSettings.PrinterName
        End If

        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            strPrinter = PrinterSettings.InstalledPrinters(i)
            ComboInstalledPrinters.Items.Add(strPrinter)
            If strPrinter = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next i

        ' The stored name is not installed, so the system default is taken instead; if that is not
        ' in the list either, the first printer is selected.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = doc.PrinterSettings.PrinterName
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strPrinter = PrinterSettings.InstalledPrinters(i)
                If strPrinter = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next i
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting

        Dim strSqlQuery As String
        Dim strFirmenName As String
        Dim strHead1 As String = ""
        Dim strReportTitle As String
        Dim myDataAdapter As New SqlDataAdapter
        Dim dsMyReport As New DataSet
        Dim myConnection As New SqlConnection
        Dim myCommand As SqlCommand
        Dim strKriterien As String = ""

        ' The criteria note appears only when either end differs from the preset full range, so
        ' the report marks a narrowed selection.
        If cmbVonLstGru.SelectedIndex <> 0 Or cmbBisLstGru.SelectedIndex <> cmbBisLstGru.Items.Count - 1 Then
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", Leistungsgruppen eingeschränkt"
            Else
                strKriterien = strKriterien & "Auswahl: Leistungsgruppen eingeschränkt"
            End If
        End If

        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        ' Inner joins drop groups that have no services; each row is one service of one group.
        strSqlQuery = "SELECT a.Bezeichnung, l.LeistungenCode, l.Bezeichnung, l.Gesperrt, a.LeistungenGruppenId from mLeistungenGruppen as a inner join " & _
            "mLeistungenGruppenLeistungen as b on a.LeistungenGruppenId = b.LeistungengruppenId inner join " & _
            "mLeistungen as l on l.LeistungenId=b.LeistungenId "
        ' Both bounds are inclusive string comparisons under the database collation, so picking
        ' groups Bau and Dach yields every group whose name sorts from Bau through Dach.
        strSqlQuery = strSqlQuery & " WHERE a.Bezeichnung >= @VonBezeichnung and a.Bezeichnung <= @BisBezeichnung"
        strSqlQuery = strSqlQuery & " order by a.Bezeichnung "

        myCommand = New SqlCommand
        myCommand.CommandText = strSqlQuery
        myCommand.Connection = myConnection
        myCommand.CommandType = CommandType.Text
        myCommand.Parameters.AddWithValue("@VonBezeichnung", cmbVonLstGru.Text.Trim)
        myCommand.Parameters.AddWithValue("@BisBezeichnung", cmbBisLstGru.Text.Trim)

        Try
            myDataAdapter.SelectCommand = myCommand
            ' The table is named LeistDruck; on failure the connection is closed and no report is
            ' built.
            myDataAdapter.Fill(dsMyReport, "LeistDruck")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Leistungsgruppen :" & ex.Message)
            myConnection.Close()
            Exit Sub
        End Try
        myConnection.Close()

        strFirmenName = gFirmaName & strHead1
        strReportTitle = "Auswertungen-Stammdaten-Leistungsgruppen"

        Dim strReport As String = GetAuswertung("leigr_dr1.rpt")
        ' An empty result shows a message and opens no report form.
        If dsMyReport.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        Dim frmAuswertung As New frmAusStaLeistungRpt
        frmAuswertung.Text = "Auswertung: " & strReport
        frmAuswertung.DsAuswertung = dsMyReport
        frmAuswertung.strBericht = strReport
        frmAuswertung.strZeile1 = strFirmenName
        frmAuswertung.strZeile2 = strReportTitle
        frmAuswertung.strKriterien = strKriterien

        ' Both branches call Drucken; in direct mode the form is never shown, so Drucken itself
        ' restores the default printer.
        If cbDirekt.Checked = True Then
            frmAuswertung.bolDirekt = True
            frmAuswertung.Drucken()
        Else
            frmAuswertung.bolDirekt = False
            frmAuswertung.Drucken()
            Cursor.Current = Cursors.Default
            frmAuswertung.Show()
        End If

        myDataAdapter.Dispose()
        myCommand.Dispose()
        myConnection.Close()

    End Sub

End Class
