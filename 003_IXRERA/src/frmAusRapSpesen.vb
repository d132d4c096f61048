' Lets the user pick an employee range, a date range, a service code or group, and a printer. It
' then loads the matching report rows, with their service, project, address and employee data,
' into a DataSet and hands it to frmAusRapSpesenRpt for printing or preview. On load the combos
' are filled from the database for the company in gFirma, and two checkboxes and the group are
' restored from the current user's registry key; they are written back when the form closes.
' btnOK_Click turns the employee range into a list of MitarbeiterId values and builds the main
' query from it and the other filters. When cbMarkieren is set, it reruns that same query to set
' FixSpesen to '1' on every returned row before the report opens.
Imports Microsoft.Win32
Imports System.Drawing.Printing

Public Class frmAusRapSpesen
    ''' <summary>
    ''' Holds SQL text shared by PopulateMitarbeiter, PopulateLeistungen and PopulateGruppen. Each
    ''' of them overwrites it before running its own query, so its value only means something inside
    ''' the method that just set it.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' TabIndex of the last control left or clicked. The date pickers' MouseClick handlers compare
    ''' it with their own TabIndex, so segment snapping runs only on the first click after arriving
    ''' from another field.
    ''' </summary>
    Dim intLastField As Integer = 0


    ''' <summary>
    ''' Order matters here. The printer list and default dates come first, then the registry
    ''' settings are applied, and the status check may then override cbohne. gKurzz can only be put
    ''' into both employee combos once the employee list is filled.
    ''' </summary>
    Private Sub frmAusRapSpesen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call PopulateInstalledPrintersCombo()
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Today

        Dim oReg As RegistryKey

        ' Settings are read only when funcRegistry returns True for this key; otherwise the
        ' defaults under Err_ReadRegistry apply.
        If funcRegistry("CurrentUser", "AuswertungenRapporteSpesen", "ohne", "IXRERA") = True Then
            oReg = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteSpesen", True)

            ' From here on, any runtime error while reading the values jumps to Err_ReadRegistry,
            ' which sets all three settings to their defaults.
            On Error GoTo Err_ReadRegistry

            ' Stored values are compared as 1 or 0 integers, which is what frmAusRapSpesen_Closing
            ' writes.
            If oReg.GetValue("ohne") = 1 Then
                cbohne.Checked = True
            Else
                cbohne.Checked = False
            End If

            If oReg.GetValue("mitTotal") = 1 Then
                cbmitTotal.Checked = True
            Else
                cbmitTotal.Checked = False
            End If


            ' The group is restored as text before PopulateGruppen fills the item list.
            cmbGruppe.Text = oReg.GetValue("Gruppe")

            oReg.Close()
            oReg = Nothing

        Else
' Defaults: leave out rows whose FixSpesen is '1', no totals report, no group filter.
Err_ReadRegistry:
            'Wenn nix in der Registry steht
            cbohne.Checked = True
            cbmitTotal.Checked = False
            cmbGruppe.Text = ""
        End If

        ' Users with gStatus 6 or higher cannot choose. cbohne and cbMarkieren are forced on and
        ' locked, so their reports skip rows with FixSpesen '1' and set it on the rows they load.
        If gStatus >= 6 Then
            cbohne.Checked = True
            cbMarkieren.Checked = True
            cbohne.Enabled = False
            cbMarkieren.Enabled = False
        Else
            cbohne.Enabled = True
            cbMarkieren.Enabled = True
        End If

        ' The employee list must exist before gKurzz is typed into both combos. With gEigeneDaten
        ' set, the list holds only that one entry.
        Call PopulateMitarbeiter()
        cmbVonMit.Text = gKurzz
        cmbBisMit.Text = gKurzz
        Call PopulateLeistungen()
        Call PopulateGruppen()

        cmbVonMit.Focus()
    End Sub

    ''' <summary>
    ''' Saves the two checkboxes as 1 or 0 and the trimmed group text, which frmAusRapSpesen_Load
    ''' reads back next time. If btnOK_Click cleared the group because a service code was chosen, an
    ''' empty group is saved.
    ''' </summary>
    Private Sub frmAusRapSpesen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim mNohne As Integer
        Dim mNomitTotal As Integer
        Dim oReg As RegistryKey
        If cbohne.Checked = True Then
            mNohne = 1
        Else
            mNohne = 0
        End If
        If cbmitTotal.Checked = True Then
            mNomitTotal = 1
        Else
            mNomitTotal = 0
        End If

        oReg = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteSpesen", True)
        oReg.SetValue("ohne", mNohne)
        oReg.SetValue("mitTotal", mNomitTotal)
        oReg.SetValue("Gruppe", cmbGruppe.Text.Trim)
        oReg.Close()
    End Sub

    ''' <summary>
    ''' Fills both employee combos with the company's Kurzzeichen in alphabetical order. Both
    ''' receive identical lists, so an index chosen in one is valid in the other, which
    ''' cmbVonMit_SelectionChanged relies on.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim sqlConnection1 As SqlClient.SqlConnection
        Dim sqlCommand1 As SqlClient.SqlCommand
        Dim sqlReader1 As SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlConnection1 = New SqlClient.SqlConnection
            sqlCommand1 = New SqlClient.SqlCommand
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString &= " ORDER BY Kurzzeichen"

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()


            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = sqlString
                sqlReader1 = sqlCommand1.ExecuteReader()

                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                Do While sqlReader1.Read()
                    ' With gEigeneDaten set, only the row whose trimmed Kurzzeichen equals gKurzz
                    ' is added, so the range shrinks to the user's own entry.
                    If gEigeneDaten = True Then
                        If sqlReader1.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(sqlReader1.GetString(0))
                            cmbBisMit.Items.Add(sqlReader1.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(sqlReader1.GetString(0))
                        cmbBisMit.Items.Add(sqlReader1.GetString(0))
                    End If
                Loop
                sqlReader1.Close()
            Catch Exception1 As Exception
                MsgBox(Exception1.Message)
            End Try

            sqlConnection1.Close()

        ElseIf myDatabase = "Pervasive" Then
        End If

        ' Both combos start on the first entry; frmAusRapSpesen_Load then overwrites their text
        ' with gKurzz.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills cmbVonLst with a leading "Alle" entry, followed by one "code - description" line per
    ''' company service sorted by code. btnOK_Click later reads the first six characters of the
    ''' chosen line back into a service id.
    ''' </summary>
    Private Sub PopulateLeistungen()

        Dim mLeistung As String
        Dim i As Integer = 0


        If myDatabase = "MSSQL" Then
            Dim sqlConnection1 As SqlClient.SqlConnection
            Dim sqlCommand1 As SqlClient.SqlCommand

            Dim sqlReader1 As SqlClient.SqlDataReader
            sqlConnection1 = New SqlClient.SqlConnection
            sqlCommand1 = New SqlClient.SqlCommand
            Dim cmdLst As New SqlClient.SqlCommand

            'Suchen Sie nach Codes. (Rechte Seite)
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            sqlCommand1.Connection = sqlConnection1
            sqlCommand1.CommandText = sqlString

            sqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
            sqlString &= " order by LeistungenCode ASC "


            Try
                cmdLst.Connection = sqlConnection1
                cmdLst.CommandText = sqlString
                sqlReader1 = cmdLst.ExecuteReader()


                cmbVonLst.Items.Clear()
                cmbVonLst.Items.Add("Alle")

                Do While sqlReader1.Read()
                    ' A null code becomes "0000" and a null description is left off. For example,
                    ' code 1234 with description "Ab" gives "1234 - Ab", from which btnOK_Click
                    ' passes "1234 -" to LeistungenIdLesen.
                    If sqlReader1.IsDBNull(0) Then
                        mLeistung = "0000" & " - "
                    Else
                        mLeistung = sqlReader1.GetInt32(0) & " - "
                    End If

                    If sqlReader1.IsDBNull(1) = False Then
                        mLeistung &= sqlReader1.GetString(1)
                    End If

                    If mLeistung.Trim.Length > 0 Then
                        cmbVonLst.Items.Add(mLeistung)
                        i = i + 1
                    End If


                Loop

                sqlReader1.Close()

            Catch Exception1 As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & Exception1.Message)
            End Try

            sqlConnection1.Close()

            ' Leistungen sind eingelesen
            cmbVonLst.SelectedIndex = 0

        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Fills cmbGruppe with the distinct groups of the company's services after a leading empty
    ''' entry that stands for no group filter. The query has no ORDER BY, so groups appear in the
    ''' order the server returns them.
    ''' </summary>
    Private Sub PopulateGruppen()

        Dim i As Integer = 0


        If myDatabase = "MSSQL" Then


            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            Dim sqlCommand2 As New SqlClient.SqlCommand
            Dim sqlReader1 As SqlClient.SqlDataReader


            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            sqlCommand1.Connection = sqlConnection1
            sqlCommand1.CommandText = sqlString

            sqlString = "SELECT distinct Gruppe from mLeistungen where FirmaId = " & gFirma

            Try
                sqlCommand2.Connection = sqlConnection1
                sqlCommand2.CommandText = sqlString
                sqlReader1 = sqlCommand2.ExecuteReader()

                cmbGruppe.Items.Clear()
                cmbGruppe.Items.Add("")

                Do While sqlReader1.Read()
                    ' Null and empty groups are skipped because the empty entry already comes
                    ' first.
                    If sqlReader1.IsDBNull(0) = False AndAlso sqlReader1.GetString(0) <> "" Then
                        cmbGruppe.Items.Add(sqlReader1.GetString(0))
                        i += 1
                    End If
                Loop

                sqlReader1.Close()
            Catch Exception1 As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & Exception1.Message)
            End Try

            sqlConnection1.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works in five steps on one connection. It resolves the employee range to ids, chooses a
    ''' service or group filter, fills dsAuswertung, optionally sets FixSpesen to '1' on the same
    ''' rows, and then passes the data and header lines to frmAusRapSpesenRpt.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting


        Dim mSql As String
        Dim mKriterien As String
        Dim mRapNr As String


        Dim sqlDataAdapter1 As New SqlClient.SqlDataAdapter
        Dim dsAuswertung As New DataSet
        Dim sqlConnection1 As New SqlClient.SqlConnection


        mRapNr = ""


        sqlConnection1.ConnectionString = myConnectionString
        sqlConnection1.Open()


        ' Liste der Mitarbeiter in Bereich
        Dim strListMit As String
        Dim sqlCommand As New SqlClient.SqlCommand
        ' Kurzzeichen is compared as text under the server's collation, so the range covers every
        ' code sorting between the two choices; for example, AB to AD also takes ABC.
        mSql = "SELECT MitarbeiterId FROM mMitarbeiter "
        mSql &= " WHERE Kurzzeichen >= @VonMit AND "
        mSql &= " Kurzzeichen <= @BisMit"

        Dim sqlReader As SqlClient.SqlDataReader

        Try
            sqlCommand.CommandText = mSql
            sqlCommand.Connection = sqlConnection1
            sqlCommand.CommandType = CommandType.Text
            sqlCommand.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim())
            sqlCommand.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim())
            sqlReader = sqlCommand.ExecuteReader

            strListMit = ""
            Do While sqlReader.Read
                If sqlReader.IsDBNull(0) = False Then
                    strListMit = strListMit & sqlReader.GetInt32(0) & ","
                End If
            Loop

            ' Drops the trailing comma, so "3,7,12," becomes "3,7,12". When no employee matches,
            ' the string is empty and Left gets a length of -1 and throws. The catch below then
            ' shows the message and the report is not run.
            strListMit = Microsoft.VisualBasic.Left(strListMit, strListMit.Length - 1)

            sqlCommand.Dispose()
            sqlReader.Close()
        Catch Exception1 As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & Exception1.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConnection1.Close()
            Exit Sub
        End Try


        Dim mLeistungenId As Integer = 0

        ' A specific service code takes precedence over the group. Its id is looked up from the
        ' first six characters of the line, and the group text is cleared so the ElseIf below adds
        ' no group filter.
        If cmbVonLst.Text.Trim <> "Alle" And cmbVonLst.Text.Trim <> "" Then
            ' Wert mLeistungenId sollte verwendet
            mLeistungenId = LeistungenIdLesen(Microsoft.VisualBasic.Left(cmbVonLst.Text.Trim, 6))
            cmbGruppe.Text = ""
        End If

        ' Vorsichtigmassnahme
        mKriterien = ""


        ' Each row joins a report line with its employee, that employee's address, the project and
        ' the service. RapporteId is read again by the marking step below.
        mSql = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, mLeistungen.Intern, "
        mSql &= "mProjekte.ProjekteCode,mProjekte.ProjekteNummer, mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, "

        mSql &= "mRapporte.AnsatzBetrag, mRapporte.Anzahl, mRapporte.Kommentar, mAdressen.Name, mAdressen.VorName, "
        mSql &= "mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, mRapporte.ProAnzahl, mRapporte.Rabatt "

        mSql &= "FROM (((mAdressen INNER JOIN mMitarbeiter ON mAdressen.AdressenId = mMitarbeiter.AdressenId) "
        mSql &= "INNER JOIN mRapporte ON mMitarbeiter.MitarbeiterId = mRapporte.MitarbeiterId) "
        mSql &= "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) "
        mSql &= "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId "

        If cbohne.Checked = True Then
            Dim ohneAbgerechnete As String

            ohneAbgerechnete = "1"

            ' Rows with FixSpesen '1' are left out, and mKriterien records this for the report's
            ' criteria line.
            mSql = mSql & "Where mAdressen.FirmaId = " & gFirma & " and mRapporte.FixSpesen <> '" & ohneAbgerechnete & "' and mRapporte.MitarbeiterId in (" & strListMit & ")"
            ' Dates are concatenated as text in the current culture's format, so the server parses
            ' them from that text; both bounds are inclusive.
            mSql = mSql & " and mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum  <= '" & dtpBisDat.Value & "' "

            If mKriterien.Length > 0 Then
                mKriterien &= ", ohne bereits abgerechnete Leistungen"
            Else
                mKriterien &= "Auswahl: Ohne bereits abgerechnete Leistungen"
            End If

        Else
            mSql = mSql & "Where mAdressen.FirmaId = " & gFirma & " and mRapporte.MitarbeiterId in (" & strListMit & ")"
            mSql = mSql & " and mRapporte.RapporteDatum >= '" & dtpVonDat.Value & "' and mRapporte.RapporteDatum <= '" & dtpBisDat.Value & "' "
        End If

        ' The service id is inlined as a number. The group goes through the @Gruppe parameter,
        ' which is added to the command below even when this branch is not taken.
        If mLeistungenId <> 0 Then
            mSql = mSql & " and mRapporte.LeistungenId in (" & mLeistungenId & ")"
        ElseIf cmbGruppe.Text <> "" Then

            mSql = mSql & " and mLeistungen.Gruppe = @Gruppe "
            If mKriterien.Length > 0 Then
                mKriterien &= ", Gruppe = " & cmbGruppe.Text
            Else
                mKriterien &= "Auswahl: Gruppe = " & cmbGruppe.Text
            End If
        End If


        ' Rows are sorted by employee id, then by service code.
        mSql &= " ORDER BY mRapporte.MitarbeiterId, mLeistungen.LeistungenCode"


        Dim sqlCommand2 As New SqlClient.SqlCommand

        sqlCommand2.CommandText = mSql
        sqlCommand2.Connection = sqlConnection1
        sqlCommand2.CommandType = CommandType.Text
        sqlCommand2.Parameters.AddWithValue("@Gruppe", cmbGruppe.Text)

        Try
            sqlDataAdapter1.SelectCommand = sqlCommand2
            sqlDataAdapter1.Fill(dsAuswertung, "Spesen")
        Catch Exception1 As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & Exception1.Message)
            sqlConnection1.Close()
            Exit Sub
        End Try

        sqlConnection1.Close()

        'Markiere alle bereits verrechneten Leistungen als abgerechnet
        If cbMarkieren.Checked = True Then
            If mKriterien.Length > 0 Then
                mKriterien &= ", Leistungen als abgerechnet markiert"
            Else
                mKriterien &= "Auswahl: Neue Leistungen als abgerechnet markiert"
            End If

            ' Marking runs before the report is shown and before the empty check. It reuses
            ' sqlCommand2 with its unchanged query and @Gruppe parameter, so the same filter
            ' selects the rows again.
            Dim AnzahlMarkierte As Integer = 0
            Dim aktIDs As String = ""

            sqlConnection1.Open()

            ' Suche welche Leistungen neu als abgerechnet markiert werden
            Dim myReader As SqlClient.SqlDataReader
            myReader = sqlCommand2.ExecuteReader()
            Do While myReader.Read()
                If cmbGruppe.Text.Trim = "" Then
                    ' IDs are collected as "5, 9, 14, " and counted.
                    aktIDs = aktIDs + "" & myReader("RapporteId") & ", "
                    AnzahlMarkierte += 1
                Else
                    aktIDs = aktIDs + "" & myReader("RapporteId") & ", "
                    AnzahlMarkierte += 1
                End If
            Loop
            ' VB treats a String compared with Nothing as an empty string, so the last two
            ' characters are cut only when at least one id was read; "5, 9, " becomes "5, 9".
            If aktIDs <> Nothing Then
                aktIDs = Microsoft.VisualBasic.Left(aktIDs, Len(aktIDs) - 2)
            End If
            myReader.Close()
            sqlConnection1.Close()

            ' With no ids, for example when the query returned nothing, no update is sent.
            If aktIDs <> "" Then
                sqlConnection1.Open()
                Dim strToday As String
                strToday = Today
                ' Sets FixSpesen to '1' and stores gUserId and today's date as text on each
                ' collected RapporteId. The next run with cbohne checked leaves these rows out.
                mSql = "Update mRapporte set FixSpesen = '1', UpdatedBy = '" & gUserId & "', UpdatedDate = '" & strToday & "' "
                mSql = mSql & "Where RapporteId in (" & aktIDs & ")"
                sqlCommand2.CommandText = mSql
                sqlCommand2.Connection = sqlConnection1
                sqlCommand2.CommandType = CommandType.Text
                'Daten verändern
                sqlCommand2.ExecuteNonQuery()
                sqlConnection1.Close()
            End If
        End If


        Dim StrZeile1 As String
        Dim strZeile2 As String
        Dim strZeile3 As String
        Dim reportpath As String

        ' mRapNr is still empty here, so the first header line is just gFirmaName.
        StrZeile1 = gFirmaName & mRapNr

        ' cbmitTotal picks rap_spe.rpt, otherwise rap_spe1.rpt; what GetAuswertung returns becomes
        ' both strBericht and the window title.
        If cbmitTotal.Checked = True Then
            reportpath = GetAuswertung("rap_spe.rpt")
        Else
            reportpath = GetAuswertung("rap_spe1.rpt")
        End If

        strZeile2 = "Auswertungen-Rapporte-Spesen"

        strZeile3 = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        ' With no rows, only a message appears; the marking step above then found no ids and
        ' changed nothing.
        If dsAuswertung.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        Else
            Dim frmReport As New frmAusRapSpesenRpt
            frmReport.Text = "Auswertung: " & reportpath
            frmReport.DsAuswertung = dsAuswertung
            frmReport.strBericht = reportpath
            frmReport.strZeile1 = StrZeile1
            frmReport.strZeile2 = strZeile2
            frmReport.strZeile3 = strZeile3
            frmReport.strKriterien = mKriterien
            frmReport.strWaehrung = gLeitWaehrung


            ' Both paths call Drucken with bolDirekt set to match the checkbox. Only the preview
            ' path also restores the cursor and shows the report form.
            If cbDirekt.Checked = True Then
                frmReport.bolDirekt = True
                frmReport.Drucken()
            Else
                frmReport.bolDirekt = False
                frmReport.Drucken()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                frmReport.Show()

            End If

        End If

        Call sqlDataAdapter1.Dispose()
        sqlCommand2.Dispose()
        sqlConnection1.Close()
    End Sub


    Private Sub cmbVonMit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex

    End Sub

    ''' <summary>
    ''' Selects the printer named in gDruckerSIEMI, or the default printer from PrintDocument when
    ''' that is empty. If the name is not among the installed printers, gDruckerSIEMI is reset to
    ''' the default and the list is rebuilt, with the first entry as the last resort.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim PrinterName As String
        Dim doPrint As New System.Drawing.Printing.PrintDocument()

        If gDruckerSIEMI = "" Then gDruckerSIEMI = doPrint.PrinterSettings.PrinterName


        Dim installedPrinter As Integer
        Me.ComboInstalledPrinters.Items.Clear()
        For installedPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
            PrinterName = PrinterSettings.InstalledPrinters.Item(installedPrinter)
            Me.ComboInstalledPrinters.Items.Add(PrinterName)
            If PrinterName = gDruckerSIEMI Then
                Me.ComboInstalledPrinters.SelectedIndex = installedPrinter
            End If
        Next installedPrinter

        If Me.ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = doPrint.PrinterSettings.PrinterName
            Me.ComboInstalledPrinters.Items.Clear()
            For installedPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
                PrinterName = PrinterSettings.InstalledPrinters.Item(installedPrinter)
                Me.ComboInstalledPrinters.Items.Add(PrinterName)
                If PrinterName = gDruckerSIEMI Then
                    Me.ComboInstalledPrinters.SelectedIndex = installedPrinter
                End If
            Next installedPrinter
            If Me.ComboInstalledPrinters.SelectedIndex < 0 Then Me.ComboInstalledPrinters.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Each selection change writes the trimmed name back to the shared gDruckerSIEMI, so later
    ''' calls of PopulateInstalledPrintersCombo select it again.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = Me.ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Empty text warns and falls back to the first entry, and text matching no entry only warns. A
    ''' valid choice is normalised to the entry's display text. sender.tabindex is read late-bound,
    ''' which compiles only with Option Strict Off.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave

        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        ElseIf cmbVonMit.SelectedIndex < 0 Then
            MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
            cmbVonMit.Refresh()
        End If
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Same checks as cmbVonMit_Leave, but an emptied field takes the index of cmbVonMit, so the
    ''' range falls back to a single employee.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave

        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        ElseIf cmbBisMit.SelectedIndex < 0 Then
            MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
            cmbBisMit.Refresh()
        End If
        intLastField = sender.tabindex

    End Sub


    ''' <summary>
    ''' Same checks for the service combo; its first entry is "Alle", so an emptied field means no
    ''' service filter.
    ''' </summary>
    Private Sub cmbVonLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte Leistungscode wählen! Wenn alle Leistungscode, dann Alle wählen.", MsgBoxStyle.Critical, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        ElseIf cmbVonLst.SelectedIndex < 0 Then
            MsgBox("Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
            cmbVonLst.Refresh()
        End If
        intLastField = sender.tabindex

    End Sub
    ''' <summary>
    ''' An empty group selects index 0, the empty entry added by PopulateGruppen, meaning no group
    ''' filter. cmbGruppe.Leave is also handled by on_Leave, which stores the same TabIndex.
    ''' </summary>
    Private Sub cmbGruppe_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGruppe.Leave
        If cmbGruppe.Text = "" Then
            If cmbGruppe.Items.Count >= 0 Then
                cmbGruppe.SelectedIndex = 0
            End If
        ElseIf cmbGruppe.SelectedIndex < 0 Then
            MsgBox("Gruppe nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbGruppe.Text = cmbGruppe.Items(cmbGruppe.SelectedIndex).DisplayText
            cmbGruppe.Refresh()
        End If
        intLastField = sender.tabindex

    End Sub
    ''' <summary>
    ''' An empty printer field rebuilds the list and reselects gDruckerSIEMI. An unknown name warns,
    ''' beeps and puts focus back on the combo, and a valid choice is normalised to the entry's
    ''' display text.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave

        If Me.ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
        ElseIf Me.ComboInstalledPrinters.SelectedIndex < 0 Then
            If Me.ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Call Beep()
                Me.ComboInstalledPrinters.Focus()
            End If
        Else
            Me.ComboInstalledPrinters.Text = Me.ComboInstalledPrinters.Items(Me.ComboInstalledPrinters.SelectedIndex).DisplayText
        End If

        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Only records the TabIndex for controls that need no other check on leaving.
    ''' </summary>
    Private Sub on_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                cbDirekt.Leave, cmbGruppe.Leave
        intLastField = sender.tabindex
    End Sub

#Region "Datum "

    ''' <summary>
    ''' The date text is handled as three segments: positions 0–1 and 3–4 hold two characters each
    ''' and 6–9 hold four, with separators at 2 and 5. Entering the field selects the first segment.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Falls back to gBeginnGeschaeftsJahr, keeps focus and beeps when the value is not a date.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Moves the selection between segments after each key. Left at position 0 wraps to the last
    ''' segment and Right at position 10 wraps to the first. While typing, reaching position 2 or 5
    ''' with a digit as the first character of the current segment jumps ahead; typing 15 at the
    ''' start leaves the caret at 2 and selects positions 3–4.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            Else

            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2

            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) = True Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) = True Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Snaps the selection to the segment under the caret only on the first click after coming from
    ''' another field, then sets intLastField so later clicks leave the selection alone. Position 2
    ''' matches the first branch and so selects the first segment.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> dtpVonDat.TabIndex Then
            If dtpVonDat.SelectionStart = 0 Or dtpVonDat.SelectionStart = 1 Or dtpVonDat.SelectionStart = 2 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Or dtpVonDat.SelectionStart = 3 Or dtpVonDat.SelectionStart = 4 Then
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart >= 5 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If

            intLastField = dtpVonDat.TabIndex
        End If

    End Sub

    ''' <summary>
    ''' Same segment handling as dtpVonDat_Enter.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Falls back to today's date, keeps focus and beeps when the value is not a date.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, with the same positions.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            Else

            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2

            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) = True Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) = True Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same first-click snapping as dtpVonDat_MouseClick, tracked through intLastField.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> dtpBisDat.TabIndex Then
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If

            intLastField = dtpBisDat.TabIndex
        End If

    End Sub

#End Region


    ''' <summary>
    ''' Selects the whole text when any of the five combos enters edit mode, so typing replaces it;
    ''' sender is used late-bound.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles cmbVonMit.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbGruppe.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length


    End Sub

    ''' <summary>
    ''' Keeps the range in step only when the user changes cmbVonMit; the Focused check skips
    ''' changes made while the combo is not focused. Copying the index works because both combos
    ''' hold identical lists.
    ''' </summary>
    Private Sub cmbVonMit_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.SelectionChanged
        If cmbVonMit.Focused = True Then cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
    End Sub

End Class
