''' <summary>
''' Dialog that selects projects by range, department, responsible employee, opening date and
''' groups, then prints or previews a master-data report. The list type, the locked filter and the
''' selection key are kept per user under Software\IXRERA\AuswertungenStammdatenProjekte.
''' </summary>
Public Class frmAusStaPro
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared query text for PopulateAbteilungen, PopulateMitarbeiter and ProjektGruppenLesen. Each
    ''' of them overwrites it before use. btnOK_Click declares a local of the same name that hides
    ''' this field.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Project-group slot string that is exchanged with frmProjektGruppen and later handed to the
    ''' report form. It stays empty until the group dialog has been confirmed once.
    ''' </summary>
    Dim strProGru As String = ""
    ''' <summary>
    ''' Leading key of the range selection, either "pro" (code) or "pronr" (number). Load reads it
    ''' from the registry, the two label click handlers switch it, and Closing writes it back. The
    ''' populate routines use it to decide which combo gets the initial selection and which one
    ''' follows.
    ''' </summary>
    Dim strSortPro As String
    ''' <summary>
    ''' TabIndex of the date picker that was left last, or 0. The MouseClick handlers skip their
    ''' segment snapping when this equals their own TabIndex. After a snap, or after leaving that
    ''' picker, further clicks there leave the caret alone.
    ''' </summary>
    Dim intLastField As Integer = 0

    ''' <summary>
    ''' The order of steps matters: printers first, then the saved settings (including strSortPro),
    ''' then the project combos, which read strSortPro, and finally the captions that use the global
    ''' project terms.
    ''' </summary>
    Private Sub frmAusStaPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Drucker einlesen (Standard wählen)
        PopulateInstalledPrintersCombo()

        ' Vorbesetzungen
        Dim keyValue As String
        Dim objReg As Microsoft.Win32.RegistryKey

        ' When funcRegistry returns True, the per-user settings key is opened writable and its
        ' values are read. Any other result goes straight to the defaults block.
        If funcRegistry("CurrentUser", "AuswertungenStammdatenProjekte", "Liste", "IXRERA") = True Then
            objReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenProjekte", True)
            ' From here to the end of this Sub, any runtime error jumps to Standardliste. That
            ' block applies the defaults and continues at Standardfilter, so a missing or
            ' unreadable value still leaves a usable dialog.
            On Error GoTo Standardliste
        Else
' Default settings: overview list, locked projects included, sorting by code. Control then skips
' the registry reads and the Close call.
Standardliste:
            rbUeber.Checked = True
            cbGesperrt.Checked = False
            strSortPro = "pro"
            GoTo Standardfilter
        End If

        ' GetValue returns an Object, and Select Case compares it numerically with 1 to 4. Any
        ' other stored value leaves the radio buttons as they were designed.
        keyValue = objReg.GetValue("Liste")
        Select Case keyValue
            Case 1
                rbUeber.Checked = True
            Case 2
                rbDetail.Checked = True
            Case 3
                rbProGru.Checked = True
            Case 4
                rbUeberAZ.Checked = True
        End Select

        ' Only the value 1 turns the locked-project filter on. Closing always writes 1 or 0.
        If objReg.GetValue("Gesperrt") = 1 Then
            cbGesperrt.Checked = True
        Else
            cbGesperrt.Checked = False
        End If

        ' Falls back to "pro" when no SortPro value is stored yet.
        strSortPro = CStr(objReg.GetValue("SortPro", "pro"))

        objReg.Close()
        objReg = Nothing

        ' von/Bis Projekte einlesen
Standardfilter:
        ' These two calls must follow the registry block, because both read strSortPro to choose
        ' which combo leads and which is synchronised.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()

        ' Abteilungen einlesen
        PopulateAbteilungen()

        ' Mitarbeiter einlesen
        PopulateMitarbeiter()

        ' Controls / Lables umbenennen
        Me.Text = "Auswertungen - Stammdaten - " + gProjektBezeichnungMZ
        ' Captions are assembled from the global project terms, so the same dialog can label
        ' projects under whatever term is configured.
        cbGesperrt.Text = "ohne gesperrte " + gProjektBezeichnungMZ

        lblvonPro.Text = "von " + gProjektBezeichnungEZ
        lblbPro.Text = "bis " + gProjektBezeichnungEZ

        lblvonProNr.Text = "von " + gProjektBezeichnungEW + "-Nr."
        lblBisProNr.Text = "bis " + gProjektBezeichnungEW + "-Nr."

        lblProGru.Text = gProjektBezeichnungEW + "gruppen"
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW + "gruppe hinzufügen")

        lblEroeffnung.Text = gProjektBezeichnungEW + "eröffnung"

        ' Both date fields start at Nothing. btnOK_Click applies the opening-date filter only when
        ' both values differ from Nothing.
        dtpVonDat.Value = Nothing
        dtpBisDat.Value = Nothing

        ' With project numbers enabled, the number combos take tab positions 2 and 3. Otherwise
        ' they move to 102/103 and are hidden, and the sort key is forced to "pro" because no
        ' number range can be chosen.
        If gProjektNrAktiv = True Then
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3

            lblvonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True
        Else
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103

            lblvonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False

            strSortPro = "pro"
        End If

        ' The blue label marks the active key. btnOK_Click tests this colour to pick the ORDER BY
        ' column and, together with the number combos, to choose between a number range and a code
        ' range.
        If strSortPro = "pronr" Then
            lblvonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblvonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Writes the same three values that Load reads. OpenSubKey is called with writable True
    ''' because SetValue needs write access.
    ''' </summary>
    Private Sub frmAusStaPro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Wert in Registry ablegen
        Dim objReg As Microsoft.Win32.RegistryKey

        objReg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStammdatenProjekte", True)
        ' List type mapping: 1 overview, 2 detail, 3 project groups, 4 the fourth overview. Load
        ' reverses this mapping, and 1 is the fallback when no button is checked.
        If rbUeber.Checked = True Then
            objReg.SetValue("Liste", 1)
        ElseIf rbDetail.Checked = True Then
            objReg.SetValue("Liste", 2)
        ElseIf rbProGru.Checked = True Then
            objReg.SetValue("Liste", 3)
        ElseIf rbUeberAZ.Checked = True Then
            objReg.SetValue("Liste", 4)
        Else
            objReg.SetValue("Liste", 1)
        End If

        If cbGesperrt.Checked = True Then
            objReg.SetValue("Gesperrt", 1)
        Else
            objReg.SetValue("Gesperrt", 0)
        End If

        ' Stored as a string, so Load reads it back with CStr and the default "pro".
        objReg.SetValue("SortPro", strSortPro)

        objReg.Close()
        objReg = Nothing

    End Sub

    ''' <summary>
    ''' Loads the company's projects (gFirma) into DsVonProjekt1 and binds both "from" combos, code
    ''' and number, to that one dataset. It then selects the first row in the combo that leads (per
    ''' strSortPro) and finds the same project in the other combo by its DataValue.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()

        Try
            Dim sqlStr As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlStr = sqlStr + " FirmaId= "
            sqlStr = sqlStr + CStr(gFirma)

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = sqlStr
            ' The reader opened here is not consumed. The connection is closed before Fill, and
            ' Fill opens a closed connection itself and closes it again afterwards.
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)

            ' Both combos share the dataset, so they hold the same rows. The pairing below still
            ' matches by DataValue rather than by index, which keeps code and number on the same
            ' project even if the two lists order the rows differently.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            If cmbVonPro.Items.Count > 0 Then

                Dim wert As Integer
                Dim x As Integer = 0

                ' Example: if the number combo leads and its first item has DataValue 17, the loop
                ' walks the code combo until it finds the item with DataValue 17 and selects it.
                ' The loop relies on such an item existing.
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    wert = CInt(cmbVonProNr.SelectedItem.DataValue)
                    While cmbVonPro.Items(x).DataValue <> wert
                        x += 1
                    End While
                    cmbVonPro.SelectedItem = cmbVonPro.Items(x)
                Else
                    cmbVonPro.SelectedIndex = 0
                    wert = CInt(cmbVonPro.SelectedItem.DataValue)
                    While cmbVonProNr.Items(x).DataValue <> wert
                        x += 1
                    End While
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(x)
                End If

            End If

        Catch ex As SqlClient.SqlException
            ' Only SqlException is caught here; any other exception leaves this Sub.
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

    End Sub


    ''' <summary>
    ''' Mirror of PopulateVonProjekteCode for the "to" combos, using SqlDataAdapter2 and
    ''' DsBisProjekt1. It preselects the last entry instead of the first, so a fresh dialog covers
    ''' the whole project list.
    ''' </summary>
    Private Sub PopulateBisProjekteCode()

        Try
            Dim sqlStr As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlStr = sqlStr + " FirmaId= "
            sqlStr = sqlStr + CStr(gFirma)

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = sqlStr
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            If cmbBisPro.Items.Count > 0 Then

                Dim wert As Integer
                Dim x As Integer = 0

                If strSortPro = "pronr" Then
                    ' Last item of the leading list. Together with the first item chosen for
                    ' "from", this gives the full range by default.
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    wert = CInt(cmbBisProNr.SelectedItem.DataValue)
                    While cmbBisPro.Items(x).DataValue <> wert
                        x += 1
                    End While
                    cmbBisPro.SelectedItem = cmbBisPro.Items(x)
                Else
                    cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    wert = CInt(cmbBisPro.SelectedItem.DataValue)
                    While cmbBisProNr.Items(x).DataValue <> wert
                        x += 1
                    End While
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(x)
                End If

            End If

        Catch ex As SqlClient.SqlException
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")

        End Try

    End Sub

    ''' <summary>
    ''' Fills the department combo for the company. It does this only when myDatabase is "MSSQL";
    ''' for "Pervasive" the combo stays as designed.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        If myDatabase = "MSSQL" Then
            Dim connectionSQL As New SqlClient.SqlConnection
            Dim commandSQL As New SqlClient.SqlCommand
            Dim SQLReader As SqlClient.SqlDataReader

            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " + gFirma.ToString

            connectionSQL.ConnectionString = myConnectionString
            connectionSQL.Open()

            Try
                commandSQL.Connection = connectionSQL
                commandSQL.CommandText = sqlString

                SQLReader = commandSQL.ExecuteReader
                cmbAbteilung.Items.Clear()
                ' The blank first entry means "no department". btnOK_Click filters by department
                ' only when the trimmed combo text is non-empty.
                cmbAbteilung.Items.Add("")
                While SQLReader.Read = True

                    ' Department rows with a NULL name are skipped, because GetString would throw
                    ' on them.
                    If Not SQLReader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(SQLReader.GetString(0))
                    End If

                End While
                SQLReader.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" + ex.Message)
            End Try

            connectionSQL.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Fills the responsible-employee combo with short codes in ascending order, behind a blank
    ''' entry that means "no employee filter". It works only for "MSSQL".
    ''' </summary>
    Private Sub PopulateMitarbeiter()

        If myDatabase = "MSSQL" Then
            Dim connectionSQL As New SqlClient.SqlConnection
            Dim commandSQL As New SqlClient.SqlCommand
            Dim SQLReader As SqlClient.SqlDataReader

            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " + gFirma.ToString
            sqlString += " ORDER BY Kurzzeichen"

            connectionSQL.ConnectionString = myConnectionString
            connectionSQL.Open()

            Try
                commandSQL.Connection = connectionSQL
                commandSQL.CommandText = sqlString

                SQLReader = commandSQL.ExecuteReader
                cmbMitarbeiter.Items.Clear()
                cmbMitarbeiter.Items.Add("")
                While SQLReader.Read = True

                    ' GetSqlString does not throw on a NULL column, so every row adds an item,
                    ' including rows without a short code.
                    cmbMitarbeiter.Items.Add(SQLReader.GetSqlString(0))

                End While
                SQLReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            connectionSQL.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Round trip with the group dialog: the list box is packed into the slot string, edited in
    ''' frmProjektGruppen, and on OK the returned string is reloaded from the database into the list
    ''' box. A cancelled dialog leaves both the field and the list unchanged.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click

        Cursor.Current = Cursors.AppStarting
        strProGru = ProjektGruppenZuString()

        Dim myForm As New frmProjektGruppen
        myForm.strPProGru = strProGru
        Cursor.Current = Cursors.Default
        If myForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            strProGru = myForm.strPProGru
            ProjektGruppenLesen(strProGru)

            lbProjektgruppen.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Builds a caption such as "Projektgruppe(n): Bau / Planung" from the list entries. Mid from
    ''' position 5 drops the first four characters, which are the three-character code and the tab
    ''' that ProjektGruppenLesen places in front of each description.
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String

        Dim strGruppe As String = ""
        Dim strGruppen As String = ""

        Dim i As Integer

        If lbProjektgruppen.Items.Count > 0 Then
            For i = 0 To lbProjektgruppen.Items.Count - 1
                strGruppe = lbProjektgruppen.Items(i)
                If strGruppen.Length > 0 Then
                    strGruppen += " / " + Mid(strGruppe, 5, strGruppe.Length - 4)
                Else
                    strGruppen += "Projektgruppe(n): " + Mid(strGruppe, 5, strGruppe.Length - 4)
                End If
            Next
        End If

        ProjektGruppenAnzeige = strGruppen

    End Function

    ' Eingabe: eine durch "," getrennte Liste der Projektgruppen
    ' Ausgabe: die Gruppen werden in der List-Box Projektgruppen aufgelistet
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)

        ' Shows the groups named in a slot string in the list box, ordered by code. It works only
        ' for "MSSQL".
        If myDatabase = "MSSQL" Then
            Dim connectionSQL As New SqlClient.SqlConnection
            Dim commandSQL As New SqlClient.SqlCommand
            Dim sqlreader As SqlClient.SqlDataReader
            Dim strSQLProGru As String = ""
            Dim strSQLGruppe As String

            ' An empty input is replaced by the unset 40-dot slot string, so ProjektGruppenReturn
            ' always receives the full-length layout.
            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If

            If strProjektGruppen <> "" Then
                strSQLProGru = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            ' ProjektGruppenReturn yields the text placed inside IN (...). When it returns
            ' nothing, the query is skipped and the list box is simply emptied.
            If strSQLProGru <> "" Then
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                sqlString += "FirmaID = " + gFirma.ToString + " and Code In (" + strSQLProGru + ") Order By Code"

                connectionSQL.ConnectionString = myConnectionString
                connectionSQL.Open()

                Try
                    commandSQL.Connection = connectionSQL
                    commandSQL.CommandText = sqlString

                    sqlreader = commandSQL.ExecuteReader
                    lbProjektgruppen.Items.Clear()
                    While sqlreader.Read
                        ' Each entry is Code, a tab, then Beschreibung. ProjektGruppenZuString
                        ' reads the slot number from the first two characters and the slot letter
                        ' from the third, so this layout must stay in step with it.
                        strSQLGruppe = sqlreader.GetString(1)
                        strSQLGruppe += vbTab
                        strSQLGruppe += sqlreader.GetString(2)
                        lbProjektgruppen.Items.Add(strSQLGruppe)
                    End While
                    sqlreader.Close()

                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

                connectionSQL.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ' Eingabe: Projektgruppen in der List-Box Projektgruppen 
    ' Ausgabe: eine durch "," getrennte Liste der Projektgruppen
    Private Function ProjektGruppenZuString() As String

        ' Turns the list box back into the 40-character slot string, one position per group slot,
        ' with dots as unset slots.
        Dim Gruppe As String = "........................................"
        Dim iProGru As Integer = 0
        Dim strProGru As String = ""

        For i = 0 To lbProjektgruppen.Items.Count - 1
            ' An empty entry keeps iProGru and strProGru from the previous entry, so the
            ' assignment below rewrites that earlier slot.
            If Not lbProjektgruppen.Items(i) = "" Then
                ' The first two characters convert implicitly to the slot number 1..40; the third
                ' character is the value stored in that slot.
                iProGru = Microsoft.VisualBasic.Left(lbProjektgruppen.Items(i), 2)
                strProGru = Mid(lbProjektgruppen.Items(i), 3, 1)
            End If
            ' Example: entry "05B" followed by a tab and text gives iProGru 5 and "B". The result
            ' is Left(Gruppe,4) & "B" & Right(Gruppe,35), still 40 characters, with B at position
            ' 5.
            Gruppe = Microsoft.VisualBasic.Left(Gruppe, iProGru - 1) + strProGru + _
                     Microsoft.VisualBasic.Right(Gruppe, 40 - iProGru)
        Next

        ProjektGruppenZuString = Gruppe

    End Function

    ''' <summary>
    ''' Closing the form raises the Closing handler, which saves the current list type, locked
    ''' filter and sort key.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and opens the report in stages. It reads all group codes and descriptions, selects
    ''' project IDs by range (and department), optionally narrows them by groups through
    ''' GruppenText, then runs the joined detail query with the remaining filters. The result is
    ''' handed to frmAusStaProRpt together with a criteria text. Each failure shows a message,
    ''' closes the connection and exits.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Cursor.Current = Cursors.AppStarting

        Dim sqlDS As String
        Dim sqlString As String
        Dim strAuswahl As String = ""

        Dim dataAdapter As New SqlClient.SqlDataAdapter
        Dim dataSet As New DataSet
        Dim ConnectionSQL As New SqlClient.SqlConnection

        Dim strMandant As String
        Dim strPGBezProG As String = ""
        Dim strPGBezGruppen As String
        Dim strReport As String

        Dim strProjektIds As String = ""

        ' Projektauswahl eingeschränkt
        Dim intAbteilungId As Integer
        Dim intMitarbeiterId As Integer
        Dim strProjekteIds As String = ""

        ' Datum von - bis
        Dim datUnbestimmtesDatum As Date
        Dim datVon As Date
        Dim datBis As Date

        ' Both dates must be set. If only one is filled, no opening-date filter is applied at all.
        If dtpVonDat.Value <> Nothing And dtpBisDat.Value <> Nothing Then
            datVon = dtpVonDat.Value
            datBis = dtpBisDat.Value
        Else
            datVon = datUnbestimmtesDatum
            datBis = datUnbestimmtesDatum
        End If

        ' Gruppierung Projekt/Projektnummer
        Dim strGroupBy As String = ""

        ' Blue on the code label means ORDER BY code; otherwise the report is ordered by number,
        ' with code as the second key.
        If lblvonPro.ForeColor = Color.Blue Then
            strGroupBy = "ProjekteCode"
        Else
            strGroupBy = "ProjekteNummer"
        End If

        ' Lookup helpers map the combo texts to IDs. A result of 0 is treated as "no filter" when
        ' the final query is built.
        intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text)
        intMitarbeiterId = MitarbeiterIdLesen(cmbMitarbeiter.Text)

        ConnectionSQL.ConnectionString = myConnectionString
        ConnectionSQL.Open()

        ' Projektgruppen - Inhalt bestimmen

        Dim commandProGruSQL As New SqlClient.SqlCommand
        ' ProjektGruppen LISTE holen 
        sqlString = "select Code, Beschreibung from mProjektegruppen "
        ' Collects every group of the company as "Code Beschreibung¦" in strPGBezProG. The report
        ' receives this text only for the project-group list type; the other types get "leer".
        sqlString += "where FirmaId="
        sqlString += CStr(gFirma)
        Dim sqlreaderProGru As SqlClient.SqlDataReader
        Try
            commandProGruSQL.CommandText = sqlString
            commandProGruSQL.Connection = ConnectionSQL
            commandProGruSQL.CommandType = CommandType.Text

            sqlreaderProGru = commandProGruSQL.ExecuteReader
            strPGBezProG = ""

            While sqlreaderProGru.Read = True

                If Not sqlreaderProGru.IsDBNull(0) Then
                    strPGBezProG += sqlreaderProGru.GetString(0) + " "
                End If

                If Not sqlreaderProGru.IsDBNull(1) Then
                    strPGBezProG += sqlreaderProGru.GetString(1)
                End If

                strPGBezProG += "¦"

            End While

            commandProGruSQL.Dispose()
            sqlreaderProGru.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projektgruppen: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            ConnectionSQL.Close()
            Exit Sub
        End Try

        strProjektIds = ""
        strProjekteIds = ""

        ' Auswahl der Projekte bis 
        sqlString = "SELECT ProjekteId FROM mProjekte "

        ' Number range only when numbers are enabled, the number label is active, and both number
        ' combos hold text; otherwise the code range applies. Both compare as VarChar, so the
        ' order is textual: "10" sorts before "9". This query has no company condition; the final
        ' query adds FirmaId.
        If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue And _
            cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then

            sqlString = sqlString + " WHERE ProjekteNummer >= @VonProNr AND "
            sqlString = sqlString + " ProjekteNummer <= @BisProNr"
            commandProGruSQL.Parameters.Add("@VonProNr", SqlDbType.VarChar).Value = cmbVonProNr.Text.Trim
            commandProGruSQL.Parameters.Add("@BisProNr", SqlDbType.VarChar).Value = cmbBisProNr.Text.Trim
        Else
            sqlString = sqlString + " WHERE ProjekteCode >= @VonPro AND "
            sqlString = sqlString + " ProjekteCode <= @BisPro"
            commandProGruSQL.Parameters.Add("@VonPro", SqlDbType.VarChar).Value = cmbVonPro.Text.Trim
            commandProGruSQL.Parameters.Add("@BisPro", SqlDbType.VarChar).Value = cmbBisPro.Text.Trim
        End If

        'Abteilung
        If cmbAbteilung.Text.Trim.Length > 0 Then
            ' Same department condition as in the final query, applied early here so the ID list
            ' is already narrowed.
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text)
            sqlString = sqlString + " AND AbteilungId =" + CStr(intAbteilungId)
        End If

        Dim sqlreader As SqlClient.SqlDataReader
        Try
            commandProGruSQL.CommandText = sqlString
            commandProGruSQL.Connection = ConnectionSQL
            commandProGruSQL.CommandType = CommandType.Text

            sqlreader = commandProGruSQL.ExecuteReader

            strProjektIds = ""

            While sqlreader.Read = True

                If Not sqlreader.IsDBNull(0) Then
                    ' Builds a comma list such as "12,15,20,". The last comma is cut off below,
                    ' giving "12,15,20" for the IN clauses that follow.
                    strProjektIds += CStr(sqlreader.GetInt32(0)) + ","
                End If

            End While

            ' An empty list would produce "IN ()", so the Sub reports "no data" and stops before
            ' any later query runs.
            If strProjektIds.Trim.Length > 0 Then
                ' Letztes Komma abschneiden
                strProjektIds = Microsoft.VisualBasic.Left(strProjektIds, strProjektIds.Length - 1)
            Else
                ' Bedingung erzeugt keinen Datensatz
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                sqlreader.Close()
                ConnectionSQL.Close()
                Exit Sub
            End If

            ' Command - Objekt entsorgen
            commandProGruSQL.Dispose()

            sqlreader.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " + ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            ConnectionSQL.Close()
            Exit Sub
        End Try

        ' Adds a note to the criteria text when the range is not the default, that is when "from"
        ' is not the first entry or "to" is not the last.
        If cmbVonPro.SelectedIndex <> 0 Or Not cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1 Then

            If strAuswahl.Length > 0 Then
                strAuswahl += ", Projektauswahl eingeschränkt"
            Else
                strAuswahl += "Auswahl: Projektauswahl eingeschränkt"
            End If

        End If

        ' Gruppari
        Dim intId() As Integer
        Dim strGruppari() As String
        Dim intAnz As Integer


        ' Group filtering happens only when groups are listed. Otherwise every ID from the range
        ' query is passed on unchanged.
        If lbProjektgruppen.Items.Count > 0 Then

            ' Selektieren der Projekte die alle Kriterien erfüllen
            sqlDS = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " + strProjektIds + ")"
            commandProGruSQL.CommandText = sqlDS
            commandProGruSQL.Connection = ConnectionSQL
            commandProGruSQL.CommandType = CommandType.Text

            sqlreader = commandProGruSQL.ExecuteReader

            ' Parallel arrays of ID and group string per project. They always stay one element
            ' longer than intAnz: with 3 rows they have length 4, and the last pair is 0 and
            ' Nothing.
            ReDim Preserve intId(0)
            ReDim Preserve strGruppari(0)

            While sqlreader.Read

                intId(intAnz) = sqlreader("ProjekteId")
                strGruppari(intAnz) = sqlreader("ProjekteGruppen").ToString

                intAnz += 1

                ReDim Preserve intId(intAnz)
                ReDim Preserve strGruppari(intAnz)

            End While

            commandProGruSQL.Dispose()
            sqlreader.Close()

            Dim strBerGru As String = ProjektGruppenZuString()

            ' The arrays exist after the ReDim above. The slot string from ProjektGruppenZuString
            ' has 40 characters, so it is non-empty.
            If intId IsNot Nothing And strGruppari IsNot Nothing And strBerGru <> Nothing Then

                ' GruppenText matches each project's group string against the selected slots and
                ' returns the matching IDs as a comma list. An empty result ends the run with the
                ' "no data" message.
                strProjekteIds = GruppenText(intId, strGruppari, strBerGru)

                If strProjekteIds = "" Then
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                    ConnectionSQL.Close()
                    Exit Sub
                End If

            End If

        Else
            strProjekteIds = strProjektIds
        End If

        ' The connection is closed and reopened before the main query runs.
        ConnectionSQL.Close()

        'auf Pervasive oder auf SQL-Server daten einlesen?
        ConnectionSQL.ConnectionString = myConnectionString
        ConnectionSQL.Open()

        sqlString = "SELECT mAdressen.Suchschluessel, mAdressen.Anrede, mAdressen.Name, mAdressen.VorName, mAdressen.Zusatz1, "
        sqlString += "mAdressen.Zusatz2, mAdressen.Tel1B, mAdressen.Tel1, mAdressen.Tel2B, mAdressen.Tel2, "
        sqlString += "mAdressen.Tel3B, mAdressen.Tel3, mAdressen.Tel4B, mAdressen.Tel4, mAdressen.Geburtstag, "
        sqlString += "mAdressen.Strasse, mAdressen.PostFach, mAdressen.Land, mAdressen.PLZ, mAdressen.Ort, "
        sqlString += "mAdressen.Briefanrede1, mAdressen.Briefanrede2, mAdressen.kurzadresse, mAdressen.Bemerkung1, "
        sqlString += "mAdressen.Bemerkung2, mAdressen.EMail1, mAdressen.EMail2, mAdressen.EMail3, mAdressen.EMail4, "
        sqlString += "mAdressen.Adressengruppen, "
        sqlString += "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteGruppen, mProjekte.AnsatzNummer, "
        sqlString += "mProjekte.AnsatzBetrag, mProjekte.Budget, mProjekte.BudgetStd, mProjekte.Limite, "
        sqlString += "mProjekte.LimiteStd, mProjekte.MWSTberechnen, mProjekte.Gesperrt, "
        sqlString += "mSprache.SpracheName, mWaehrung.Code, mMitarbeiter.Kurzzeichen, mAbteilung.AbteilungName, "
        sqlString += "mAdressen.AdressenId, "
        sqlString += " mProjekte.RabattRechnungen, mProjekte.RabattLeistungen, mProjekte.Auftragseingang "
        sqlString += "FROM mProjekte "
        ' The INNER JOINs to address, currency and language drop projects that lack those links.
        ' The LEFT JOINs keep projects without a responsible employee or department, and those
        ' columns come back as NULL.
        sqlString += "INNER JOIN mAdressen mAdressen ON mProjekte.AdressenId = mAdressen.AdressenId "
        sqlString += "INNER JOIN mWaehrung ON mProjekte.WaehrungId = mWaehrung.WaehrungId "
        sqlString += "LEFT JOIN mMitarbeiter ON mProjekte.Zustaendig = mMitarbeiter.MitarbeiterId "
        sqlString += "LEFT JOIN mAbteilung ON mProjekte.AbteilungId = mAbteilung.AbteilungId "
        sqlString += "INNER JOIN mSprache ON mAdressen.SpracheId = mSprache.SpracheId "

        ' The company condition and the ID list from the previous stages. All further conditions
        ' are appended with "and".
        sqlString += "WHERE mProjekte.FirmaId = " + gFirma.ToString + " and mProjekte.ProjekteId in (" + strProjekteIds + ") "

        'Abteilung
        If intAbteilungId <> 0 Then

            ' This department condition repeats the one from the range query and also records the
            ' department in the criteria text shown on the report.
            sqlString = sqlString + " and mProjekte.AbteilungId = " + CStr(intAbteilungId)

            If strAuswahl.Length > 0 Then
                strAuswahl += ", Abteilung = " + cmbAbteilung.Text.Trim
            Else
                strAuswahl += "Auswahl: Abteilung = " + cmbAbteilung.Text.Trim
            End If

        End If

        'Projekte-Mitarbeiter(PROJEKTMITARBEITERID) <- MITAREITER ID
        If intMitarbeiterId <> 0 Then

            ' Filters on the responsible employee. The text taken from the combo goes into the
            ' criteria line.
            sqlString = sqlString + " and mProjekte.Zustaendig = " + CStr(intMitarbeiterId)

            If strAuswahl.Length > 0 Then
                strAuswahl += ", Zuständig = " + cmbMitarbeiter.Text.Trim
            Else
                strAuswahl += "Auswahl: Zuständig = " + cmbMitarbeiter.Text.Trim
            End If

        End If

        'gesperrte ausblenden
        If cbGesperrt.Checked = True Then
            ' Locked projects are excluded only while the checkbox is set, which is also the state
            ' stored under Gesperrt.
            sqlString += " and mProjekte.Gesperrt = 0"

            If strAuswahl.Length > 0 Then
                strAuswahl += ", ohne gesperrte " + gProjektBezeichnungMZ
            Else
                strAuswahl += "Auswahl: ohne gesperrte " + gProjektBezeichnungMZ
            End If

        End If

        ' Inclusive on both ends. The two parameters are added further down under the same
        ' condition, so the text and the parameters must change together.
        If datVon <> Nothing And datBis <> Nothing Then

            sqlString += " and (mProjekte.Auftragseingang >= @VonDat" + _
                         " AND mProjekte.Auftragseingang <= @BisDat) "

            If strAuswahl.Length > 0 Then
                strAuswahl += ", " + gProjektBezeichnungEW + "eröffnung " + CStr(datVon) + "-" + CStr(datBis) + " "
            Else
                strAuswahl += "Auswahl: " + gProjektBezeichnungEW + "eröffnung " + CStr(datVon) + "-" + CStr(datBis) + " "
            End If

        End If

        ' GroupBy-Zeile
        sqlString += " Order By " + strGroupBy

        ' Ordering by number uses the project code as a tie-breaker for equal numbers.
        If strGroupBy = "ProjekteNummer" Then
            sqlString += " ,ProjekteCode"
        End If

        Dim commandSQL As New SqlClient.SqlCommand
        commandSQL.CommandText = sqlString
        commandSQL.Connection = ConnectionSQL
        commandSQL.CommandType = CommandType.Text
        ' Same condition as the date clause above; without it, the placeholders @VonDat and
        ' @BisDat would have no values.
        If datVon <> Nothing And datBis <> Nothing Then
            commandSQL.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = datVon
            commandSQL.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = datBis
        End If

        Try
            dataAdapter.SelectCommand = commandSQL
            ' Fills a single table named ProjektPrintRpt, which the report form receives as
            ' DsAuswertung.
            dataAdapter.Fill(dataSet, "ProjektPrintRpt")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte :" + ex.Message)
            ConnectionSQL.Close()
            Exit Sub
        End Try

        ConnectionSQL.Close()

        strMandant = gFirmaName
        strPGBezGruppen = ""

        strReport = ""

        ' Each list type selects its report file through GetAuswertung and a second header line
        ' built from the project term and the radio button caption.
        If rbUeber.Checked = True Then
            strReport = GetAuswertung("pro_dr1.rpt")
            strPGBezGruppen = "Auswertungen-Stammdaten-" + gProjektBezeichnungMZ + "-" + rbUeber.Text
        ElseIf rbDetail.Checked = True Then
            strReport = GetAuswertung("pro_dr2.rpt")
            strPGBezGruppen = "Auswertungen-Stammdaten-" + gProjektBezeichnungMZ + "-" + rbDetail.Text
        ElseIf rbProGru.Checked = True Then
            strReport = GetAuswertung("pro_dr3.rpt")
            strPGBezGruppen = "Auswertungen-Stammdaten-" + gProjektBezeichnungMZ + "-" + rbProGru.Text
        ElseIf rbUeberAZ.Checked = True Then
            strReport = GetAuswertung("pro_dr4.rpt")
            strPGBezGruppen = "Auswertungen-Stammdaten-" + gProjektBezeichnungMZ + "-" + rbUeberAZ.Text
        End If

        ' After a successful Fill, the table exists even when the query matched nothing, so this
        ' check catches an empty result before any report is opened.
        If dataSet.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        Dim myFormRpt As New frmAusStaProRpt
        myFormRpt.Text = "Auswertung: " + strReport
        myFormRpt.DsAuswertung = dataSet
        myFormRpt.strBericht = strReport
        myFormRpt.strZeile1 = strMandant
        myFormRpt.strZeile2 = strPGBezGruppen

        ' strSort "1" marks number ordering. It uses the same three conditions as the range
        ' choice, so ordering and range always follow the same key.
        If gProjektNrAktiv = True And lblvonProNr.ForeColor = Color.Blue And _
            cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then

            'NUMMER
            myFormRpt.strSort = "1"
        Else
            myFormRpt.strSort = "0"
        End If

        myFormRpt.strProGru = strProGru

        ' Only the project-group report receives the collected group descriptions; all other types
        ' get the literal "leer".
        If Not rbProGru.Checked = True Then
            strPGBezProG = "leer"
        End If
        myFormRpt.strGruppen = strPGBezProG

        myFormRpt.strKriterien = strAuswahl
        ' In both cases Drucken runs first. Only the preview path resets the cursor and shows the
        ' report form.
        If cbDirekt.Checked = True Then
            myFormRpt.bolDirekt = True
            myFormRpt.Drucken()
        Else
            myFormRpt.bolDirekt = False
            myFormRpt.Drucken()
            Cursor.Current = Cursors.Default
            myFormRpt.Show()
        End If

        dataAdapter.Dispose()
        commandSQL.Dispose()

        ConnectionSQL.Close()

    End Sub

    ' Prüft das Vorhandensein der Drucker und setzt sie in die Combobox
    Private Sub PopulateInstalledPrintersCombo()

        ' Fills the printer combo and selects the preferred printer held in gDruckerSIEMI. If that
        ' printer is not installed, it falls back to the default printer, and if even that is not
        ' found, to the first entry.
        Dim i As Integer
        Dim sPrinter As String
        Dim PrintDoc As New Printing.PrintDocument

        ComboInstalledPrinters.Items.Clear()

        ' Gibt es Standard-Drucker schon in der DB
        If gDruckerSIEMI = "" Then
            ' A new PrintDocument starts with the default printer's settings, so its PrinterName
            ' serves as the initial preference.
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
        End If

        For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            sPrinter = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ' Drucker werden vorerst nicht auf Pervasive gespeichert 
            ComboInstalledPrinters.Items.Add(sPrinter)
            If sPrinter = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next

        ' Wurden oben Drucker ausgewählt
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ' The stored printer was not found among the installed ones, so the list is rebuilt
            ' with the default printer as the preference.
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = PrintDoc.PrinterSettings.PrinterName
            For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                sPrinter = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                ' Drucker werden vorerst nicht auf Pervasive gespeichert 
                ComboInstalledPrinters.Items.Add(sPrinter)
                If sPrinter = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next

            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If

    End Sub

    ' Drucker als Standard übernehmen
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' Every selection change becomes the new preferred printer in gDruckerSIEMI, which the
        ' next call of PopulateInstalledPrintersCombo selects.
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Switches the range key to project code, but only when the code label is not already active.
    ''' The number combos move out of the normal tab order to 102/103, and the new key is saved on
    ''' close.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblvonPro.Click
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            lblvonPro.ForeColor = Color.Blue
            lblvonProNr.ForeColor = SystemColors.ControlText

            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            strSortPro = "pro"

            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Switches the key to project number and puts the number combos at tab positions 2 and 3. The
    ''' number label is hidden when numbers are disabled, so this only happens when they are
    ''' enabled.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblvonProNr.Click
        If lblvonProNr.ForeColor = SystemColors.ControlText Then
            lblvonProNr.ForeColor = Color.Blue
            lblvonPro.ForeColor = SystemColors.ControlText

            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            strSortPro = "pronr"

            cmbVonProNr.Focus()
        End If
    End Sub

    Private Sub cmbVonPro_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        ' Only changes made by the user in the focused combo are mirrored. The partner combo then
        ' changes without focus, so its own handler does not mirror the change back.
        If cmbVonPro.Focused = True Then
            setVonProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused = True Then
            setVonProjekteCodeItem()
        End If
    End Sub

    Private Sub cmbBisPro_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused = True Then
            setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused = True Then
            setbisProjekteCodeItem()
        End If
    End Sub


    ' Test Vor Projektcode
    Private Sub cmbVonPro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        ' Empty text with projects available: message, then the first project is selected. Unknown
        ' text: message only, and the typed text stays. Valid text: it is replaced by the item's
        ' display text.
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " + gProjektBezeichnungEZ + " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
    End Sub

    ' Test Bis Projektcode
    Private Sub cmbBisPro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        ' When the text is empty or unknown, "to" takes the same index as "from". Example: "from"
        ' at index 3 gives "to" index 3, a range of one project.
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " + gProjektBezeichnungEZ + " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
    End Sub

    ' Test Vor ProjektNummer
    Private Sub cmbVonProNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        ' Empty text with no selection reports the missing value and selects the first number.
        ' Otherwise the text is normalised to the selected item's display text, or an unknown
        ' number is reported.
        If Not cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " + gProjektBezeichnungEZ + "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
    End Sub

    ' Test Bis ProjektNummer
    Private Sub cmbBisProNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        ' Empty and unselected falls back to the last number, matching the initial full range. An
        ' unknown typed number falls back to the "from" number's index.
        If Not cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " + gProjektBezeichnungEZ + "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
    End Sub

    ' Test Mitarbeiter
    Private Sub cmbMitarbeiter_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMitarbeiter.Leave
        ' An empty employee is allowed and means no filter. Unknown text is only reported and
        ' stays in the combo, from where btnOK_Click passes it to MitarbeiterIdLesen.
        If Not cmbMitarbeiter.Text.Trim.Length > 0 Then
            Exit Sub
        End If

        If cmbMitarbeiter.SelectedIndex < 0 Then
            MsgBox("Mitarbeiter unter Zuständig nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbMitarbeiter.Text = cmbMitarbeiter.Items(cmbMitarbeiter.SelectedIndex).DisplayText
            cmbMitarbeiter.Refresh()
        End If
    End Sub

    Private Sub cmbAbteilung_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If Not cmbAbteilung.Text.Trim.Length > 0 Then
            Exit Sub
        End If

        ' An unknown department is reported and focus returns to the combo. A valid one is
        ' normalised to the item's display text.
        If cmbAbteilung.SelectedIndex < 0 Then
            If cmbAbteilung.Items.Count >= 0 Then
                MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Beep()
                cmbAbteilung.Focus()
            End If
        Else
            cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
        End If
    End Sub

    ' Drucker Validation. Wenn kein Text vorhanden wird die Druckerliste ausgelesen und Standard Drucker ausgewählt
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        ' Empty printer text rebuilds the list and reselects the preferred or default printer. An
        ' unknown printer name is reported and focus returns to the combo.
        If Not ComboInstalledPrinters.Text.Trim.Length > 0 Then
            PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    ComboInstalledPrinters.Focus()
                End If
            Else
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
    End Sub

    ' Generelles Select All:
    Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
                                                                                                    cmbMitarbeiter.AfterEnterEditMode, _
                                                                                                    cmbAbteilung.AfterEnterEditMode, _
                                                                                                    cmbBisProNr.AfterEnterEditMode, _
                                                                                                    cmbVonProNr.AfterEnterEditMode, _
                                                                                                    cmbBisPro.AfterEnterEditMode, _
                                                                                                    cmbVonPro.AfterEnterEditMode, _
                                                                                                    ComboInstalledPrinters.AfterEnterEditMode

        ' Selects the whole text when editing starts, so typing replaces it. sender is an Object,
        ' so these property calls are late-bound and work for every combo listed in Handles.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    ''' <summary>
    ''' Mirrors the selected "from" number onto the "from" code combo by a linear search for the
    ''' same DataValue. Example: number item with DataValue 42 leads to the code item with DataValue
    ''' 42 being selected. The loop relies on a match existing.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()

        Dim wert As Integer
        Dim x As Integer = 0

        If cmbVonProNr.SelectedItem Is Nothing Then Exit Sub ' typed text that is in no project
        wert = CInt(cmbVonProNr.SelectedItem.DataValue)

        While cmbVonPro.Items(x).DataValue <> wert
            x += 1
        End While

        cmbVonPro.SelectedItem = cmbVonPro.Items(x)

    End Sub

    ''' <summary>
    ''' Mirrors the selected "from" code onto the "from" number combo, the reverse direction of
    ''' setVonProjekteCodeItem.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()

        Dim wert As Integer
        Dim x As Integer = 0

        If cmbVonPro.SelectedItem Is Nothing Then Exit Sub ' typed text that is in no project
        wert = CInt(cmbVonPro.SelectedItem.DataValue)

        While cmbVonProNr.Items(x).DataValue <> wert
            x += 1
        End While

        cmbVonProNr.SelectedItem = cmbVonProNr.Items(x)

    End Sub

    ''' <summary>
    ''' Mirrors the selected "to" number onto the "to" code combo, by DataValue as in the "from"
    ''' pair.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()

        Dim wert As Integer
        Dim x As Integer = 0

        If cmbBisProNr.SelectedItem Is Nothing Then Exit Sub ' typed text that is in no project
        wert = CInt(cmbBisProNr.SelectedItem.DataValue)

        While cmbBisPro.Items(x).DataValue <> wert
            x += 1
        End While

        cmbBisPro.SelectedItem = cmbBisPro.Items(x)

    End Sub

    ''' <summary>
    ''' Mirrors the selected "to" code onto the "to" number combo.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()

        Dim wert As Integer
        Dim x As Integer = 0

        If cmbBisPro.SelectedItem Is Nothing Then Exit Sub ' typed text that is in no project
        wert = CInt(cmbBisPro.SelectedItem.DataValue)

        While cmbBisProNr.Items(x).DataValue <> wert
            x += 1
        End While

        cmbBisProNr.SelectedItem = cmbBisProNr.Items(x)
    End Sub

    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        ' The caret logic assumes a layout of two characters, a separator, two characters, a
        ' separator and four characters, that is segments at positions 0, 3 and 6. Entering the
        ' field selects the first segment.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' Records that this picker was the last one left, so the next click inside it is not
        ' snapped.
        intLastField = sender.tabindex
    End Sub

    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        ' Left from the first segment wraps the selection to the last segment. Right at position
        ' 10, the end of the text, wraps back to the first segment. Other Right positions widen
        ' the selection to the segment found there.
        If e.KeyCode = Keys.Left Then
            '10 Possibilities
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10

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
            'Other, if entered without arrows. Jetzt reagiert die letzte Taste eines Datumsteiles wie ein Pfeil nach rechts.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If

    End Sub

    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        ' A click snaps to the segment under the caret: positions 0-2 select the first segment,
        ' 3-4 the second, 5 and beyond the third. Example: a click at position 4 selects start 3,
        ' length 2. Position 2 is already taken by the first branch.
        If intLastField = dtpVonDat.TabIndex Then
        Else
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
            ' Marks this picker as handled, so further clicks leave the caret where the user put
            ' it.
            intLastField = dtpVonDat.TabIndex
        End If

    End Sub

    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        ' The "to" date handlers mirror the "from" ones: entering selects the first segment.
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        ' Same bookkeeping as dtpVonDat_Leave. Both pickers share intLastField, so leaving one
        ' re-enables snapping in the other.
        intLastField = sender.tabindex
    End Sub

    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp

        ' Same wrap and segment rules as dtpVonDat_KeyUp, including the automatic advance after
        ' each segment is typed.
        If e.KeyCode = Keys.Left Then
            '10 Possibilities
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10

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
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then

                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        End If


    End Sub

    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        ' Same snapping as dtpVonDat_MouseClick. It is skipped when this picker was the last field
        ' recorded.
        If intLastField = dtpBisDat.TabIndex Then
        Else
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
End Class
