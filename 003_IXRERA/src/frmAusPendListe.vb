''' <summary>
''' Collects filter choices for a list of pending items (Pendenzen), runs the matching query and
''' hands the result to frmAusPendListeRpt for printing or preview. On load it restores the last
''' radio-button and checkbox choices from a registry subkey under the current user, then fills the
''' printer, employee, project, type and department combos; on closing it writes the same choices
''' back using the same numeric codes. The project range can be chosen by code or by number. Each
''' pair of code and number combos is bound to one dataset and kept in step by matching item
''' DataValue. The blue label and strSortPro mark which combo leads. btnOK_Click resolves the
''' employee and project ranges to comma-separated ID lists, builds the filtered and ordered main
''' query, and passes the DataSet with header lines and options to the report form. intLastField
''' holds the TabIndex of the control last left or edited, and several selection and click handlers
''' consult it.
''' </summary>
Public Class frmAusPendListe
    ''' <summary>
    ''' Working SQL text shared by the Populate methods; btnOK_Click declares its own local of the
    ''' same name and does not touch this one.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' TabIndex of the control most recently left, entered in edit mode or clicked into; starts at
    ''' 0 and gates the project selection sync and the date-field click snapping.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Which project combo leads: "pronr" means the number combo, any other value the code combo;
    ''' saved to the registry on closing and read back on load.
    ''' </summary>
    Dim strSortPro As String

    ''' <summary>
    ''' Order matters here: strSortPro must be settled from the registry (or the defaults) before
    ''' the project combos are filled, because the Populate project methods decide from it which
    ''' combo gets the initial selection.
    ''' </summary>
    Private Sub frmAusPendListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateInstalledPrintersCombo()

        ' The default date range runs from the global start of the business year up to today.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        ' The subkey is read only when funcRegistry returns True; otherwise control falls straight
        ' to the default block at SubKeyListeNichtVorhanden.
        If funcRegistry("CurrentUser", "AuswertungenPendenzenListe", "Liste", "IXRERA") = True Then
            Dim EinstellungenSubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenPendenzenListe", True)
            With EinstellungenSubKey
                'gibt es den Key 'Liste?
                On Error GoTo SubKeyListeNichtVorhanden
                ' With On Error active, any failure while reading the key jumps to the defaults. A
                ' value that is missing comes back as Nothing, which CType turns into 0, so it
                ' lands in Case Else; for example, an absent "Liste" gives 0 and selects
                ' rbUebersicht. Codes 1..n map to the radio buttons in the order listed.
                Select Case CType(.GetValue("Liste"), Short)
                    Case 1
                        rbUebersicht.Checked = True
                    Case 2
                        rbDetail.Checked = True
                    Case Else
                        rbUebersicht.Checked = True
                End Select
                Select Case CType(.GetValue("Sortierung"), Short)
                    Case 1
                        rbSortFrist.Checked = True
                    Case 2
                        rbSortPrioritaet.Checked = True
                    Case Else
                        rbSortFrist.Checked = True
                End Select
                Select Case CType(.GetValue("Leistungen"), Short)
                    Case 1
                        rbOffene.Checked = True
                    Case 2
                        rbErledigte.Checked = True
                    Case 3
                        rbAlle.Checked = True
                    Case 4
                        rbAlleDel.Checked = True
                    Case 5
                        rbNurDel.Checked = True
                    Case Else
                        rbOffene.Checked = True
                End Select
                Select Case CType(.GetValue("Gruppierung"), Short)
                    Case 1
                        rbKeine.Checked = True
                    Case 2
                        rbMitarbeiter.Checked = True
                    Case 3
                        rbProjekte.Checked = True
                    Case Else
                        rbKeine.Checked = True
                End Select
                Select Case CType(.GetValue("Zeitbereich"), Short)
                    Case 1
                        rbErfassung.Checked = True
                    Case 2
                        rbMutiert.Checked = True
                    Case 3
                        rbFrist.Checked = True
                    Case Else
                        rbErfassung.Checked = True
                End Select
                Select Case CType(.GetValue("Erfassungsart"), Short)
                    Case 1
                        rbAlleEArten.Checked = True
                    Case 2
                        rbNeuPend.Checked = True
                    Case 3
                        rbWiedPend.Checked = True
                    Case Else
                        rbAlleEArten.Checked = True
                End Select
                ' The second argument to GetValue is the fallback, so a key without SortPro still
                ' yields "pro".
                strSortPro = (CType(.GetValue("SortPro", "pro"), String))
                Select Case CType(.GetValue("mitBeschreibung"), Short)
                    Case 1
                        cbMitBeschreibung.Checked = True
                    Case Else
                        cbMitBeschreibung.Checked = False
                End Select
                Select Case CType(.GetValue("mitBemerkungen"), Short)
                    Case 1
                        cbMitBemerkungen.Checked = True
                    Case Else
                        cbMitBemerkungen.Checked = False
                End Select
            End With
            ' The GoTo skips the default block so the restored choices are not overwritten.
            EinstellungenSubKey = Nothing
            GoTo SubKeyListeVorhanden
        End If
' Reached when the registry check fails or through the error handler. Only the list type, the
' open-items filter and strSortPro are reset; the other groups keep what the designer or a partly
' completed read left them.
SubKeyListeNichtVorhanden:
        rbUebersicht.Checked = True
        rbOffene.Checked = True
        strSortPro = "pro"
SubKeyListeVorhanden:

        ' Employees first: the cmbVerantwortlicher empty entry at index 0 and the Von/Bis
        ' first/last selections set there are what btnOK_Click later reads as "no restriction".
        PopulateMitarbeiter()
        PopulateVonProjekteCode() 'beginnt bei Von-Projekte-Nr.
        PopulateBisProjekteCode() 'beginnt bei Bis-Projekte-Nr.
        PopulatePendenzArten()
        PopulateAbteilungen()
        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        ' With project numbers active, the number combos are shown and put into tab positions 3
        ' and 5. Otherwise they are hidden and moved to 103/105, and number mode is forced off.
        ' These two TabIndex pairs are the values cmbVonProNr_SelectionChanged accepts in
        ' intLastField.
        If gProjektNrAktiv Then
            cmbVonProNr.TabIndex = 3
            cmbBisProNr.TabIndex = 5
            lblVonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True
            cmbVonProNr.Focus()
        Else
            cmbVonProNr.TabIndex = 103
            cmbBisProNr.TabIndex = 105
            lblVonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False
            strSortPro = "pro"
        End If
        ' The blue label marks the leading project combo; btnOK_Click tests lblVonProNr.ForeColor
        ' = Color.Blue to decide whether to filter projects by number.
        If strSortPro = "pronr" Then
            lblVonProNr.ForeColor = Color.Blue
        Else
            lblVonPro.ForeColor = Color.Blue
        End If
        ' This final focus call wins over the earlier cmbVonProNr.Focus, so the form always opens
        ' on the Von employee combo.
        cmbVonMit.Focus()
    End Sub

    ''' <summary>
    ''' Maps each radio group back to the same codes Load reads, so a round trip restores the same
    ''' buttons. In the Zeitbereich and Erfassungsart groups, any state other than the first two
    ''' buttons is saved as 3.
    ''' </summary>
    Private Sub frmAusPendListe_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim intListe As Integer
        Dim intSortierung As Integer
        Dim intLeistung As Integer
        Dim intGruppierung As Integer
        Dim intZeitBereich As Integer
        Dim intErfassungsart As Integer


        'Wert  letzte Listeneinstellungen speichern
        If rbUebersicht.Checked = True Then
            intListe = 1
        ElseIf rbDetail.Checked = True Then
            intListe = 2
        Else
            intListe = 1
        End If
        'Wert  letzte Sortierungseinstellungen speichern
        If rbSortFrist.Checked = True Then
            intSortierung = 1
        ElseIf rbSortPrioritaet.Checked = True Then
            intSortierung = 2
        Else
            intSortierung = 1
        End If
        'Wert  letzte Leistungseinstellungen speichern
        If rbOffene.Checked = True Then
            intLeistung = 1
        ElseIf rbErledigte.Checked = True Then
            intLeistung = 2
        ElseIf rbAlle.Checked = True Then
            intLeistung = 3
        ElseIf rbAlleDel.Checked = True Then
            intLeistung = 4
        ElseIf rbNurDel.Checked = True Then
            intLeistung = 5
        Else
            intLeistung = 1
        End If
        'Wert  letzte Gruppierungseinstellungen speichern
        If rbKeine.Checked = True Then
            intGruppierung = 1
        ElseIf rbMitarbeiter.Checked = True Then
            intGruppierung = 2
        ElseIf rbProjekte.Checked = True Then
            intGruppierung = 3
        Else
            intGruppierung = 1
        End If
        'Wert  letzte Zeitbereichseinstellung speichern
        If rbErfassung.Checked = True Then
            intZeitBereich = 1
        ElseIf rbMutiert.Checked = True Then
            intZeitBereich = 2
        Else
            intZeitBereich = 3
        End If
        'Wert  letzte Erfassungsarteinstellung speichern
        If rbAlleEArten.Checked = True Then
            intErfassungsart = 1
        ElseIf rbNeuPend.Checked = True Then
            intErfassungsart = 2
        Else
            intErfassungsart = 3
        End If
        'Werte in RegistryArea speichern
        Dim EinstellungenSubKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenPendenzenListe", True)
        ' Integers are stored as registry DWORDs, which Load converts back with CType to Short
        ' before matching the cases.
        EinstellungenSubKey.SetValue("Liste", intListe)
        EinstellungenSubKey.SetValue("Sortierung", intSortierung)
        EinstellungenSubKey.SetValue("Leistungen", intLeistung)
        EinstellungenSubKey.SetValue("Gruppierung", intGruppierung)
        EinstellungenSubKey.SetValue("Zeitbereich", intZeitBereich)
        EinstellungenSubKey.SetValue("Erfassungsart", intErfassungsart)
        ' Persisting strSortPro lets the next Load choose the same leading project combo and blue
        ' label.
        EinstellungenSubKey.SetValue("SortPro", strSortPro)

        ' The two checkboxes are stored as 1 or 0; Load treats anything but 1 as unchecked.
        If cbMitBeschreibung.Checked = True Then
            EinstellungenSubKey.SetValue("mitBeschreibung", 1)
        Else
            EinstellungenSubKey.SetValue("mitBeschreibung", 0)
        End If
        If cbMitBemerkungen.Checked = True Then
            EinstellungenSubKey.SetValue("mitBemerkungen", 1)
        Else
            EinstellungenSubKey.SetValue("mitBemerkungen", 0)
        End If

        EinstellungenSubKey = Nothing
    End Sub


    ''' <summary>
    ''' Fills both Von project combos from one dataset and selects the first item of the leading
    ''' combo, with the partner combo following it. It is also called again from the label click
    ''' handlers when the mode changes.
    ''' </summary>
    Public Sub PopulateVonProjekteCode()
        Dim sqlStringPro As String

        Try
            ' Projects are limited to the current company gFirma, with no ORDER BY, so the item
            ' order is whatever the server returns.
            sqlStringPro = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlStringPro &= " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = sqlStringPro
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            ' The dataset is cleared before Fill so that a repeated call from the label handlers
            ' replaces the rows instead of appending them.
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()

            ' Fill opens and closes the command's connection itself when that connection is
            ' closed.
            SqlDataAdapter1.Fill(DsVonProjekt1)

            ' Both combos share DsVonProjekt1, so every DataValue in one is present in the other;
            ' the unbounded search loops below rely on that to find a match.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            '1. Eintrag; entspricht .Text  Eigenschaft.
            If cmbVonPro.Items.Count > 0 Then
                Dim i As Integer
                Dim selectedDataValue As Integer
                i = 0
                ' In number mode the number combo takes its first item and the code combo is
                ' scanned for the item with the same DataValue. For example, if the first number
                ' item has DataValue 17, i advances until cmbVonPro.Items(i).DataValue = 17, and
                ' that item is selected. Code mode does the mirror image.
                If strSortPro = "pronr" Then
                    Me.cmbVonProNr.SelectedIndex = 0
                    selectedDataValue = Me.cmbVonProNr.SelectedItem.DataValue
                    While cmbVonPro.Items(i).DataValue <> selectedDataValue
                        i = i + 1
                    End While

                    cmbVonPro.SelectedItem = cmbVonPro.Items(i)
                Else
                    Me.cmbVonPro.SelectedIndex = 0
                    selectedDataValue = Me.cmbVonPro.SelectedItem.DataValue
                    While cmbVonProNr.Items(i).DataValue <> selectedDataValue
                        i = i + 1
                    End While

                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
                End If
            End If
        Catch myException As System.Data.SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & myException.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Same as PopulateVonProjekteCode for the Bis pair, but it selects the last item, so the
    ''' default project range spans the whole list. A SQL error leaves the combos as they are, with
    ''' no message.
    ''' </summary>
    Sub PopulateBisProjekteCode()
        Dim sqlStringPro As String

        Try
            sqlStringPro = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlStringPro &= " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = sqlStringPro
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()

            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            '1. Eintrag; entspricht .Text  Eigenschaft.
            If cmbBisPro.Items.Count > 0 Then
                Dim i As Integer
                Dim selectedDataValue As Integer
                i = 0
                If strSortPro = "pronr" Then
                    ' Last item by index; btnOK_Click treats any other Bis position as a
                    ' restricted project range.
                    Me.cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    selectedDataValue = Me.cmbBisProNr.SelectedItem.DataValue
                    While cmbBisPro.Items(i).DataValue <> selectedDataValue
                        i = i + 1
                    End While

                    cmbBisPro.SelectedItem = cmbBisPro.Items(i)
                Else
                    Me.cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    selectedDataValue = Me.cmbBisPro.SelectedItem.DataValue
                    While cmbBisProNr.Items(i).DataValue <> selectedDataValue
                        i = i + 1
                    End While

                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
                End If
            End If
        Catch myException As System.Data.SqlClient.SqlException
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Von, Bis and responsible-person combos with employee short codes for the current
    ''' company, sorted by short code. Only the "MSSQL" branch reads data.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim sqlConnection1 As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection
        Dim sqlCommand1 As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim reader As System.Data.SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString &= " ORDER BY Kurzzeichen"

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = sqlString
                reader = sqlCommand1.ExecuteReader()
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                cmbVerantwortlicher.Items.Clear()
                ' A leading empty entry in cmbVerantwortlicher means "no responsible filter";
                ' btnOK_Click only looks up an ID when SelectedIndex > 0.
                cmbVerantwortlicher.Items.Add("")

                While reader.Read()
                    ' With gEigeneDaten set, only the row whose trimmed short code equals gKurzz
                    ' is added, so all three combos offer just the current user.
                    If gEigeneDaten = True Then
                        If reader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(reader.GetString(0))
                            cmbBisMit.Items.Add(reader.GetString(0))
                            cmbVerantwortlicher.Items.Add(reader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(reader.GetString(0))
                        cmbBisMit.Items.Add(reader.GetString(0))
                        cmbVerantwortlicher.Items.Add(reader.GetString(0))
                    End If
                End While
                reader.Close()
            Catch myException As System.Exception
                MsgBox(myException.Message)
            End Try
            sqlConnection1.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
        ' Von starts at the first employee and Bis at the last, giving the full range; btnOK_Click
        ' compares against exactly these positions to report "Mitarbeiter eingeschränkt".
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
        cmbVerantwortlicher.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists department names for the current company after a leading empty entry, skipping NULL
    ''' names. btnOK_Click filters by department only when the chosen text is non-empty.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        Dim sqlConnection1 As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection
        Dim sqlCommand1 As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim reader As System.Data.SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = sqlString
                reader = sqlCommand1.ExecuteReader()
                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")

                While reader.Read()
                    If Not reader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(reader.GetString(0))
                    End If
                End While
                reader.Close()
            Catch myException As System.Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & myException.Message)
            End Try
            sqlConnection1.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' This local shadows the form-level sqlString, and every query text in this handler is
        ' built in it.
        Dim sqlString As String
        Dim StrKriterien As String
        Dim strEinleitung As String
        Dim strProjektDaten As String
        Dim strPeriode As String
        Dim strSortbegriff As String
        Dim strQuelle As String
        Dim intPendenzArtenId As Integer = 0
        Dim strZeitbereich As String
        Dim intUmbruch As Integer = 0
        Dim intVerantwortlicherId As Integer = 0
        Dim intAbteilungId As Integer = 0

        Cursor.Current = Cursors.AppStarting

        Dim thisCommand1 As New SqlClient.SqlCommand
        Dim thisDataAdapter As New SqlClient.SqlDataAdapter
        Dim thisDataSet1 As New DataSet
        Dim cnAO As New SqlClient.SqlConnection
        Dim rdr As SqlClient.SqlDataReader

        If cbUmbruch.Checked = True Then
            intUmbruch = 1
        Else
            intUmbruch = 0
        End If

        ' Index 0 is the empty entry, so only a real person leads to a VerantwortlicherId filter.
        If cmbVerantwortlicher.SelectedIndex > 0 Then
            intVerantwortlicherId = MitarbeiterIdLesen(cmbVerantwortlicher.Text.Trim)
        End If

        ' One connection, cnAO, serves the employee query, the project query and the main Fill in
        ' turn.
        cnAO.ConnectionString = myConnectionString
        cnAO.Open()

        ' cmbArt starts with an empty entry; the looked-up ID is used further down only when it is
        ' greater than 0.
        If cmbArt.Text.Length > 0 Then
            intPendenzArtenId = PendenzArtenIdLesen(cmbArt.Text)
        End If

        'Mitarbeiter auswählen
        '---------------------
        Dim strMitarbeiterId As String
        Dim thisCommand As New SqlClient.SqlCommand
        StrKriterien = ""
        strZeitbereich = ""
        sqlString = "SELECT MitarbeiterId FROM mMitarbeiter "
        ' The two short codes are compared as strings and passed in ascending order. For example,
        ' Von "XY" and Bis "AB" become @KurzzVon = "AB" and @KurzzBis = "XY". Equal codes take the
        ' Else branch with the same effect.
        If cmbVonMit.Text.Trim < cmbBisMit.Text.Trim Then
            sqlString &= " WHERE Kurzzeichen >= @KurzzVon AND "
            sqlString &= " Kurzzeichen <= @KurzzBis"
            thisCommand.Parameters.AddWithValue("@KurzzVon", cmbVonMit.Text.Trim)
            thisCommand.Parameters.AddWithValue("@KurzzBis", cmbBisMit.Text.Trim)
        Else
            sqlString &= " WHERE Kurzzeichen >= @KurzzVon AND "
            sqlString &= " Kurzzeichen <= @KurzzBis"
            thisCommand.Parameters.AddWithValue("@KurzzVon", cmbBisMit.Text.Trim)
            thisCommand.Parameters.AddWithValue("@KurzzBis", cmbVonMit.Text.Trim)
        End If
        ' The criteria text is based on combo positions, not on the values, so a full range adds
        ' nothing to the header.
        If cmbVonMit.SelectedIndex > 0 Or _
            cmbBisMit.SelectedIndex < (cmbBisMit.Items.Count - 1) Then
            StrKriterien &= "Mitarbeiter eingeschränkt, "
        End If

        Try
            thisCommand.CommandText = sqlString
            thisCommand.Connection = cnAO
            thisCommand.CommandType = CommandType.Text
            rdr = thisCommand.ExecuteReader
            ' Builds a comma-separated ID list for the main query's IN clause: IDs 4, 7 and 9 give
            ' "4,7,9," and Left drops the last comma to leave "4,7,9". With no rows, the string is
            ' empty and Left raises an exception for length -1, so the catch reports the error and
            ' leaves the handler.
            strMitarbeiterId = ""
            While rdr.Read
                If Not rdr.IsDBNull(0) Then
                    strMitarbeiterId &= rdr.GetInt32(0) & ","
                End If
            End While
            strMitarbeiterId = Microsoft.VisualBasic.Left(strMitarbeiterId, strMitarbeiterId.Length - 1)
            thisCommand.Dispose()
            ' The reader must be closed before the next ExecuteReader on cnAO, since a connection
            ' allows only one open reader at a time by default.
            rdr.Close()
        Catch myException As System.Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & myException.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        'Projekte auswählen
        '------------------
        Dim strProjektId As String
        Dim thisCommandProjekte As New SqlClient.SqlCommand

        sqlString = "SELECT ProjekteId FROM mProjekte "
        ' Projects are filtered by number only when numbers are active, the number label is the
        ' blue one, and both number texts are filled; in every other case the code range from
        ' cmbVonPro/cmbBisPro applies. The same condition later chooses "ProjekteNr" as the report
        ' sort.
        If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue _
            And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            sqlString &= " WHERE ProjekteNummer >= @ProVon AND "
            sqlString &= " ProjekteNummer <= @ProBis"
            thisCommandProjekte.Parameters.AddWithValue("@ProVon", cmbVonProNr.Text.Trim)
            thisCommandProjekte.Parameters.AddWithValue("@ProBis", cmbBisProNr.Text.Trim)
        Else
            sqlString &= " WHERE ProjekteCode >= @ProVon AND "
            sqlString &= " ProjekteCode <= @ProBis"
            thisCommandProjekte.Parameters.AddWithValue("@ProVon", cmbVonPro.Text.Trim)
            thisCommandProjekte.Parameters.AddWithValue("@ProBis", cmbBisPro.Text.Trim)
        End If

        ' Like the employee check, this tests positions in the code combos, which the number
        ' combos mirror through DataValue syncing.
        If cmbVonPro.SelectedIndex > 0 Or _
            cmbBisPro.SelectedIndex < (cmbBisPro.Items.Count - 1) Then
            StrKriterien &= "Projekte eingeschränkt, "
        End If
        Try
            thisCommandProjekte.CommandText = sqlString
            thisCommandProjekte.Connection = cnAO
            thisCommandProjekte.CommandType = CommandType.Text
            rdr = thisCommandProjekte.ExecuteReader
            strProjektId = ""
            While rdr.Read
                If Not rdr.IsDBNull(0) Then
                    strProjektId &= rdr.GetInt32(0) & ","
                End If
            End While
            ' Same trailing-comma trim as for the employee IDs; an empty project list also ends in
            ' the catch.
            strProjektId = Microsoft.VisualBasic.Left(strProjektId, strProjektId.Length - 1)
            thisCommandProjekte.Dispose()
            rdr.Close()
        Catch myException As System.Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & myException.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try

        ' The inner join to mPendenzArten keeps only items that have a type, while the left joins
        ' keep items that lack an employee, project or department, with those columns left NULL.
        sqlString = "SELECT L.PendenzenListeId, A.Art, M.Kurzzeichen, P.ProjekteCode, P.ProjekteNummer, " _
            & "L.Prioritaet, L.Bemerkung, L.Jahr, L.FallNr, L.DatumEingang, L.DatumErfassung, " _
            & "L.DatumFrist, L.DatumErledigt, L.Monat1, L.Monat2, L.WiederholungAnzMte, L.AusblendenNachTage, " _
            & "L.UpdatedDate, L.DatumNeu, L.Status, T.AbteilungName, L.ProzentErledigt, " _
            & "L.Kommentar, L.AnzeigeTageVorher, L.gelesen, L.FristIntern, L.Dauer "

        sqlString &= " from mPendenzenListe L inner Join mPendenzArten as A on L.PendenzArtenId = A.PendenzArtenId "
        sqlString &= " left outer join mMitarbeiter M on L.MitarbeiterId = M.MitarbeiterId "
        sqlString &= " left outer join mProjekte P on L.ProjekteId = P.ProjekteId "
        sqlString &= " left outer join mAbteilung T on L.AbteilungId = T.AbteilungId "
        ' Primäre Bedingung: Mitarbeiter, Projekte
        '-----------------------------------------
        sqlString &= " Where L.MitarbeiterId in (" & strMitarbeiterId & ")"
        sqlString &= " And L.ProjekteId in (" & strProjektId & ")"
        ' Only "erledigt" and "offen" add a DatumErledigt condition; the "Alle" and deleted
        ' options leave completion open.
        If rbErledigte.Checked = True Then
            sqlString &= " AND L.DatumErledigt Is Not Null "
            StrKriterien &= "erledigte Pendenzen, "
        ElseIf rbOffene.Checked = True Then
            sqlString &= " AND L.DatumErledigt Is Null "
            StrKriterien &= "offene Pendenzen, "
        End If
        ' The upper bound is moved to the next midnight and compared with <, so the whole Bis day
        ' is included. For example, Bis 31.03 gives @BisDat = 01.04 00:00, which still includes an
        ' entry at 31.03 23:59. The radio button decides whether the creation, change or deadline
        ' date is tested.
        If IsDate(dtpVonDat.Value) = True And IsDate(dtpBisDat.Value) = True Then
            thisCommand1.Parameters.AddWithValue("@VonDat", CDate(dtpVonDat.Value).Date)
            thisCommand1.Parameters.AddWithValue("@BisDat", CDate(dtpBisDat.Value).Date.AddDays(1))
            If rbErfassung.Checked = True Then
                sqlString &= " and (L.DatumNeu >= @VonDat and L.DatumNeu < @BisDat) "
                strZeitbereich = "Zeitbereich Erfassung " & dtpVonDat.Value & " - " & dtpBisDat.Value
            ElseIf rbMutiert.Checked = True Then
                sqlString &= " and (L.UpdatedDate >= @VonDat and L.UpdatedDate < @BisDat) "
                strZeitbereich = "Zeitbereich Änderung " & dtpVonDat.Value & " - " & dtpBisDat.Value
            Else
                sqlString &= " and (L.DatumFrist >= @VonDat and L.DatumFrist < @BisDat) "
                strZeitbereich = "Zeitbereich Pendenz " & dtpVonDat.Value & " - " & dtpBisDat.Value
            End If
        End If
        ' Year and case number filter only when greater than 0, so 0 means "any".
        If uneJahr.Value > 0 Then
            sqlString &= " AND L.Jahr = " & uneJahr.Value
            StrKriterien &= "Jahr=" & uneJahr.Value & ", "
        End If
        If uneFallNr.Value > 0 Then
            sqlString &= " AND L.FallNr = " & uneFallNr.Value
            StrKriterien &= "Fall-Nr.=" & uneFallNr.Value & ", "
        End If
        ' Status '0' is the normal, undeleted state and '1' is deleted; "inkl. gelöschte" adds no
        ' Status condition and so returns both.
        If rbAlleDel.Checked = True Then
            StrKriterien &= "inkl. gelöschte Pendenzen, "
        ElseIf rbNurDel.Checked = True Then
            StrKriterien &= "nur gelöschte Pendenzen, "
            sqlString &= " AND L.Status = '1' "
        Else
            sqlString &= " AND L.Status = '0' "
        End If
        If intPendenzArtenId > 0 Then
            StrKriterien &= cmbArt.Text & ", "
            sqlString &= " AND L.PendenzArtenId = " & " " & intPendenzArtenId
        End If
        ' The Neu column tells repeated ('w') items apart from new ('n') ones; "Alle
        ' Erfassungsarten" adds no condition.
        If rbWiedPend.Checked = True Then
            StrKriterien &= "nur wiederholte Pendenzen, "
            sqlString &= " AND L.Neu = 'w'"
        ElseIf rbNeuPend.Checked = True Then
            StrKriterien &= "nur neue Pendenzen, "
            sqlString &= " AND L.Neu = " & " 'n'"
        End If

        If intVerantwortlicherId > 0 Then
            StrKriterien &= cmbVerantwortlicher.Text & ", "
            sqlString &= " AND L.VerantwortlicherId = " & " " & intVerantwortlicherId
        End If
        ' The department is filtered by the ID that AbteilungIdLesen returns for the chosen name.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            StrKriterien = StrKriterien & "Abteilung = " & cmbAbteilung.Text & ", "
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text)
            sqlString = sqlString & " AND L.AbteilungId =" & intAbteilungId
        End If
        ' Deadline-first or priority-first ordering, with the project code as the final
        ' tie-breaker in both cases.
        If rbSortFrist.Checked = True Then
            sqlString &= " ORDER By L.DatumFrist, L.Prioritaet, P.ProjekteCode "
        Else
            sqlString &= " ORDER By L.Prioritaet, L.DatumFrist, P.ProjekteCode "
        End If
        ' Each criterion was appended with ", ", so the last two characters are cut. For example,
        ' "offene Pendenzen, Fall-Nr.=12, " becomes "offene Pendenzen, Fall-Nr.=12", which is then
        ' prefixed with "Auswahl: ".
        If StrKriterien.Length > 0 Then
            StrKriterien = Microsoft.VisualBasic.Mid(StrKriterien, 1, StrKriterien.Length - 2)
        End If
        If StrKriterien.Trim.Length > 0 Then
            StrKriterien = "Auswahl: " & StrKriterien
        End If

        ' The @VonDat/@BisDat parameters were added to thisCommand1 before its text was complete;
        ' they are used only if the date clause was appended.
        thisCommand1.CommandText = sqlString
        thisCommand1.Connection = cnAO
        thisCommand1.CommandType = CommandType.Text

        Try
            thisDataAdapter.SelectCommand = thisCommand1
            ' The table is named "PendenzenListe" and is the only table in the set, which is why
            ' Tables(0) is checked further down.
            thisDataAdapter.Fill(thisDataSet1, "PendenzenListe")
        Catch myException As System.Exception
            MsgBox("Fehler beim Drucken der Pendenzenliste :" & myException.Message)
            Exit Sub
        End Try
        cnAO.Close()

        'Kopfdaten-----------------------
        strEinleitung = gFirmaName
        strProjektDaten = ""
        strSortbegriff = ""
        strQuelle = ""

        ' The report file is chosen by grouping and detail level: the GM files for employee
        ' grouping, the GP files for project grouping, and the plain files without grouping, each
        ' in a 1 (overview) and a 2 (detail) variant. If neither list button is checked, strQuelle
        ' stays empty.
        If rbMitarbeiter.Checked = True Then
            strSortbegriff = "Mitarbeiter"
            If rbUebersicht.Checked = True Then
                strQuelle = GetAuswertung("aus_pend1GM.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbUebersicht.Text
            ElseIf rbDetail.Checked = True Then
                strQuelle = GetAuswertung("aus_pend2GM.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbDetail.Text
            End If
        ElseIf rbProjekte.Checked = True Then
            strSortbegriff = "Projekte"
            If rbUebersicht.Checked = True Then
                strQuelle = GetAuswertung("aus_pend1GP.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbUebersicht.Text
            ElseIf rbDetail.Checked = True Then
                strQuelle = GetAuswertung("aus_pend2GP.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbDetail.Text
            End If
        Else
            If rbUebersicht.Checked = True Then
                strQuelle = GetAuswertung("aus_pend1.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbUebersicht.Text
            ElseIf rbDetail.Checked = True Then
                strQuelle = GetAuswertung("aus_pend2.rpt")
                strProjektDaten = "Auswertungen-Rapporte-Pendenzenliste-" & rbDetail.Text
            End If
        End If

        ' An empty result stops here, before the report form is created.
        If thisDataSet1.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' The report form receives the data, the report file, three header lines, the page-break
        ' flag and the criteria text through its public members.
        Dim frmPendenzenliste As New frmAusPendListeRpt
        frmPendenzenliste.Text = "Auswertung: " & strQuelle
        frmPendenzenliste.DsAuswertung = thisDataSet1
        frmPendenzenliste.strBericht = strQuelle
        frmPendenzenliste.strZeile1 = strEinleitung
        frmPendenzenliste.strZeile2 = strProjektDaten
        frmPendenzenliste.strZeile3 = strZeitbereich
        frmPendenzenliste.intUmbruch = intUmbruch
        frmPendenzenliste.strKriterien = StrKriterien

        If rbMitarbeiter.Checked = True Then
            strSortbegriff = "Mitarbeiter"
        ElseIf rbProjekte.Checked = True Then
            ' Uses the same number-mode test as the project query, so the report sorts by project
            ' number exactly when the query filtered by it.
            If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue _
                And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                strSortbegriff = "ProjekteNr"
            Else
                strSortbegriff = "Projekte"
            End If
        Else
            frmPendenzenliste.strSort = "keine"
        End If
        frmPendenzenliste.strSort = strSortbegriff

        If cbMitBeschreibung.Checked = True Then
            frmPendenzenliste.intMitBeschreibung = 1
        Else
            frmPendenzenliste.intMitBeschreibung = 0
        End If
        If cbMitBemerkungen.Checked = True Then
            frmPendenzenliste.intMitBemerkungen = 1
        Else
            frmPendenzenliste.intMitBemerkungen = 0
        End If

        ' Both paths call Drucken with bolDirekt set accordingly; only the non-direct path shows
        ' the report form afterwards.
        If cbDirekt.Checked = True Then
            'Direkt
            frmPendenzenliste.bolDirekt = True
            frmPendenzenliste.Drucken()
        Else
            frmPendenzenliste.bolDirekt = False
            frmPendenzenliste.Drucken()
            Cursor.Current = Cursors.Default
            frmPendenzenliste.Show()
        End If
        thisDataAdapter.Dispose()
        thisCommand1.Dispose()
        cnAO.Close()
    End Sub

    ''' <summary>
    ''' Fills the printer combo and selects gDruckerSIEMI; an empty global is first set to the
    ''' system default printer taken from a new PrintDocument.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim j As Integer
        Dim i As Integer
        Dim strPrinterName As String

        Dim pd As New Printing.PrintDocument()

        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = pd.PrinterSettings.PrinterName
        End If

        ComboInstalledPrinters.Items.Clear()
        j = Printing.PrinterSettings.InstalledPrinters.Count - 1

        For i = 0 To j
            strPrinterName = Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(strPrinterName)
            If strPrinterName = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next i
        ' If the remembered printer is no longer installed, the global falls back to the default
        ' printer and the list is rebuilt. If even that name does not match, the first installed
        ' printer is selected.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = pd.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            j = Printing.PrinterSettings.InstalledPrinters.Count - 1

            For i = 0 To j
                strPrinterName = Printing.PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(strPrinterName)
                If strPrinterName = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next i
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each selection writes the chosen printer name back to the global gDruckerSIEMI.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Syncing only while the combo has focus keeps programmatic selection changes from bouncing
    ''' between the partner combos; it also requires intLastField to be 2.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused = True And intLastField = 2 Then
            setVonProjekteNummerItem()
        End If
    End Sub

    ''' <summary>
    ''' 3 and 103 are the two TabIndex values Load and the label clicks give cmbVonProNr, so the
    ''' sync works in both project modes.
    ''' </summary>
    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused = True And (intLastField = 3 Or intLastField = 103) Then
            setVonProjekteCodeItem()
        End If
    End Sub

    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused = True Then
            setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused = True Then
            setbisProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Both date pickers record their TabIndex on leaving, which the click handlers compare
    ''' against.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave, dtpVonDat.Leave
        intLastField = sender.TabIndex
    End Sub

    ''' <summary>
    ''' Clicking the grey code label switches to code mode: it turns this label blue, moves the
    ''' number combos out of the normal tab order and refills the Von combos from the first code.
    ''' Clicking the label that is already blue does nothing.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonPro.Click
        If lblVonPro.ForeColor = SystemColors.ControlText Then
            lblVonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 103
            cmbBisProNr.TabIndex = 105
            strSortPro = "pro"
            intLastField = sender.TabIndex
            cmbVonPro.SelectedIndex = 0
            PopulateVonProjekteCode()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of lblVonPro_Click for number mode, moving the number combos back to tab positions 3
    ''' and 5; only the Von pair is refilled.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblVonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 3
            cmbBisProNr.TabIndex = 5
            strSortPro = "pronr"
            intLastField = sender.TabIndex
            cmbVonProNr.SelectedIndex = 0
            PopulateVonProjekteCode()
        End If
    End Sub

    ''' <summary>
    ''' Relies on late binding through sender: it selects the whole text so that typing replaces it,
    ''' and records the control as the last field.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, _
    cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode

        sender.SelectionStart = 0 'Put the insertion point at the start of the edit area. 
        sender.SelectionLength = sender.Text.Length 'Provide visual feedback as to which items are selected. 
        intLastField = sender.TabIndex
    End Sub

    ''' <summary>
    ''' Empty text resets to the first project and typed text that matches no item keeps focus here;
    ''' a valid choice has its text normalised to the item's DisplayText. The number combo is synced
    ''' afterwards in every case.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbVonPro.SelectedIndex = 0
                Me.cmbVonPro.Focus()
            End If
        ElseIf cmbVonPro.SelectedIndex < 0 Then
            MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbVonPro.Focus()
        Else
            cmbVonPro.Text = cmbVonPro.Items.Item(cmbVonPro.SelectedIndex).DisplayText
            cmbVonPro.Refresh()
        End If
        setVonProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty or unknown Bis text falls back to the Von combo's index, giving a one-project range.
    ''' </summary>
    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                Me.cmbBisPro.Focus()
            End If
        ElseIf cmbBisPro.SelectedIndex < 0 Then
            MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Me.cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Me.cmbBisPro.Focus()
        Else
            cmbBisPro.Text = cmbBisPro.Items.Item(cmbBisPro.SelectedIndex).DisplayText
            cmbBisPro.Refresh()
        End If
        setBisProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Typed text that matches no item keeps focus. An empty combo with no selection falls back to
    ''' the first number item, if there is one, and the code combo is then synced to the result.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbVonProNr.Focus()
            Else
                cmbVonProNr.Text = cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
                Me.cmbVonProNr.Focus()
            Else
                cmbVonProNr.Text = cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        setVonProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same checks for the Bis number combo; an empty one with no selection falls back to the last
    ''' item, and an unknown number falls back to the Von number's index.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
                Me.cmbBisProNr.Focus()
            Else
                cmbBisProNr.Text = cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
                Me.cmbBisProNr.Focus()
            Else
                cmbBisProNr.Text = cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
        setVonProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text resets to the first employee; unlike the project combos, an unknown code only
    ''' shows a message and does not pull focus back.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbVonMit.SelectedIndex = 0
            End If
        ElseIf cmbVonMit.SelectedIndex < 0 Then
            MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbVonMit.Text = cmbVonMit.Items.Item(cmbVonMit.SelectedIndex).DisplayText
            cmbVonMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty Bis employee falls back to the Von selection's index.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                Me.cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        ElseIf cmbBisMit.SelectedIndex < 0 Then
            MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbBisMit.Text = cmbBisMit.Items.Item(cmbBisMit.SelectedIndex).DisplayText
            cmbBisMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Empty text rebuilds the list, which reselects the remembered or default printer; an unknown
    ''' name keeps focus on the combo.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
        ElseIf ComboInstalledPrinters.SelectedIndex < 0 Then
            If ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Beep()
                ComboInstalledPrinters.Focus()
            End If
        Else
            ComboInstalledPrinters.Text = ComboInstalledPrinters.Items.Item(ComboInstalledPrinters.SelectedIndex).DisplayText
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The date text is treated as segments of two, two and four characters starting at positions
    ''' 0, 3 and 6, with separators at 2 and 5; entering selects the first segment.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An unreadable date resets to the start of the business year and keeps focus.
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
    ''' Left at the start wraps to the last segment and Right at position 10 wraps to the first. Any
    ''' other key advances the selection once a segment is typed: the caret at 2 after a digit jumps
    ''' to segment 3..4, and at 5 to the year at 6.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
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

    ''' <summary>
    ''' Only the first click after arriving from another field snaps the selection to the clicked
    ''' segment; for example, a click at position 4 selects characters 3 and 4. Setting intLastField
    ''' afterwards lets later clicks place the caret freely.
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

    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An unreadable Bis date resets to today and keeps focus.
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
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the Bis date.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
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

    ''' <summary>
    ''' Same first-click segment snapping as dtpVonDat_MouseClick, for the Bis date.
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
    ''' Selects the whole value of the year and case-number editors so that a new number replaces
    ''' it.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneFallNr.Enter, uneJahr.Enter
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Lists only active types (Status '0'), sorted by name, after an empty entry that means "any
    ''' type".
    ''' </summary>
    Private Sub PopulatePendenzArten()
        Dim sqlConnection1 As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection
        Dim sqlCommand1 As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand
        Dim reader As System.Data.SqlClient.SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT Art from mPendenzArten where "
            sqlString &= " Status='0'"
            sqlString &= " ORDER BY Art"

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = sqlString
                reader = sqlCommand1.ExecuteReader()
                cmbArt.Items.Clear()
                cmbArt.Items.Add("")

                While reader.Read()
                    cmbArt.Items.Add(reader.GetString(0))
                End While
                reader.Close()
            Catch myException As System.Exception
                MsgBox(myException.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConnection1.Close()
            sqlConnection1.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Selects the code item whose DataValue equals the selected number item's; without a
    ''' selection, focus returns to the number combo so the user picks one.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) = True Then
            Dim selectedDataValue As Integer
            selectedDataValue = Me.cmbVonProNr.SelectedItem.DataValue
            Dim i As Integer = 0
            While cmbVonPro.Items(i).DataValue <> selectedDataValue
                i = i + 1
            End While

            cmbVonPro.SelectedItem = cmbVonPro.Items(i)
        Else
            Me.cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction: selects the number item matching the selected code item's DataValue, or
    ''' refocuses the code combo when nothing is selected.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) = True Then
            Dim selectedDataValue As Integer
            selectedDataValue = Me.cmbVonPro.SelectedItem.DataValue
            Dim i As Integer = 0
            While cmbVonProNr.Items(i).DataValue <> selectedDataValue
                i = i + 1
            End While

            cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
        Else
            Me.cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Bis counterpart of setVonProjekteCodeItem, following the Bis number combo.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) = True Then
            Dim selectedDataValue As Integer
            selectedDataValue = Me.cmbBisProNr.SelectedItem.DataValue
            Dim i As Integer = 0
            While cmbBisPro.Items(i).DataValue <> selectedDataValue
                i = i + 1
            End While

            cmbBisPro.SelectedItem = cmbBisPro.Items(i)
        Else
            Me.cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Bis counterpart of setVonProjekteNummerItem, following the Bis code combo.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) = True Then
            Dim selectedDataValue As Integer
            selectedDataValue = Me.cmbBisPro.SelectedItem.DataValue
            Dim i As Integer = 0
            While cmbBisProNr.Items(i).DataValue <> selectedDataValue
                i = i + 1
            End While

            cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
        Else
            Me.cmbBisPro.Focus()
        End If
    End Sub

    Private Sub rbUebersicht_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUebersicht.CheckedChanged

    End Sub

    ''' <summary>
    ''' The page-break option only applies to grouped lists, so it is hidden when no grouping is
    ''' chosen; its state still reaches the report as intUmbruch.
    ''' </summary>
    Private Sub rbKeine_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbKeine.CheckedChanged
        If rbKeine.Checked = True Then
            cbUmbruch.Visible = False
        Else
            cbUmbruch.Visible = True
        End If
    End Sub
End Class
