' Dialog that collects criteria for a report of unbilled work per project, queries SQL Server for
' per-project sums and hands the resulting DataSet to a report form. Load restores the last
' settings from the current user's registry key, fills the project, department, staff and printer
' lists and sets the period, and Closing writes the settings back under the same value names. The
' from and to project selections come as code and number combo pairs that share one DataSet each
' and are kept on the same row through DataValue lookups. The OK button narrows a comma-separated
' project id list through range, department, staff, project-group and address-group filters. It
' then runs one grouped query with correlated subqueries and picks the report file from the check
' boxes and sort options.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.Win32
Public Class frmAusFakUeOffeneLeistungen
    ''' <summary>
    ''' Scratch SQL text shared by the population and group-reading methods; each assigns it before
    ''' executing, so its content carries nothing from one call to the next.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Holds the 40-position project-group mask while the group dialog is in use; btnOK_Click later
    ''' overwrites it with the readable group text for the report header.
    ''' </summary>
    Dim strProGru As String
    ''' <summary>
    ''' Address-group counterpart of strProGru: the mask during the dialog round trip, the display
    ''' text once a report is built.
    ''' </summary>
    Dim strAdrGru As String
    ''' <summary>
    ''' TabIndex of the control most recently left; the date pickers' MouseClick handlers compare
    ''' against it so segment snapping happens only on the first click after arriving from another
    ''' field.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' "pro" when the code combos drive the project selection, "pronr" when the number combos do;
    ''' stored under SortPro and forced to "pro" when project numbers are inactive.
    ''' </summary>
    Dim strSortPro As String

    ''' <summary>
    ''' Order matters here: the registry values are read before the combos are filled, because
    ''' PopulateVonProjekteCode and PopulateBisProjekteCode read strSortPro and cbInklSp to pick
    ''' their rows and decide which combo sets the default.
    ''' </summary>
    Private Sub frmAusFakUeOffeneLeistungen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim aLIndex As Short = 0

        PopulateInstalledPrintersCombo()
        'Letzte Einstellungen des Programmes aufrufen
        If funcRegistry("CurrentUser", "AuswertungenFakturenUeOffeneLeistungen", "MitLimiten") Then
            Dim rReg As Microsoft.Win32.RegistryKey
            rReg = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenUeOffeneLeistungen", True)
            ' From here on any error while reading the key jumps to the Exitsub label inside the
            ' Else branch, so the defaults are applied instead of the load failing.
            On Error GoTo Exitsub
            ' Closing writes check boxes as 1 or 0, so any value other than 1 reads as unchecked.
            If rReg.GetValue("MitLimiten") = 1 Then
                cbMitLimiten.Checked = True
            Else
                cbMitLimiten.Checked = False
            End If

            If rReg.GetValue("MitDatum") = 1 Then
                cbMitDatum.Checked = True
            Else
                cbMitDatum.Checked = False
            End If

            If rReg.GetValue("InklSpZahlungen") = 1 Then
                cbInklSp.Checked = True
            Else
                cbInklSp.Checked = False
            End If

            ' Liste encodes the sort choice written by Closing: 1 honorar, 2 total, 3 date, and 0
            ' or any other number falls back to the project sort. Example: a stored 2 checks
            ' rbSortTotal.
            aLIndex = rReg.GetValue("Liste")

            If aLIndex = 1 Then
                rbSortHonorar.Checked = True
            ElseIf aLIndex = 2 Then
                rbSortTotal.Checked = True
            ElseIf aLIndex = 3 Then
                rbSortDatAeLst.Checked = True
            Else
                rbSortPro.Checked = True
            End If

            ' A missing SortPro value yields "pro".
            strSortPro = rReg.GetValue("SortPro", "pro")


            rReg.Close()
            rReg = Nothing
        Else
Exitsub:
            cbMitLimiten.Checked = False
            cbInklSp.Checked = False
            rbSortPro.Checked = True
            strSortPro = "pro"
        End If

        ' The extra rapport filter field is shown only when gRapportJahr is positive; btnOK_Click
        ' adds the Jahr condition only when this text box holds text.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If
        ' This start date is a fallback; ErsteLeistungProjekteLesen right after moves it to the
        ' earliest open rapport when one exists.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today
        ErsteLeistungProjekteLesen()
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateAbteilungen()
        PopulateMitarbeiter()
        ' Labels, tool tip and radio text take their project wording from gProjektBezeichnungEZ
        ' and gProjektBezeichnungEW.
        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblBisPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW + "gruppe hinzufügen")
        rbSortPro.Text = gProjektBezeichnungEZ & " bzw. -Nr."
        ' With project numbers inactive the number combos are hidden and moved to tab positions
        ' 102 and 103, and strSortPro is forced to "pro" so the hidden number pair cannot be the
        ' active key.
        If gProjektNrAktiv Then
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            lblVonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True
        Else
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            lblVonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False
            strSortPro = "pro"
        End If
        ' The blue label marks the active pair; btnOK_Click checks lblVonProNr.ForeColor for Blue
        ' to choose between a ProjekteNummer and a ProjekteCode range. An empty list means no
        ' project qualified, so the user is told and the code combo is no longer limited to its
        ' list.
        If cmbVonPro.Items.Count > 0 Then
            If strSortPro = "pronr" Then
                lblVonProNr.ForeColor = Color.Blue
                cmbVonProNr.Focus()
            Else
                lblVonPro.ForeColor = Color.Blue
                cmbVonPro.Focus()
            End If
        Else
            MsgBox("Keine offenen Leistungen vorhanden!", MsgBoxStyle.Information, "SIEMI")
            cmbVonPro.LimitToList = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors Load: the same value names with the same encodings, so both handlers must change
    ''' together.
    ''' </summary>
    Private Sub frmAusFakUeOffeneLeistungen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim aLIndex As Short = 0

        Dim rReg As Microsoft.Win32.RegistryKey
        rReg = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenUeOffeneLeistungen", True)
        If cbMitLimiten.Checked = True Then
            rReg.SetValue("MitLimiten", 1)
        Else
            rReg.SetValue("MitLimiten", 0)
        End If

        If cbMitDatum.Checked = True Then
            rReg.SetValue("MitDatum", 1)
        Else
            rReg.SetValue("MitDatum", 0)
        End If

        If cbInklSp.Checked = True Then
            rReg.SetValue("InklSpZahlungen", 1)
        Else
            rReg.SetValue("InklSpZahlungen", 0)
        End If

        ' Radio order gives the Liste codes read back in Load: honorar 1, total 2, date 3,
        ' otherwise 0 for the project sort.
        If rbSortHonorar.Checked = True Then
            aLIndex = 1
        ElseIf rbSortTotal.Checked = True Then
            aLIndex = 2
        ElseIf rbSortDatAeLst.Checked = True Then
            aLIndex = 3
        Else
            aLIndex = 0
        End If

        rReg.SetValue("Liste", aLIndex)
        rReg.SetValue("SortPro", strSortPro)

        rReg.Close()
        rReg = Nothing
    End Sub

    ''' <summary>
    ''' Fills the from pair from one query. With cbInklSp every project of gFirma is listed;
    ''' otherwise only projects joined to at least one mRapporte row with FakturenArt '0', and the
    ''' GROUP BY collapses the duplicates the join produces, one per matching rapport.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()
        Try
            Dim sqlStatement As String
            If cbInklSp.Checked Then
                sqlStatement = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
                sqlStatement = sqlStatement & "WHERE mProjekte.FirmaId= " & gFirma & " "
                sqlStatement = sqlStatement & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "
            Else
                sqlStatement = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
                sqlStatement = sqlStatement & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
                sqlStatement = sqlStatement & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
                sqlStatement = sqlStatement & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "
            End If


            SqlConnection1.ConnectionString = myConnectionString

            SqlConnection1.Open()

            SqlDataAdapter1.SelectCommand.CommandText = sqlStatement

            SqlDataAdapter1.SelectCommand.ExecuteReader()

            ' The DataSet is cleared so a reload after cbInklSp changes replaces the rows instead
            ' of adding to them.
            DsVonProjekt1.Clear()

            SqlDataAdapter1.SelectCommand.Connection.Close()
            ' The connection is closed at this point, so the adapter opens and closes it itself
            ' for the fill.
            SqlDataAdapter1.Fill(DsVonProjekt1)

            ' Both combos bind the same DataSet, so a project's code entry and number entry carry
            ' the same DataValue; the sync loops below and the set...Item methods depend on that.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            If cmbVonPro.Items.Count > 0 Then
                Dim returnValue As Integer
                Dim intIndex As Integer = 0
                ' The combo of the active pair takes the first entry and the other combo is moved
                ' to the item with the same DataValue by linear search. Example: if the number
                ' combo's first entry has DataValue 42, intIndex walks the code combo until it
                ' reaches the item holding 42.
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    returnValue = cmbVonProNr.SelectedItem.DataValue
                    Do While cmbVonPro.Items(intIndex).DataValue <> returnValue
                        intIndex = intIndex + 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(intIndex)
                Else
                    cmbVonPro.SelectedIndex = 0
                    returnValue = cmbVonPro.SelectedItem.DataValue
                    Do While cmbVonProNr.Items(intIndex).DataValue <> returnValue
                        intIndex = intIndex + 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(intIndex)
                End If
            End If
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Same query and syncing as the from pair, on its own adapter and DataSet, but the default is
    ''' the last entry so a fresh form spans the whole project range.
    ''' </summary>
    Sub PopulateBisProjekteCode()
        Try
            Dim sqlStatement As String
            If cbInklSp.Checked Then
                sqlStatement = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
                sqlStatement = sqlStatement & "WHERE mProjekte.FirmaId= " & gFirma & " "
                sqlStatement = sqlStatement & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "
            Else
                sqlStatement = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
                sqlStatement = sqlStatement & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
                sqlStatement = sqlStatement & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
                sqlStatement = sqlStatement & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "
            End If

            SqlConnection1.ConnectionString = myConnectionString

            SqlConnection1.Open()

            SqlDataAdapter2.SelectCommand.CommandText = sqlStatement

            SqlDataAdapter2.SelectCommand.ExecuteReader()

            DsBisProjekt1.Clear()

            SqlDataAdapter2.SelectCommand.Connection.Close()

            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            If cmbBisPro.Items.Count > 0 Then
                Dim returnValue As Integer
                Dim intIndex As Integer = 0
                If strSortPro = "pronr" Then
                    ' Last entry of the active combo, then the partner is searched for the
                    ' matching DataValue.
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    returnValue = cmbBisProNr.SelectedItem.DataValue
                    Do While cmbBisPro.Items(intIndex).DataValue <> returnValue
                        intIndex = intIndex + 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(intIndex)
                Else
                    cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    returnValue = cmbBisPro.SelectedItem.DataValue
                    Do While cmbBisProNr.Items(intIndex).DataValue <> returnValue
                        intIndex = intIndex + 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(intIndex)
                End If
            End If
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Department list, filled only for MSSQL. The blank first entry means no department filter,
    ''' which btnOK_Click treats as no restriction; NULL names are skipped.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim myCommand As New SqlCommand

            Dim myReader As SqlDataReader
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma

            objConnection.ConnectionString = myConnectionString
            objConnection.Open()

            Try
                myCommand.Connection = objConnection
                myCommand.CommandText = sqlString
                myReader = myCommand.ExecuteReader()
                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")

                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            objConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        Else
        End If

    End Sub

    ''' <summary>
    ''' Staff short codes in sorted order behind a blank entry; the final SelectedIndex = 0 selects
    ''' that blank, so the default is no Zuständig filter.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim myReader As SqlDataReader
            Dim sqlStatement As String

            sqlStatement = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlStatement = sqlStatement & " ORDER BY Kurzzeichen"

            objConnection.ConnectionString = myConnectionString
            objConnection.Open()

            Try
                myCommand.Connection = objConnection
                myCommand.CommandText = sqlStatement
                myReader = myCommand.ExecuteReader()
                cmbZust.Items.Clear()
                cmbZust.Items.Add("")
                Do While myReader.Read()
                    cmbZust.Items.Add(myReader.GetString(0))
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            objConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        Else
        End If

        cmbZust.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Round trip with the project group dialog: the current list becomes a 40-position mask, the
    ''' dialog edits it, and on OK the returned mask is loaded back into the list. Cancel leaves the
    ''' list as it was.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        ' Cursor auf Sanduhr setzen, da die Verarbeitung einen Moment dauert. 

        Dim ProjektGruForm As frmProjektGruppen
        Cursor.Current = Cursors.AppStarting

        strProGru = ProjektGruppenZuString()

        ProjektGruForm = New frmProjektGruppen
        ProjektGruForm.strPProGru = strProGru

        ' Cursor auf Standard zurücksetzen. 
        Cursor.Current = Cursors.Default

        If ProjektGruForm.ShowDialog(Me) = DialogResult.OK Then
            strProGru = ProjektGruForm.strPProGru
            ProjektGruppenLesen(strProGru)
            lbProjektgruppen.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Address group round trip, same pattern as btnProGru_Click, with an empty search key passed
    ''' to the dialog.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Dim AdressGruForm As frmAdressgruppen

        ' Cursor auf Sanduhr setzen, da die Verarbeitung einen Moment dauert. 
        Cursor.Current = Cursors.AppStarting

        strAdrGru = AdressGruppenZuString()

        AdressGruForm = New frmAdressgruppen
        AdressGruForm.strPAdrgru = strAdrGru
        AdressGruForm.strPSuchschluessel = ""

        ' Cursor auf Standard zurücksetzen. 
        Cursor.Current = Cursors.Default

        If AdressGruForm.ShowDialog(Me) = DialogResult.OK Then
            strAdrGru = AdressGruForm.strPAdrgru
            AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If


    End Sub

    ''' <summary>
    ''' Builds header text from the list entries. Each entry is code, tab, description as written by
    ''' AdressGruppenLesen, and Mid from position 5 drops the first four characters. Example:
    ''' entries "01A" &amp; tab &amp; "Kunden" and "02B" &amp; tab &amp; "Partner" yield
    ''' "Adressgruppe(n): Kunden / Partner"; an empty list yields "".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        Dim strTemp As String
        Dim strAnzeige As String = ""

        If lbAdressgruppen.Items.Count > 0 Then
            Dim mitIndex As Integer
            For mitIndex = 0 To lbAdressgruppen.Items.Count - 1
                strTemp = lbAdressgruppen.Items(mitIndex)
                If (strAnzeige.Length > 0) Then
                    strAnzeige = strAnzeige & " / " & Mid(strTemp, 5, strTemp.Length - 4)
                Else
                    strAnzeige = strAnzeige & "Adressgruppe(n): " & Mid(strTemp, 5, strTemp.Length - 4)
                End If
            Next

        End If
        Return strAnzeige
    End Function

    ''' <summary>
    ''' Project group version of AdressGruppenAnzeige, same entry format and separator.
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String
        Dim strTemp As String
        Dim strAnzeige As String = ""

        If lbProjektgruppen.Items.Count > 0 Then
            Dim intindex As Integer
            For intindex = 0 To lbProjektgruppen.Items.Count - 1
                strTemp = lbProjektgruppen.Items(intindex)
                If (strAnzeige.Length > 0) Then
                    strAnzeige = strAnzeige & " / " & Mid(strTemp, 5, strTemp.Length - 4)
                Else
                    strAnzeige = strAnzeige & "Projektgruppe(n): " & Mid(strTemp, 5, strTemp.Length - 4)
                End If
            Next

        End If
        Return strAnzeige
    End Function

    ''' <summary>
    ''' Reloads the address group list from a 40-position mask. An empty mask is replaced by all
    ''' dots; the trimmed mask goes through ProjektGruppenReturn, and an empty result clears the
    ''' list instead of querying. Matches are listed in Code order as code, tab, description, the
    ''' format the ZuString and Anzeige functions parse.
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        Dim strIn As String

        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim myReader As SqlDataReader

            strIn = ""

            If strAdressGruppen = "" Then strAdressGruppen = "........................................"
            If strAdressGruppen <> "" Then
                strIn = ProjektGruppenReturn(strAdressGruppen.Trim)
            End If

            If strIn <> "" Then
                sqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "

                ' The converted mask is inserted as the IN list, scoped to gFirma.
                sqlString = sqlString & "FirmaID = " & gFirma & " and Code In (" & strIn & ") Order By Code"

                objConnection.ConnectionString = myConnectionString
                objConnection.Open()

                Try
                    myCommand.Connection = objConnection
                    myCommand.CommandText = sqlString
                    myReader = myCommand.ExecuteReader()
                    lbAdressgruppen.Items.Clear()

                    Dim strItem As String
                    Do While myReader.Read()
                        strItem = myReader.GetString(1)
                        strItem = strItem & vbTab
                        strItem = strItem & myReader.GetString(2)
                        lbAdressgruppen.Items.Add(strItem)
                    Loop

                    myReader.Close()

                Catch ex As Exception

                    MsgBox(ex.Message)

                End Try

                objConnection.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
            'Pervasive Version
        Else
            'eigene Version
        End If

    End Sub

    ''' <summary>
    ''' Project group version of AdressGruppenLesen, reading mProjekteGruppen with the same mask
    ''' handling and entry format.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        Dim strIn As String

        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim myReader As SqlDataReader

            strIn = ""
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"
            If strProjektGruppen <> "" Then
                strIn = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            If strIn <> "" Then
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "

                sqlString = sqlString & "FirmaID = " & gFirma & " and Code In (" & strIn & ") Order By Code"

                objConnection.ConnectionString = myConnectionString
                objConnection.Open()

                Try
                    myCommand.Connection = objConnection
                    myCommand.CommandText = sqlString
                    myReader = myCommand.ExecuteReader()
                    lbProjektgruppen.Items.Clear()

                    Dim strItem As String
                    Do While myReader.Read()
                        strItem = myReader.GetString(1)
                        strItem = strItem & vbTab
                        strItem = strItem & myReader.GetString(2)
                        lbProjektgruppen.Items.Add(strItem)
                    Loop

                    myReader.Close()

                Catch ex As Exception

                    MsgBox(ex.Message)

                End Try

                objConnection.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' Inverse of ProjektGruppenLesen: starts from 40 dots and places each entry's letter at the
    ''' position given by its first two digits. Example: an entry starting "03B" gives intBuchstaben
    ''' 3 and letter "B", and the mask becomes Left(mask, 2) &amp; "B" &amp; Right(mask, 37), two
    ''' dots, B, then 37 dots, still 40 characters.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim intindex As Integer
        Dim strGruppen As String = "........................................"
        Dim intBuchstaben As Integer = 0
        Dim strBuchstabe As String = ""

        For intindex = 0 To lbProjektgruppen.Items.Count - 1
            If Not (lbProjektgruppen.Items(intindex) = "") Then
                intBuchstaben = CInt(Microsoft.VisualBasic.Left(CStr(lbProjektgruppen.Items(intindex)), 2))
                strBuchstabe = Microsoft.VisualBasic.Mid(CStr(lbProjektgruppen.Items(intindex)), 3, 1)
            End If
            strGruppen = Microsoft.VisualBasic.Strings.Left(strGruppen, intBuchstaben - 1) & strBuchstabe & Microsoft.VisualBasic.Right(strGruppen, 40 - intBuchstaben)
        Next

        Return strGruppen
    End Function

    ''' <summary>
    ''' Address group version of ProjektGruppenZuString, same 40-position layout.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim intindex As Integer
        Dim strGruppen As String = "........................................"
        Dim intBuchstaben As Integer = 0
        Dim strBuchstabe As String = ""

        For intindex = 0 To lbAdressgruppen.Items.Count - 1
            If Not (lbAdressgruppen.Items(intindex) = "") Then
                intBuchstaben = CInt(Microsoft.VisualBasic.Left(CStr(lbAdressgruppen.Items(intindex)), 2))
                strBuchstabe = Microsoft.VisualBasic.Mid(CStr(lbAdressgruppen.Items(intindex)), 3, 1)
            End If
            strGruppen = Microsoft.VisualBasic.Strings.Left(strGruppen, intBuchstaben - 1) & strBuchstabe & Microsoft.VisualBasic.Right(strGruppen, 40 - intBuchstaben)
        Next

        Return strGruppen
    End Function

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the project id list in stages, each narrowing the comma-separated ids in strProIn,
    ''' then runs the report query on the same connection. Any stage that ends with no ids shows a
    ''' message, closes cn and returns before a report is built. strWhere gathers readable criteria,
    ''' starting with "Auswahl: " and joining later ones with ", ".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strFakturenReportSQL, strFirma, strDokTyp, strAbsender As String
        Dim strOutName As String = ""
        Dim da = New SqlDataAdapter()
        Dim ds = New DataSet()

        Cursor.Current = Cursors.AppStarting

        Dim cn As New SqlConnection(myConnectionString)
        cn.Open()

        Dim strWhere As String = ""
        Dim strProIn As String = ""
        Dim strAdrIn As String = ""
        Dim strSQL As String
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim ProID As Integer
        Dim ZusID As Short

        ' A blank staff entry gives ZusID 0, and only positive ids add the Zustaendig condition
        ' further down.
        If Not cmbZust.Text.Trim = "" Then
            ZusID = MitarbeiterIdLesen(cmbZust.Text.Trim)
        Else
            ZusID = 0
        End If
        strSQL = "SELECT ProjekteId FROM mProjekte "
        ' The range uses ProjekteNummer only when the number pair is active and both number combos
        ' hold text; otherwise it uses ProjekteCode. The bounds are bound as VarChar parameters
        ' @VonPro and @BisPro on cmd, not concatenated.
        If lblVonProNr.ForeColor = Color.Blue And _
                         Not cmbVonProNr.Text.Trim.Length = 0 And Not cmbBisProNr.Text.Trim.Length = 0 Then
            strSQL = strSQL & " WHERE ProjekteNummer >= @VonPro AND "
            strSQL = strSQL & " ProjekteNummer <= @BisPro"
            cmd.Parameters.Add("@VonPro", SqlDbType.VarChar, 50).Value = cmbVonProNr.Text.Trim
            cmd.Parameters.Add("@BisPro", SqlDbType.VarChar, 50).Value = cmbBisProNr.Text.Trim
        Else
            strSQL = strSQL & " WHERE ProjekteCode >= @VonPro AND "
            strSQL = strSQL & " ProjekteCode <= @BisPro"
            cmd.Parameters.Add("@VonPro", SqlDbType.VarChar, 50).Value = cmbVonPro.Text.Trim
            cmd.Parameters.Add("@BisPro", SqlDbType.VarChar, 50).Value = cmbBisPro.Text.Trim
        End If

        ' The restriction note looks at the code combo positions only: anything other than first
        ' entry to last entry counts as restricted.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> cmbBisPro.Items.Count - 1 Then
            If strWhere.Length > 0 Then
                strWhere = strWhere & ", Projektauswahl eingeschränkt"
            Else
                strWhere = strWhere & "Auswahl: Projektauswahl eingeschränkt"
            End If
        End If
        ' The department name is turned into its id by AbteilungIdLesen and appended to the WHERE
        ' clause.
        If Not cmbAbteilung.Text.Trim.Length = 0 Then
            Dim AbtID As Integer = AbteilungIdLesen(cmbAbteilung.Text)
            strSQL = strSQL & " AND AbteilungId =" & AbtID
            If strWhere.Length > 0 Then
                strWhere = strWhere & ", Abteilung = " & cmbAbteilung.Text
            Else
                strWhere = strWhere & "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        End If

        If Not ZusID <= 0 Then
            strSQL = strSQL & " AND Zustaendig = " & ZusID & " "
            If strWhere.Length > 0 Then
                strWhere = strWhere & ", Zuständig = " & cmbZust.Text
            Else
                strWhere = strWhere & "Auswahl: Zuständig = " & cmbZust.Text
            End If
        End If

        Try
            cmd.CommandText = strSQL
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            ' CommandTimeout is in seconds; the later queries use the same 3000.
            cmd.CommandTimeout = 3000

            ' Execute using DataReader
            dr = cmd.ExecuteReader()
            strProIn = ""
            ' Collects ids as "id,id,...,". Example: ids 12, 15 and 20 give "12,15,20," and the
            ' trailing comma is cut below to "12,15,20", ready for the IN clauses.
            Do While dr.Read()
                If Not dr.IsDBNull(0) Then
                    strProIn = strProIn & dr.GetInt32(0) & ","
                End If
            Loop
            cmd.Dispose()
            dr.Close()
            If strProIn.Length > 0 Then
                strProIn = Microsoft.VisualBasic.Left(strProIn, strProIn.Length - 1)
            Else
                MsgBox("Keine offenen Leistungen zu den gewählten Kriterien vorhanden!", MsgBoxStyle.Information, "SIEMI")
                cn.Close()
                Return
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            cn.Close()
            Return
        End Try

        ' With project groups selected, each candidate's ProjekteGruppen text is paired with its
        ' id and passed with the current group mask to GruppenText. Its return value replaces
        ' strProIn and is then used as an id list in IN clauses, so it has to keep that comma
        ' form. Without groups strProIn stays as it is.
        If lbProjektgruppen.Items.Count > 0 Then
            strSQL = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProIn & ")"
            cmd.CommandText = strSQL
            cmd.Connection = cn
            cmd.CommandTimeout = 3000
            cmd.CommandType = CommandType.Text

            ' Execute using DataReader
            dr = cmd.ExecuteReader()

            Dim ProArray(0) As Integer
            Dim StrArray(0) As String

            Dim Count As Integer = 0
            ' The arrays grow by one slot per row through ReDim Preserve, so after n rows each
            ' holds n+1 elements with the last at its default. Convert.ToString turns a NULL group
            ' field into "".
            While dr.Read

                ProArray(Count) = dr("ProjekteId")
                StrArray(Count) = Convert.ToString(dr("ProjekteGruppen"))
                Count = Count + 1

                ReDim Preserve ProArray(Count)
                ReDim Preserve StrArray(Count)

            End While

            cmd.Dispose()
            dr.Close()

            Dim strPGRU As String = ProjektGruppenZuString()
            Dim strValue As String = ""
            If Not ProArray Is Nothing And Not StrArray Is Nothing And Not strPGRU = Nothing Then
                strValue = GruppenText(ProArray, StrArray, strPGRU)

            End If
            strProIn = strValue

        Else
            strProIn = strProIn
        End If

        ' Address groups apply only while ids remain. The projects' addresses go through
        ' GruppenText with the address mask; its result is read as an AdressenId list, and the
        ' projects are cut to those whose AdressenId is in it. An empty result stops with a
        ' message.
        If strProIn.Trim.Length > 0 And lbAdressgruppen.Items.Count > 0 Then
            strSQL = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & strProIn & ")"
            cmd.CommandText = strSQL
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 3000

            ' Execute using DataReader
            dr = cmd.ExecuteReader()

            Dim AdrArray(0) As Integer
            Dim StrArray(0) As String

            Dim Count As Integer = 0
            While dr.Read

                AdrArray(Count) = dr.GetInt32(0)
                StrArray(Count) = dr.GetString(1)
                Count = Count + 1

                ReDim Preserve AdrArray(Count)
                ReDim Preserve StrArray(Count)

            End While

            cmd.Dispose()
            dr.Close()

            Dim strPGRU As String = AdressGruppenZuString()
            Dim strValue As String = ""
            If Not AdrArray Is Nothing And Not StrArray Is Nothing And Not strPGRU = Nothing Then
                strValue = GruppenText(AdrArray, StrArray, strPGRU)

            End If

            If strValue.Trim.Length > 0 Then
                Dim ProList As String = ""
                strSQL = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & strProIn & ") and AdressenId in (" & strValue & ")"
                cmd.CommandText = strSQL
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                dr = cmd.ExecuteReader()

                While dr.Read()
                    ProList = ProList & dr.GetInt32(0) & ","
                End While

                ProList = Microsoft.VisualBasic.Left(ProList, ProList.Length - 1)
                cmd.Dispose()
                dr.Close()
                strProIn = ProList
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
                cn.Close()
                Return

            End If
        End If

        ' Final guard for an empty list, for example when GruppenText returned "" in the project
        ' group stage.
        If strProIn.Trim = "" Or IsNothing(strProIn) Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "SIEMI Hinweis!")
            cn.Close()
            Return
        End If

        ' strFakturen is the rapport filter used by every correlated subquery on alias B; the
        ' outer query repeats the same logic on alias A. Without cbInklSp only rows with
        ' FakturenArt '0' dated in the period count. With it, rows with FakturenArt '0' or '1' in
        ' the period count when FakturenDatum is NULL or after the period end, so work invoiced
        ' later still shows as open at the end of the period.
        Dim strFakturen As String

        If cbInklSp.Checked Then
            strFakturen = " and (B.FakturenArt='0' or B.FakturenArt='1') "
            strFakturen = strFakturen & "  and (B.FakturenDatum > '" & dtpBisDat.Value & "'"
            strFakturen = strFakturen & " Or B.FakturenDatum is NULL) " & "" & " and  (B.RapporteDatum >= '" & dtpVonDat.Value & "'"
            strFakturen = strFakturen & " and B.RapporteDatum <= '" & dtpBisDat.Value & "')"
        Else
            strFakturen = " and B.FakturenArt='0' and " & "" & " B.RapporteDatum >= '" & dtpVonDat.Value & "'"
            strFakturen = strFakturen & " and B.RapporteDatum <= '" & dtpBisDat.Value & "'"
        End If

        ' The Jahr condition refers to @Jahr, added only to Kommando; the name appears in every
        ' subquery and in the outer WHERE, and one parameter serves them all.
        If Not txtRapZusatz.Text.Trim = "" Then
            strFakturen = strFakturen & " and B.Jahr=@Jahr "
        End If

        ' Column positions matter: RapDatum and FakDatum land at 13 and 14 for the fill loops
        ' below, and ORDER BY 2 and 3 refer to ProjekteCode and ProjekteNummer, so adding or
        ' moving a column shifts these positions.
        strFakturenReportSQL = "Select " & "" & " A.ProjekteId As ProjekteId,"
        strFakturenReportSQL = strFakturenReportSQL & " D.ProjekteCode As ProjekteCode," 'Projektcode und Bezeichnung
        strFakturenReportSQL = strFakturenReportSQL & "D.ProjekteNummer As ProjekteNummer,"
        strFakturenReportSQL = strFakturenReportSQL & " (    select sum(anzahl) "
        strFakturenReportSQL = strFakturenReportSQL & "from mRapporte B Inner join mLeistungen C "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId "
        strFakturenReportSQL = strFakturenReportSQL & " where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        ' Stunden sums anzahl for LeistungenCode 100000 to 399999 and 900000 to 999999; Honorar
        ' below uses the same ranges.
        strFakturenReportSQL = strFakturenReportSQL & " and ( (C.LeistungenCode >= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999)) ) as Stunden, "
        strFakturenReportSQL = strFakturenReportSQL & "D.LimiteStd As LimiteStd,"
        ' Honorar per rapport row is
        ' anzahl*AnsatzBetrag*leistungenfaktor*ProAnzahl*(100-Rabatt)/100. Example: anzahl 2,
        ' AnsatzBetrag 150, factor 1, ProAnzahl 1, Rabatt 10 gives 2*150*1*1*90/100 = 270.
        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl*B.AnsatzBetrag*B.leistungenfaktor*B.ProAnzahl*(100-B.Rabatt)/100) " 'Honorar Total
        strFakturenReportSQL = strFakturenReportSQL & "from mRapporte B Inner join mLeistungen C  "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId  "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and ( (C.LeistungenCode >= 100000 and C.LeistungenCode < 400000) or (C.LeistungenCode >= 900000 and C.LeistungenCode <=  999999))) as Honorar, "
        ' Honorar2 leaves AnsatzBetrag out of the product and covers codes 600000 to 699999.
        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl*B.leistungenfaktor*B.ProAnzahl*(100-B.Rabatt)/100)"
        strFakturenReportSQL = strFakturenReportSQL & "from mRapporte B Inner join mLeistungen C  "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId  "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and ((C.LeistungenCode >= 600000 and C.LeistungenCode < 700000) ))  as Honorar2, "

        ' Honorar3 sums only anzahl for codes 700200 to 700400.
        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl)"
        strFakturenReportSQL = strFakturenReportSQL & "from mRapporte B Inner join mLeistungen C  "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId  "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and (C.LeistungenCode >= 700200 and C.LeistungenCode <= 700400)) as Honorar3, "

        ' Spesen uses the product without AnsatzBetrag for codes 400000 to 599999.
        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl*B.leistungenfaktor*B.ProAnzahl*(100-B.Rabatt)/100)  "
        strFakturenReportSQL = strFakturenReportSQL & " from mRapporte B Inner join mLeistungen C "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and (C.LeistungenCode >= 400000 and C.LeistungenCode <= 599999)) as Spesen, "

        ' Spesenpausch and Zuschlag below sum anzahl for the single codes 700000 and 700100.
        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl)  "
        strFakturenReportSQL = strFakturenReportSQL & " from mRapporte B Inner join mLeistungen C "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and (C.LeistungenCode= 700000)) as Spesenpausch, "

        strFakturenReportSQL = strFakturenReportSQL & "(     select sum(B.anzahl)  "
        strFakturenReportSQL = strFakturenReportSQL & " from mRapporte B Inner join mLeistungen C "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId)"
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and (C.LeistungenCode= 700100)) as Zuschlag, "

        ' Akonto covers codes 800000 to 899999 and is negated, so a sum of 500 shows as -500. SUM
        ' returns NULL when no row matches, so any of these columns can be NULL for a project.
        strFakturenReportSQL = strFakturenReportSQL & "(      select sum(B.anzahl*B.leistungenfaktor*B.ProAnzahl*(100-B.Rabatt)/100)*(-1) " 'Akonto
        strFakturenReportSQL = strFakturenReportSQL & " from  mRapporte B Inner join mLeistungen C "
        strFakturenReportSQL = strFakturenReportSQL & "On B.LeistungenId = C.LeistungenId "
        strFakturenReportSQL = strFakturenReportSQL & "where(B.projekteId = A.ProjekteId) "
        strFakturenReportSQL = strFakturenReportSQL & strFakturen
        strFakturenReportSQL = strFakturenReportSQL & " and (C.LeistungenCode >= 800000 and C.LeistungenCode <= 899999)) as Akonto, "

        ' RapDatum and FakDatum start as empty strings and are filled per row after the fill.
        strFakturenReportSQL = strFakturenReportSQL & "D.Limite  As Limite, '' as RapDatum, '' as FakDatum "
        ' The outer query groups rapport rows by project, so a project appears only if at least
        ' one of its rapports passes the same filter the subqueries use.
        strFakturenReportSQL = strFakturenReportSQL & " From mRapporte  A Inner Join mProjekte D "
        strFakturenReportSQL = strFakturenReportSQL & "On A.projekteId = D.ProjekteId "
        strFakturenReportSQL = strFakturenReportSQL & "Where A.ProjekteId  in ( " & strProIn & ")  "
        If cbInklSp.Checked Then
            strFakturenReportSQL = strFakturenReportSQL & " and (A.FakturenArt='0' or A.FakturenArt='1')"
            strFakturenReportSQL = strFakturenReportSQL & "  and (A.FakturenDatum > '" & dtpBisDat.Value & "'"
            strFakturenReportSQL = strFakturenReportSQL & " OR A.FakturenDatum is NULL) and  (A.RapporteDatum >= '" & dtpVonDat.Value & "'"
            strFakturenReportSQL = strFakturenReportSQL & " and A.RapporteDatum <= '" & dtpBisDat.Value & "') " & ""
            If strWhere.Length > 0 Then
                strWhere = strWhere & ", inkl. später fakturierte Leistungen"
            Else
                strWhere = strWhere & "Auswahl: Inkl. später fakturierte Leistungen"
            End If
        Else
            strFakturenReportSQL = strFakturenReportSQL & " and A.FakturenArt='0' and " & "" & " A.RapporteDatum >= '" & dtpVonDat.Value & "'"
            strFakturenReportSQL = strFakturenReportSQL & " and A.RapporteDatum <= '" & dtpBisDat.Value & "' "
        End If
        If Not txtRapZusatz.Text.Trim = "" Then
            strFakturenReportSQL = strFakturenReportSQL & " and A.Jahr=@Jahr"
            If strWhere.Length > 0 Then
                strWhere = strWhere & ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            Else
                strWhere = strWhere & "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            End If
        End If
        strFakturenReportSQL = strFakturenReportSQL & " group by  a.ProjekteId, "
        strFakturenReportSQL = strFakturenReportSQL & "D.ProjekteCode,"  'Projekte_Code + Bezeichnung
        strFakturenReportSQL = strFakturenReportSQL & "D.ProjekteNummer, "
        strFakturenReportSQL = strFakturenReportSQL & "D.LimiteStd, "
        strFakturenReportSQL = strFakturenReportSQL & "D.Limite"
        ' Sorts by ProjekteNummer (column 3) only when numbers are active and the number pair is
        ' the active key, otherwise by ProjekteCode (column 2).
        If gProjektNrAktiv And lblVonProNr.ForeColor = Color.Blue Then
            strFakturenReportSQL = strFakturenReportSQL & " Order by 3 asc"
        Else
            strFakturenReportSQL = strFakturenReportSQL & " Order by 2 asc"
        End If

        Dim Kommando As New SqlCommand
        Kommando.CommandText = strFakturenReportSQL
        Kommando.Connection = cn
        Kommando.CommandType = CommandType.Text
        Kommando.CommandTimeout = 3000
        If Not txtRapZusatz.Text.Trim = "" Then
            Kommando.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text)
        End If

        Try
            da.SelectCommand = Kommando
            da.Fill(ds, "FakturenReport")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            cn.Close()
            Return
        End Try
        cn.Close()

        Dim LeistungenCount As Integer

        ' An empty result ends here with a message; cn is already closed.
        LeistungenCount = ds.Tables(0).Rows.Count
        If LeistungenCount = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Return
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            ' Two passes fill the placeholder columns per project with the dates returned by
            ' ErsteLeistungProjektLesen and LetzteRechnungProjektLesen, converted to text with
            ' CStr.
            For Zeile As Integer = 0 To LeistungenCount - 1
                Dim ErsteDate As Date = ErsteLeistungProjektLesen(ds.Tables(0).Rows(Zeile).Item(0))
                ds.Tables(0).Rows(Zeile).Item(13) = CStr(ErsteDate)
            Next

            For Zeile As Integer = 0 To LeistungenCount - 1
                Dim LetzteDate As Date = LetzteRechnungProjektLesen(ds.Tables(0).Rows(Zeile).Item(0))
                ds.Tables(0).Rows(Zeile).Item(14) = CStr(LetzteDate)
            Next
        End If

        ' Three header lines for the report: firm name, document type and the period.
        strFirma = gFirmaName & strOutName
        strDokTyp = "Auswertungen-Fakturen-Übersicht offene Leistungen"
        strAbsender = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value


        Dim Report As String = ""

        ' The report file follows three inputs. Without limits, the honorar or total sort picks
        ' the H or T file, with a Q variant when cbMitDatum is checked; the date sort gives DQ
        ' only together with cbMitDatum, otherwise the Q or plain file is used. With limits
        ' cbMitDatum is off, since the two check boxes exclude each other, leaving 2H, 2T or 2.
        If cbMitLimiten.Checked = False Then
            If rbSortHonorar.Checked = True Then
                If cbMitDatum.Checked = True Then
                    Report = GetAuswertung("FakturenOffeneHQ.rpt")
                Else
                    Report = GetAuswertung("FakturenOffeneH.rpt")
                End If
            ElseIf rbSortTotal.Checked = True Then
                If cbMitDatum.Checked = True Then
                    Report = GetAuswertung("FakturenOffeneTQ.rpt")
                Else
                    Report = GetAuswertung("FakturenOffeneT.rpt")
                End If
            ElseIf rbSortDatAeLst.Checked = True And cbMitDatum.Checked = True Then
                Report = GetAuswertung("FakturenOffeneDQ.rpt")
            ElseIf cbMitDatum.Checked = True Then
                Report = GetAuswertung("FakturenOffeneQ.rpt")
            Else
                Report = GetAuswertung("FakturenOffene.rpt")
            End If
        ElseIf cbMitLimiten.Checked = True Then
            If rbSortHonorar.Checked = True Then
                Report = GetAuswertung("FakturenOffene2H.rpt")
            ElseIf rbSortTotal.Checked = True Then
                Report = GetAuswertung("FakturenOffene2T.rpt")
            Else
                Report = GetAuswertung("FakturenOffene2.rpt")
            End If
        End If

        ' From here strProGru and strAdrGru hold display text instead of masks.
        strProGru = ProjektGruppenAnzeige()
        strAdrGru = AdressGruppenAnzeige()


        Dim rpt As New frmAusFakUeOffeneLeistungenRpt
        rpt.Text = "Auswertung: " & Report
        rpt.DsAuswertung = ds
        rpt.strBericht = Report
        rpt.strZeile1 = strFirma
        rpt.strZeile2 = strDokTyp
        rpt.strZeile3 = strAbsender
        rpt.strAdressGruppen = strAdrGru
        rpt.strProjektGruppen = strProGru
        rpt.strKriterien = strWhere
        ' Drucken is called in both branches with bolDirekt set first; only the non-direct branch
        ' shows the report form.
        If cbDirekt.Checked Then
            rpt.bolDirekt = True
            rpt.Drucken()
        Else
            rpt.bolDirekt = False
            rpt.Drucken()
            Cursor.Current = Cursors.Default
            rpt.Show()
        End If
        da.Dispose()
        Kommando.Dispose()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Sets dtpVonDat to the earliest RapporteDatum with FakturenArt '0' among gFirma's projects.
    ''' When no such rapport exists the reader yields no row and the date keeps its earlier value; a
    ''' NULL date sets today.
    ''' </summary>
    Public Sub ErsteLeistungProjekteLesen()
        Dim ErsteDate As Date

        sqlString = "SELECT TOP 1 RapporteDatum FROM mRapporte WHERE  FakturenArt = '0' and ProjekteId in (SELECT ProjekteId FROM mProjekte WHERE FirmaId = " & gFirma & ") Order by RapporteDatum Asc"
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim myReader As SqlDataReader


            objConnection.ConnectionString = myConnectionString
            objConnection.Open()
            Try
                myCommand.Connection = objConnection
                myCommand.CommandText = sqlString
                myReader = myCommand.ExecuteReader()

                Do While myReader.Read()
                    If myReader.IsDBNull(0) Then
                        dtpVonDat.Value = Date.Today
                    Else
                        ErsteDate = myReader.GetDateTime(0)
                        dtpVonDat.Value = ErsteDate
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der ältesten Leistung! " & ex.Message)
            End Try
            objConnection.Close()
        ElseIf myDatabase = "Pervasive" Then
        Else
        End If
    End Sub

    ''' <summary>
    ''' Fills the printer list and selects gDruckerSIEMI. An empty gDruckerSIEMI is first set to the
    ''' default printer of a new PrintDocument.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim intPrinter As Integer
        Dim strPrinter As String
        Dim Drucker As New PrintDocument

        ComboInstalledPrinters.Items.Clear()
        If gDruckerSIEMI = "" Then gDruckerSIEMI = Drucker.PrinterSettings.PrinterName
        For intPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
            strPrinter = PrinterSettings.InstalledPrinters(intPrinter)
            ComboInstalledPrinters.Items.Add(strPrinter)
            If strPrinter = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = intPrinter
            End If
        Next

        ' The stored printer is not installed, so it is replaced by the current default and the
        ' list rebuilt; if that name is also absent, the first printer is selected.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = Drucker.PrinterSettings.PrinterName

            'Prüfen ob Standarddrucker jetzt vorhanden ist (wenn USB-Drucker eingesteckt ist!)
            ComboInstalledPrinters.Items.Clear()
            For intPrinter = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strPrinter = PrinterSettings.InstalledPrinters(intPrinter)
                ComboInstalledPrinters.Items.Add(strPrinter)
                If strPrinter = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = intPrinter
                End If
            Next

            'Neuen aktuellen Standard-Drucker wählen
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0

        End If

    End Sub

    ''' <summary>
    ''' Every selection change, including the ones set while filling the list, updates the global
    ''' printer name.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        'Standarddrucker neu bestimmen
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' The Focused check lets only a change made in this combo sync the partner; the partner's
    ''' resulting change does not bounce back because the partner is not focused.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            setVonProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            setVonProjekteCodeItem()
        End If
    End Sub

    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            setbisProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Late-bound call on the date picker sender.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter, dtpVonDat.Enter
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Clicking the grey code label makes the code pair active: blue label, number combos pushed
    ''' out to tab positions 102 and 103, strSortPro "pro". Clicking the already blue label does
    ''' nothing.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonPro.Click
        If lblVonPro.ForeColor = SystemColors.ControlText Then
            lblVonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse of lblVonPro_Click: the number pair becomes active at tab positions 2 and 3 with
    ''' strSortPro "pronr".
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblVonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            strSortPro = "pronr"

            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Validates on leave: empty text with items resets to the first entry, unknown text only warns
    ''' and keeps the text, and a match is normalized to the item's DisplayText. The number combo is
    ''' then synced and this TabIndex recorded for the date pickers' click handling.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
        setVonProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Like cmbVonPro_Leave but defaults to the last entry, and unknown text is also reset to the
    ''' last entry.
    ''' </summary>
    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        setBisProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Number combo: unknown text only warns; empty text without a selection warns and resets to
    ''' the first entry when there is one. The code combo is synced afterwards.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        setVonProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Like cmbVonProNr_Leave, with unknown text reset to the last entry and focus returned when
    ''' empty text is reset.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    cmbBisProNr.Focus()
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
        setbisProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Unknown department text warns, beeps and takes focus back, leaving the text; a match is
    ''' normalized to its DisplayText.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbAbteilung.Focus()
                End If
            Else
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty printer text triggers a full reselection through PopulateInstalledPrintersCombo.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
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
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The date text is handled as segments: day at 0 to 1, month at 3 to 4, year at 6 to 9;
    ''' entering selects the day.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid value is reset to gBeginnGeschaeftsJahr and focus kept in the field.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the selection across segments. Left at the start wraps to the year, Right at 10 wraps
    ''' to the day, Right landing on 3 or 6 selects month or year. After typing, the caret at 2 with
    ''' a numeric first character jumps to the month, at 5 with a numeric fourth character to the
    ''' year. Example: typing two day digits leaves the caret at 2, so the month gets selected.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
            Exit Sub
        End If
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
            If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) = True Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        ElseIf dtpVonDat.SelectionStart = 6 Then
            dtpVonDat.SelectionStart = 6
            dtpVonDat.SelectionLength = 4
        End If
    End Sub

    ''' <summary>
    ''' Only the first click after arriving from another field snaps to a segment: positions 0 to 2
    ''' select the day (2 matches the first branch), 3 to 4 the month, 5 and beyond the year.
    ''' Recording TabIndex lets later clicks place the caret freely until the field is left.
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
    ''' Same as dtpVonDat_Enter for the end date.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid end date is reset to today and focus kept in the field.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
            Exit Sub
        End If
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
            If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) = True Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        ElseIf dtpBisDat.SelectionStart = 6 Then
            dtpBisDat.SelectionStart = 6
            dtpBisDat.SelectionLength = 4
        End If
    End Sub

    ''' <summary>
    ''' Same first-click snapping as dtpVonDat_MouseClick.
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

    ''' <summary>
    ''' These check boxes record their TabIndex so the date pickers can tell a fresh arrival.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInklSp.Leave, cbMitLimiten.Leave, cbDirekt.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Selects the whole text on entering edit mode so typing replaces it; the members are called
    ''' late bound on the sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
                                        Handles cmbVonPro.AfterEnterEditMode, _
                                                cmbVonProNr.AfterEnterEditMode, _
                                                cmbBisPro.AfterEnterEditMode, _
                                                cmbBisProNr.AfterEnterEditMode, _
                                                cmbAbteilung.AfterEnterEditMode, _
                                                ComboInstalledPrinters.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' Finds the code combo entry whose DataValue equals the selected number entry's, by linear
    ''' search from index 0. Without a selection the number combo takes focus instead.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        'Sucht für die Nummer den entsprechenden Code
        Dim returnValue As Integer
        Dim intindex As Integer = 0

        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            returnValue = cmbVonProNr.SelectedItem.DataValue
            Do While cmbVonPro.Items(intindex).DataValue <> returnValue
                intindex = intindex + 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(intindex)
        Else
            cmbVonProNr.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Finds the number combo entry matching the selected code entry's DataValue; without a
    ''' selection the code combo takes focus.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        'Sucht für den entsprechenden Code die Nummer
        Dim returnValue As Integer
        Dim intindex As Integer = 0

        If Not IsNothing(cmbVonPro.SelectedItem) Then
            returnValue = cmbVonPro.SelectedItem.DataValue
            Do While cmbVonProNr.Items(intindex).DataValue <> returnValue
                intindex = intindex + 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(intindex)
        Else
            cmbVonPro.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Bis-pair counterpart of setVonProjekteCodeItem.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        'Sucht für die Nummer den entsprechenden Code
        Dim returnValue As Integer
        Dim intindex As Integer = 0

        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            returnValue = cmbBisProNr.SelectedItem.DataValue
            Do While cmbBisPro.Items(intindex).DataValue <> returnValue
                intindex = intindex + 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(intindex)
        Else
            cmbBisProNr.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The project set depends on cbInklSp, so both pairs are refilled and reset to first and last
    ''' entry; setting the box in Load fires this too when its value changes.
    ''' </summary>
    Private Sub cbInklSp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbInklSp.CheckedChanged
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
    End Sub

    ''' <summary>
    ''' Limits and the date option exclude each other: checking limits clears and hides cbMitDatum.
    ''' </summary>
    Private Sub cbMitLimiten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMitLimiten.CheckedChanged
        If cbMitLimiten.Checked = True Then
            cbMitDatum.Checked = False
            cbMitDatum.Visible = False
        Else
            cbMitDatum.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The date sort is offered only with cbMitDatum; unchecking it while that sort is selected
    ''' falls back to the project sort, and checking it clears and hides cbMitLimiten.
    ''' </summary>
    Private Sub cbMitDatum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMitDatum.CheckedChanged
        If cbMitDatum.Checked Then
            cbMitLimiten.Checked = False
            cbMitLimiten.Visible = False
            rbSortDatAeLst.Visible = True
        Else
            cbMitLimiten.Visible = True
            rbSortDatAeLst.Visible = False
            If rbSortDatAeLst.Checked Then
                rbSortPro.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bis-pair counterpart of setVonProjekteNummerItem.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        'Sucht für den entsprechenden Code die Nummer
        Dim returnValue As Integer
        Dim intindex As Integer = 0

        If Not IsNothing(cmbBisPro.SelectedItem) Then
            returnValue = cmbBisPro.SelectedItem.DataValue
            Do While cmbBisProNr.Items(intindex).DataValue <> returnValue
                intindex = intindex + 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(intindex)
        Else
            cmbBisPro.Focus()
        End If

    End Sub

End Class
