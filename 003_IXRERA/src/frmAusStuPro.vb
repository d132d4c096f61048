''' <summary>
''' Collects the filter settings for an hours report on projects and turns them into a dataset that
''' it hands to a report form. The settings are a project range by code or by number, a department,
''' an employee range, a date range, a report kind, an optional year value, project and address
''' groups, and a printer. Load restores the last choices from the current user's registry and then
''' fills the combos; Closing writes the choices back. btnOK_Click narrows the projects step by step
''' to a comma-separated id list, then fills table "StuKontrPro" from one joined query and passes it
''' with header texts to frmAusStuProRpt. Each project code combo is paired with a number combo
''' bound to the same dataset, and the pair is kept in step by matching DataValue. strSortPro and
''' the blue label color together mark which of the two keys is active.
''' </summary>
Public Class frmAusStuPro
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Shared SQL text for the populate and group-reading methods; each of them overwrites it
    ''' before use, so it carries nothing from one call to the next.
    ''' </summary>
    Private sqlString As String
    Private strProGru As String  'Code von Projektgruppen
    Private strAdrGru As String  'Code von Adressgruppen
    ''' <summary>
    ''' TabIndex of the control left most recently. The date MouseClick handlers compare it with
    ''' their own TabIndex so that segment selection runs only on the first click after arriving,
    ''' and then set it to their own index.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Either "pro" (code drives selection) or "pronr" (number drives selection). It is read from
    ''' and saved to the registry, read by the populate methods and passed to the report as strSort.
    ''' </summary>
    Dim strSortPro As String

#End Region

    ''' <summary>
    ''' Order matters: strSortPro must be settled from the registry before PopulateVonProjekteCode
    ''' and PopulateBisProjekteCode run, because both read it to decide which combo of each pair
    ''' gets the first or last entry.
    ''' </summary>
    Private Sub frmAusStuPro_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateInstalledPrintersCombo()

        ' The default date range runs from the start of the fiscal year held in the global up to
        ' today.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        'Abstimmung Registrierung
        If funcRegistry("CurrentUser", "AuswertungenStundenkontrolleProjekte", "Leistungen", "IXRERA") = True Then
            Dim RegKey As Microsoft.Win32.RegistryKey
            Dim i As Short
            RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStundenkontrolleProjekte", True)
            ' From here on, any runtime error in Load, including a Nothing RegKey on the next
            ' line, jumps to Keine_Group_Reg and continues with the default choices. The handler
            ' stays active for the rest of the procedure.
            On Error GoTo Keine_Group_Reg
            ' The stored value 1–5 matches the radio buttons in the same order that Closing uses.
            ' If the value is missing, GetValue returns Nothing, which becomes 0 in the Short, so
            ' no case matches and the radio buttons keep their designer state.
            i = RegKey.GetValue("Leistungen")
            Select Case i
                Case 1
                    rbAlle.Checked = True
                Case 2
                    rbOffene.Checked = True
                Case 3
                    rbFakturierte.Checked = True
                Case 4
                    rbAufgaben.Checked = True
                Case 5
                    rbBudget.Checked = True
            End Select
            ' Invoice-date filtering is used only together with invoiced reports. Checking
            ' cbFakDat also fires cbFakDat_CheckedChanged, which selects rbFakturierte anyway.
            If RegKey.GetValue("NachFakturaDatum") = 1 Then
                cbFakDat.Checked = True
                rbFakturierte.Checked = True
            Else
                cbFakDat.Checked = False
            End If
            ' "pro" is the fallback when no SortPro value exists yet.
            strSortPro = RegKey.GetValue("SortPro", "pro")
            RegKey = Nothing
            ' Skips the default block below, which is reached only when the registry check fails
            ' or when an error occurs.
            GoTo LastDate
        End If
Keine_Group_Reg:
        rbAlle.Checked = True
        cbFakDat.Checked = False
        strSortPro = "pro"
LastDate:

        'RapportZusatz
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If

        ' Without active project numbers the number combos are hidden, so code ordering is forced
        ' before the combos are filled.
        If gProjektNrAktiv = False Then strSortPro = "pro"
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateAbteilungen()
        PopulateMitarbeiter()

        'Labels und Toolstips mit Parametern aufbauen
        Me.Text = "Auswertungen - Stundenkontrolle - " & gProjektBezeichnungMZ
        lblvonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblvonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        lblAbteilung.Text = "Abteilung " & gProjektBezeichnungMZ
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")

        'Namen einsetzen und falls nicht aktiviert ausblenden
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

        ' The blue label marks the active key. btnOK_Click checks lblvonProNr.ForeColor, not
        ' strSortPro, to choose between number and code filtering, so the color and strSortPro
        ' have to stay in step.
        If strSortPro = "pronr" Then
            lblvonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblvonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If
    End Sub

    Private Sub frmAusStuPro_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Maps the radio buttons to the same codes 1–5 that Load reads. If no button is checked,
        ' the stored value is 0 and Load will then leave the buttons unchanged.
        Dim intLeistungen As Integer

        If rbAlle.Checked = True Then
            intLeistungen = 1
        ElseIf rbOffene.Checked = True Then
            intLeistungen = 2
        ElseIf rbFakturierte.Checked = True Then
            intLeistungen = 3
        ElseIf rbAufgaben.Checked = True Then
            intLeistungen = 4
        ElseIf rbBudget.Checked = True Then
            intLeistungen = 5
        End If

        Dim RegKey As Microsoft.Win32.RegistryKey
        ' The key is opened writable, not created, so it has to exist already for SetValue to
        ' work.
        RegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenStundenkontrolleProjekte", True)
        RegKey.SetValue("Leistungen", intLeistungen)
        If cbFakDat.Checked = True Then
            RegKey.SetValue("NachFakturaDatum", 1)
        Else
            RegKey.SetValue("NachFakturaDatum", 0)
        End If
        ' Saves the key as it stands after Load, which may have forced "pro".
        RegKey.SetValue("SortPro", strSortPro)
        RegKey = Nothing
    End Sub
#Region "Populate Controls"
    ''' <summary>
    ''' Loads all projects of the current firm into DsVonProjekt1 and binds both from-combos to it.
    ''' It then selects the first entry of the driving combo (the number combo for "pronr",
    ''' otherwise the code combo) and moves the partner combo to the row with the same DataValue.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()
        Try
            Dim strSQL As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL &= " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQL
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            ' Clearing first means a reload replaces the rows instead of appending duplicates.
            DsVonProjekt1.Clear()
            ' Datareader schliessen
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)

            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1
            ' The item order of the two combos is not assumed to match, so the partner is found by
            ' DataValue and not by index. For example, if the first number item has DataValue 17
            ' and the code combo lists that row fourth, the loop stops at i = 3.
            If cmbVonPro.Items.Count > 0 Then
                Dim i As Integer = 0
                Dim k As Integer
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    k = cmbVonProNr.SelectedItem.DataValue
                    ' The loop has no upper bound. It relies on both combos being bound to the
                    ' same dataset so that the key is always present in the partner.
                    Do While cmbVonPro.Items(i).DataValue <> k
                        i = i + 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(i)
                Else
                    cmbVonPro.SelectedIndex = 0
                    k = cmbVonPro.SelectedItem.DataValue
                    Do While cmbVonProNr.Items(i).DataValue <> k
                        i = i + 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
                End If
            End If

        Catch ex As System.Data.SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors PopulateVonProjekteCode for the to-combos, but selects the last entry of the driving
    ''' combo, so the default range spans every project.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()
        Try
            Dim strSQL As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL &= " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = strSQL
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            ' Datareader schliessen
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1
            If cmbBisPro.Items.Count > 0 Then
                Dim i As Integer = 0
                Dim k As Integer
                If strSortPro = "pronr" Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    k = cmbBisProNr.SelectedItem.DataValue
                    Do While cmbBisPro.Items(i).DataValue <> k
                        i = i + 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(i)
                Else
                    cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    k = cmbBisPro.SelectedItem.DataValue
                    Do While cmbBisProNr.Items(i).DataValue <> k
                        i = i + 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
                End If
            End If

        Catch ex As System.Data.SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the department combo for MSSQL; the Pervasive branch does nothing, which leaves the
    ''' combo empty. The leading blank entry stands for no department filter, because btnOK_Click
    ''' adds the department condition only when the text is not blank.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection()
            Dim myCommand As New SqlClient.SqlCommand()
            Dim myReader As SqlClient.SqlDataReader
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlString
                myReader = myCommand.ExecuteReader()
                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")
                Do While myReader.Read()
                    ' Null department names are skipped, so the combo holds only real names after
                    ' the blank entry.
                    If Not myReader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Fills both employee combos with the same abbreviations, sorted, so that the first and last
    ''' entries span the whole range used by the inclusive &gt;= / &lt;= filter in btnOK_Click. With
    ''' gEigeneDaten set, only rows whose trimmed abbreviation equals gKurzz are added, which limits
    ''' the range to the current user.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection()
            Dim myCommand As New SqlClient.SqlCommand()
            Dim myReader As SqlClient.SqlDataReader
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            sqlString &= " ORDER BY Kurzzeichen"
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = sqlString
                myReader = myCommand.ExecuteReader()
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                Do While myReader.Read()
                    If gEigeneDaten = True Then
                        If myReader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(myReader.GetString(0))
                            cmbBisMit.Items.Add(myReader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(myReader.GetString(0))
                        cmbBisMit.Items.Add(myReader.GetString(0))
                    End If
                Loop
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
        ' Preselecting the first and last entries makes the default range cover every listed
        ' employee; with a single entry both combos point to it.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
    End Sub
#End Region
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Close raises Closing, so the current choices are saved to the registry on this path as
        ' well.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and runs the report. It opens one connection for the whole method, and every early
    ''' exit closes it. The steps are: project range and department give an id list; if groups are
    ''' listed, that list is narrowed by report kind, project groups and address groups; finally the
    ''' report rows are queried with employee, kind, date and year filters.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim strReportName As String 'Pfad und Name des Berichtes
        Dim strTitel As String 'Kopftitel
        Dim strKategorie As String  'Kopftext (wird alternativ auch als Sortierkriteriums-Text verwendet)
        Dim strFirmaKategorie As String 'Firmenname mit Kategorie
        Dim strZeitbereich As String 'Anzeige des Zeitbereiches für die Selektion
        Dim strKriterien As String   'Anzeige der Kriterien für die Selektion
        Dim myAdapter As New SqlClient.SqlDataAdapter() 'Den Adapter bereitstellen
        Dim myDataset As New DataSet()                  'Das Dataset bereitstellen
        Dim myConnection As New SqlClient.SqlConnection() 'Die Verbindung bereitstellen
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Dim myCommand As SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim strSQL As String
        Dim strProjekte As String
        Dim strSQLProjekte As String
        Dim strVonPro As String
        Dim strBisPro As String

        strKriterien = ""

        'Projektselektion über Projectcodes
        strSQL = "SELECT ProjekteId FROM mProjekte "
        ' The number range is used only when the number label is active (blue) and both number
        ' combos have text. In every other case the code range is used. The same condition decides
        ' the ORDER BY further down.
        If lblvonProNr.ForeColor = System.Drawing.Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strSQL = strSQL & " WHERE ProjekteNummer >= @VonPro AND "
            strSQL = strSQL & " ProjekteNummer <= @BisPro"
            strVonPro = cmbVonProNr.Text.Trim
            strBisPro = cmbBisProNr.Text.Trim
        Else
            strSQL = strSQL & " WHERE ProjekteCode >= @VonPro AND "
            strSQL = strSQL & " ProjekteCode <= @BisPro"
            strVonPro = cmbVonPro.Text.Trim
            strBisPro = cmbBisPro.Text.Trim
        End If
        ' The "restricted" note looks only at the indices of the code combos, meaning a first item
        ' that is not index 0 or a last item that is not the final index. The partner sync keeps
        ' the number combos on the same rows.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> (cmbBisPro.Items.Count - 1) Then
            If strKriterien.Length > 0 Then
                strKriterien &= ", Projektauswahl eingeschränkt"
            Else
                strKriterien &= "Auswahl: Projektauswahl eingeschränkt"
            End If
        End If

        'Selektion der Projekte über Abteilungen
        Dim intAbteilungId As Integer
        ' A blank department means no filter. Otherwise the name is turned into an id and ANDed
        ' onto the range condition.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            intAbteilungId = AbteilungIdLesen(cmbAbteilung.Text)
            strSQL &= " AND AbteilungId =" & intAbteilungId
            If strKriterien.Length > 0 Then
                strKriterien &= ", Abteilung = " & cmbAbteilung.Text
            Else
                strKriterien = "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        End If

        Try
            myCommand = New SqlClient.SqlCommand(strSQL, myConnection)
            ' The range bounds go in as VarChar(50) parameters, whichever key is active.
            myCommand.Parameters.Add("@VonPro", SqlDbType.VarChar, 50).Value = strVonPro
            myCommand.Parameters.Add("@BisPro", SqlDbType.VarChar, 50).Value = strBisPro
            myReader = myCommand.ExecuteReader()
            strProjekte = ""
            Do While myReader.Read()
                If Not myReader.IsDBNull(0) Then
                    ' Builds a comma list of ids; for example, rows 3, 7 and 12 give "3,7,12,",
                    ' and the trailing comma is removed below.
                    strProjekte &= myReader.GetInt32(0) & ","
                End If
            Loop
            If strProjekte.Length > 0 Then
                strProjekte = Microsoft.VisualBasic.Left(strProjekte, strProjekte.Length - 1)
            Else
                ' No project in the range: the method stops before any further query, after
                ' closing the reader and connection.
                MsgBox("Keine Projekte vorhanden")
                myReader.Close()
                myConnection.Close()
                Exit Sub
            End If
            myCommand.Dispose()
            myReader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
            myConnection.Close()
            Exit Sub
        End Try


        'Projektselektion anhand der Projektgruppen und Adressgruppen
        Dim strArchive As String

        ' The group path runs only when at least one project or address group is listed. Otherwise
        ' the range list from above is used unchanged.
        If lbProjektgruppen.Items.Count > 0 Or lbAdressgruppen.Items.Count > 0 Then

            'Rapporte aussortieren
            strArchive = ""
            ' Report kind codes, used the same way as in the main query: rbAlle takes FakturenArt
            ' '0' or '1', rbOffene '0', rbFakturierte '1', rbAufgaben '8' and rbBudget '9'.
            If rbAlle.Checked = True Then
                strArchive = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0' or FakturenArt = '1')"
            ElseIf rbOffene.Checked = True Then
                strArchive = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '0')"
            ElseIf rbFakturierte.Checked = True Then
                strArchive = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '1')"
            ElseIf rbAufgaben.Checked = True Then
                strArchive = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '8')"
            ElseIf rbBudget.Checked = True Then
                strArchive = "Select Distinct ProjekteId from mRapporte Where (FakturenArt = '9')"
            End If

            'FakturaZeitbereich
            If cbFakDat.Checked = True Then
                strSQL = strSQL & " and (FakturenDatum >= '" & dtpVonDat.Value & "' and FakturenDatum <= '" & dtpBisDat.Value & "') "
            Else
                strSQL = strSQL & " and (RapporteDatum >= '" & dtpVonDat.Value & "' and RapporteDatum <= '" & dtpBisDat.Value & "') "
            End If

            'Erweiterung mit Projekte
            strArchive = strArchive & " and ProjekteId in (" & strProjekte & ")"

            Try
                myCommand = New SqlClient.SqlCommand(strArchive, myConnection)
                myReader = myCommand.ExecuteReader()
                strSQLProjekte = ""
                Do While myReader.Read()
                    If Not myReader.IsDBNull(0) Then
                        strSQLProjekte &= myReader.GetInt32(0) & ","
                    End If
                Loop
                ' An empty result leaves strSQLProjekte empty. The group steps below then do
                ' nothing, and the empty check after them ends the method.
                If strSQLProjekte.Length > 0 Then
                    strSQLProjekte = Microsoft.VisualBasic.Left(strSQLProjekte, strSQLProjekte.Length - 1)
                End If
                myCommand.Dispose()
                myReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Projekteauswahl: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung!")
                myConnection.Close()
                Exit Sub
            End Try

            ' Project groups are applied only when some are listed and candidates remain.
            If lbProjektgruppen.Items.Count > 0 And strSQLProjekte.Length > 0 Then
                'Verarbeitung der Projekt-Gruppen
                strArchive = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strSQLProjekte & ")"

                myCommand = New SqlClient.SqlCommand(strArchive, myConnection)
                myReader = myCommand.ExecuteReader()

                Dim intProjektId() As Integer
                Dim strProjektGruppen() As String
                Dim intGruppenZ As Integer
                Dim strGruppenSelektion As String 'Sind die Definition der ausgewählten Gruppen

                ' The arrays grow by one slot after each row, so they always end with an extra
                ' trailing slot. For example, three rows give length 4, with id 0 and a Nothing
                ' group string in the last slot, and GruppenText receives them like that.
                ReDim Preserve intProjektId(0)
                ReDim Preserve strProjektGruppen(0)
                Do While myReader.Read()
                    intProjektId(intGruppenZ) = myReader("ProjekteId")
                    ' Convert.ToString turns a DBNull group value into an empty string instead of
                    ' throwing.
                    strProjektGruppen(intGruppenZ) = Convert.ToString(myReader("ProjekteGruppen"))
                    intGruppenZ += 1
                    ReDim Preserve intProjektId(intGruppenZ)
                    ReDim Preserve strProjektGruppen(intGruppenZ)
                Loop
                myCommand.Dispose()
                myReader.Close()

                ' The selection string is the 40-character template built from the listbox.
                ' GruppenText's result replaces the candidate list and is used as an id list in
                ' the IN clauses below.
                strGruppenSelektion = ProjektGruppenZuString()
                If Not (intProjektId Is Nothing) And Not (strProjektGruppen Is Nothing) And strGruppenSelektion <> Nothing Then
                    strSQLProjekte = GruppenText(intProjektId, strProjektGruppen, strGruppenSelektion)
                End If
            End If

            ' Reads the group string of each address that owns a remaining candidate project, so
            ' the address groups can filter projects through their address.
            If strSQLProjekte.Trim.Length > 0 And lbAdressgruppen.Items.Count > 0 Then
                'Selektion der Projekten anhand der Adressen-Gruppen
                strArchive = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & strSQLProjekte & ")"

                myCommand = New SqlClient.SqlCommand(strArchive, myConnection)
                myReader = myCommand.ExecuteReader()

                Dim intAdressenId() As Integer
                Dim strAdressenGruppen() As String
                Dim intAZ As Integer
                Dim strAdrSelektion As String 'Sind die Definition der ausgewählten Gruppen
                Dim strAdrProSQL As String

                ReDim Preserve intAdressenId(0)
                ReDim Preserve strAdressenGruppen(0)
                Do While myReader.Read()
                    intAdressenId(intAZ) = myReader.GetInt32(0)
                    strAdressenGruppen(intAZ) = myReader.GetString(1)
                    intAZ += 1
                    ReDim Preserve intAdressenId(intAZ)
                    ReDim Preserve strAdressenGruppen(intAZ)
                Loop
                myCommand.Dispose()
                myReader.Close()

                ' The result of GruppenText here is used as a list of AdressenId values, not
                ' project ids.
                strAdrSelektion = AdressGruppenZuString() 'Zuerst Selektionsstring formatieren
                strAdrProSQL = ""
                If Not (intAdressenId Is Nothing) And Not (strAdressenGruppen Is Nothing) And strAdrSelektion <> Nothing Then
                    strAdrProSQL = GruppenText(intAdressenId, strAdressenGruppen, strAdrSelektion)
                End If

                'Falls eine Adressselektion erfolgte, nun die Projektselektion anpassen
                If strAdrProSQL.Trim.Length > 0 Then
                    Dim strAdrProjekte As String = ""
                    strArchive = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & strSQLProjekte & ") and AdressenId in (" & strAdrProSQL & ")"

                    myCommand = New SqlClient.SqlCommand(strArchive, myConnection)
                    myReader = myCommand.ExecuteReader()
                    Do While myReader.Read()
                        strAdrProjekte &= myReader.GetInt32(0) & ","
                    Loop
                    If strAdrProjekte.Length > 0 Then
                        strAdrProjekte = Microsoft.VisualBasic.Left(strAdrProjekte, strAdrProjekte.Length - 1)
                    End If
                    myCommand.Dispose()
                    myReader.Close()

                    ' This can become empty when no candidate project belongs to a matching
                    ' address; the check below then stops the method.
                    strSQLProjekte = strAdrProjekte
                Else
                    MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Hinweis!")
                    myConnection.Close()
                    Exit Sub
                End If
            End If
        Else
            strSQLProjekte = strProjekte
        End If

        ' An empty project list means there is nothing to report, so the method ends without
        ' running the main query.
        If strSQLProjekte.Trim = "" Or IsNothing(strSQLProjekte) Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Hinweis!")
            myConnection.Close()
            Exit Sub
        End If

        ' The main query joins each report row with its project, service and employee. These
        ' columns are what the report form receives in table "StuKontrPro".
        strSQL = "SELECT mLeistungen.LeistungenCode, mRapporte.RapporteDatum, "
        strSQL &= "mRapporte.Anzahl, mRapporte.FakturenArt, mRapporte.LeistungenFaktor, mRapporte.FakturenDatum, "
        strSQL &= "mProjekte.ProjekteId, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mRapporte.RapporteId, mMitarbeiter.Kurzzeichen "
        strSQL &= "FROM  ((mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId)  "
        strSQL &= "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) "
        strSQL &= "INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId "
        strSQL &= "WHERE mRapporte.ProjekteId "
        If Not strSQLProjekte Is Nothing Then
            strSQL = strSQL & "in (" & strSQLProjekte & ") " 'Liste der berücksichtigten Projekte
        Else
            strSQL = strSQL & "= 0 " 'Keine Projekte vorhanden, also leere Liste
        End If

        'In die Rapporte dürfen nun nur die zu druckenden Projekte
        'Selektionskriterien aufbauen
        'Mitarbeiterbereich
        strSQL = strSQL & " and (mMitarbeiter.Kurzzeichen >= @VonMit and mMitarbeiter.Kurzzeichen <= @BisMit) "

        'LeistungsArt
        If rbAlle.Checked = True Then
            strSQL = strSQL & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strKategorie = " (Rapporte)"
        ElseIf rbOffene.Checked = True Then
            strSQL = strSQL & " and mRapporte.FakturenArt = '0'"
            strKategorie = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            strSQL = strSQL & " and mRapporte.FakturenArt = '1'"
            strKategorie = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then
            strSQL = strSQL & " and mRapporte.FakturenArt = '8'"
            strKategorie = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then
            strSQL = strSQL & " and mRapporte.FakturenArt = '9'"
            strKategorie = " (Budget)"
        Else
            strSQL = strSQL & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strKategorie = " (Rapporte)"
        End If

        'FakturaZeitbereich
        If cbFakDat.Checked = True Then
            ' The dates go to the server as typed parameters (@VonDat, @BisDat added below), so
            ' the date format setting does not matter. Both ends are inclusive.
            strSQL = strSQL & " and (mRapporte.FakturenDatum >= @VonDat and mRapporte.FakturenDatum <= @BisDat) "
            ' The criteria text shows an invoice-date range only as a note; the date values
            ' themselves appear in strZeitbereich.
            If strKriterien.Length > 0 Then
                strKriterien &= ", Zeitbereich nach Fakturadatum"
            Else
                strKriterien &= "Auswahl: Zeitbereich nach Fakturadatum"
            End If
        Else
            strSQL = strSQL & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
        End If

        'Zusatz
        If txtRapZusatz.Text.Trim.Length > 0 Then
            strSQL = strSQL & " and mRapporte.Jahr = @Jahr"
            If strKriterien.Length > 0 Then
                strKriterien &= ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            Else
                strKriterien = "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            End If
        End If

        ' Uses the same test as the range choice, so the rows are ordered by the key the user
        ' filtered on.
        If lblvonProNr.ForeColor = System.Drawing.Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strSQL = strSQL & " Order By mProjekte.ProjekteNummer"
        Else
            strSQL = strSQL & " Order By mProjekte.ProjekteCode"
        End If

        'Zuerst die Werte in den Adapter kopieren
        Dim myCommandAuswert As New SqlClient.SqlCommand()
        myCommandAuswert.CommandText = strSQL
        myCommandAuswert.Connection = myConnection
        myCommandAuswert.CommandType = CommandType.Text
        ' Trimmed combo texts are passed as VarChar(50), so typed text that matches no list entry
        ' still acts as a range bound.
        myCommandAuswert.Parameters.Add("@VonMit", SqlDbType.VarChar, 50).Value = cmbVonMit.Text.Trim
        myCommandAuswert.Parameters.Add("@BisMit", SqlDbType.VarChar, 50).Value = cmbBisMit.Text.Trim
        myCommandAuswert.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = dtpVonDat.Value
        myCommandAuswert.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = dtpBisDat.Value
        If txtRapZusatz.Text.Trim.Length > 0 Then
            myCommandAuswert.Parameters.Add("@Jahr", SqlDbType.VarChar, 50).Value = txtRapZusatz.Text.Trim
        End If
        Try
            myAdapter.SelectCommand = myCommandAuswert
            ' The table is named "StuKontrPro"; the empty check below reads it as Tables(0).
            myAdapter.Fill(myDataset, "StuKontrPro")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            myConnection.Close()
            Exit Sub
        End Try
        ' The connection is closed here, so the empty-data exit further down needs no close of its
        ' own.
        myConnection.Close()

        'Aufbereiten Mitarbeiterbereich
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> (cmbBisMit.Items.Count - 1) Then
            If strKriterien.Length > 0 Then
                strKriterien &= ", Mitarbeiterauswahl eingeschränkt"
            Else
                strKriterien &= "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        'Kopftitel
        If rbAlle.Checked = True Then
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (Rapporte)"
        ElseIf rbOffene.Checked = True Then
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (Budget)"
        Else
            strTitel = "Auswertungen-Stundenkontrolle-Projekte"
            strKategorie = " (Rapporte)"
        End If

        'Kopfkategorie
        strFirmaKategorie = gFirmaName & strKategorie

        ' The period text uses VB's date-to-string conversion, so its form follows the current
        ' culture.
        strZeitbereich = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        'Titel définieren
        strReportName = GetAuswertung("aus_st2.rpt")
        Dim strFakDat As String
        ' The invoice-date choice is handed to the report as the string "1" or "0".
        If cbFakDat.Checked = True Then
            strFakDat = "1"
        Else
            strFakDat = "0"
        End If

        ' A query that returns no rows ends here with a message, and no report form is created.
        If myDataset.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' The report form gets the dataset, the three header lines, the criteria text and the sort
        ' key before Drucken is called. bolDirekt is set before Drucken in both branches; only the
        ' non-direct branch also resets the cursor and shows the form.
        Dim myReport As New frmAusStuProRpt()
        myReport.Text = "Auswertung: " & strReportName
        myReport.DsAuswertung = myDataset
        myReport.strBericht = strReportName
        myReport.strZeile1 = strFirmaKategorie
        myReport.strZeile2 = strTitel
        myReport.strZeile3 = strZeitbereich
        myReport.strFakDat = strFakDat
        myReport.strKriterien = strKriterien 'Selektionskriterien-Text
        myReport.strSort = strSortPro

        If cbDirekt.Checked = True Then
            myReport.bolDirekt = True
            myReport.Drucken()
        Else
            myReport.bolDirekt = False
            myReport.Drucken()
            Cursor.Current = System.Windows.Forms.Cursors.Default
            myReport.Show()
        End If

        'Objekte zerstören
        myAdapter.Dispose()
        myCommandAuswert.Dispose()
        myConnection.Close()


    End Sub

    'Aufruf der Projekt-Gruppen-Maske
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        ' Converts the listed groups to the 40-character position string and passes it to the
        ' group dialog. Only on OK does the returned string replace strProGru and reload the
        ' listbox, so Cancel leaves the list as it was.
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strProGru = ProjektGruppenZuString()

        Dim objProGru As New frmProjektGruppen()
        objProGru.strPProGru = strProGru
        Cursor.Current = System.Windows.Forms.Cursors.Default
        If objProGru.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            strProGru = objProGru.strPProGru
            ProjektGruppenLesen(strProGru)
            lbProjektgruppen.Refresh()
        End If

    End Sub

    'Lesen der Liste der Projekt-Gruppen in die Listbox
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        ' Reloads the project group listbox from a 40-character group string; only the MSSQL
        ' branch does anything.
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection()
            Dim myCommand As New SqlClient.SqlCommand()
            Dim myReader As SqlClient.SqlDataReader
            Dim strGruSQL As String
            Dim sTemp As String

            strGruSQL = ""

            ' An empty string is replaced by the 40-dot template before
            ' ModuleTools.ProjektGruppenReturn turns it into the code list for the IN clause, so
            ' the test that follows is always true.
            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If

            If strProjektGruppen <> "" Then
                strGruSQL = ModuleTools.ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            ' If the string yields no codes, the listbox is cleared instead of queried.
            If strGruSQL <> "" Then

                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                sqlString &= "FirmaID = " & gFirma & " and Code In (" & strGruSQL & ") Order By Code"

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()

                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = sqlString
                    myReader = myCommand.ExecuteReader()

                    ' Each listbox entry has the form "Code<TAB>Description".
                    ' ProjektGruppenZuString and ProjektGruppenAnzeige depend on that layout: the
                    ' first two characters give a position, the third a character, and the
                    ' description starts at character 5.
                    lbProjektgruppen.Items.Clear()

                    Do While myReader.Read()
                        sTemp = myReader.GetString(1)
                        sTemp &= vbTab
                        sTemp &= myReader.GetString(2)
                        lbProjektgruppen.Items.Add(sTemp)
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                myConnection.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the 40-character group string from the listbox. Every entry writes its third
    ''' character into the template at the position given by its first two characters, which keeps
    ''' the length at 40. For example, entry "05A&lt;TAB&gt;…" gives Left(template, 4) &amp; "A"
    ''' &amp; Right(template, 35), which places "A" at position 5.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        'In Listbox wird bei 1 Projekt-Gruppe angefangen
        'Zuerst String aufbereiten
        Dim z As Integer
        Dim strProjektGruppen As String
        Dim iPosNum As Integer
        Dim strPNum As String


        'Zur Initialisierung den Standard-Inhalt des Strings in die Variable laden
        strProjektGruppen = "........................................"
        iPosNum = 0
        strPNum = ""

        For z = 0 To lbProjektgruppen.Items.Count - 1
            ' A blank entry does not reset iPosNum and strPNum, so it rewrites the character from
            ' the entry before it.
            If Not lbProjektgruppen.Items(z) = "" Then
                iPosNum = Microsoft.VisualBasic.Left(lbProjektgruppen.Items(z), 2)
                strPNum = Mid(lbProjektgruppen.Items(z), 3, 1)
            End If
            strProjektGruppen = Microsoft.VisualBasic.Left(strProjektGruppen, iPosNum - 1) & strPNum & Microsoft.VisualBasic.Right(strProjektGruppen, 40 - iPosNum)
        Next z
        ProjektGruppenZuString = strProjektGruppen
    End Function
    ''' <summary>
    ''' Builds the 40-character address group string from lbAdressgruppen with the same position and
    ''' character rule as ProjektGruppenZuString.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        'Zuerst String aufbereiten
        Dim z As Integer
        Dim strAdressGruppen As String
        Dim iPosNum As Integer
        Dim strPNum As String

        'Zur Initialisierung den Standard-Inhalt des Strings in die Variable laden
        strAdressGruppen = "........................................"
        iPosNum = 0
        strPNum = ""

        For z = 0 To lbAdressgruppen.Items.Count - 1
            If Not lbAdressgruppen.Items(z) = "" Then
                iPosNum = Microsoft.VisualBasic.Left(lbAdressgruppen.Items(z), 2)
                strPNum = Mid(lbAdressgruppen.Items(z), 3, 1)
            End If
            strAdressGruppen = Microsoft.VisualBasic.Left(strAdressGruppen, iPosNum - 1) & strPNum & Microsoft.VisualBasic.Right(strAdressGruppen, 40 - iPosNum)
        Next z
        AdressGruppenZuString = strAdressGruppen
    End Function

    'Lesen der Liste der Adress-Gruppen in die Listbox
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        ' Mirrors ProjektGruppenLesen for address groups, reading mAdressenGruppen. It also uses
        ' ModuleTools.ProjektGruppenReturn to turn the position string into codes.
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection()
            Dim myCommand As New SqlClient.SqlCommand()
            Dim myReader As SqlClient.SqlDataReader
            Dim strGruSQL As String
            Dim sTemp As String

            strGruSQL = ""

            If strAdressGruppen = "" Then
                strAdressGruppen = "........................................"
            End If

            If strAdressGruppen <> "" Then
                strGruSQL = ModuleTools.ProjektGruppenReturn(strAdressGruppen.Trim)
            End If

            If strGruSQL <> "" Then

                sqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                sqlString &= "FirmaID = " & gFirma & " and Code In (" & strGruSQL & ") Order By Code"

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()

                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = sqlString
                    myReader = myCommand.ExecuteReader()

                    lbAdressgruppen.Items.Clear()

                    Do While myReader.Read()
                        sTemp = myReader.GetString(1)
                        sTemp &= vbTab
                        sTemp &= myReader.GetString(2)
                        lbAdressgruppen.Items.Add(sTemp)
                    Loop
                    myReader.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                myConnection.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    'Aufruf der Adress-Gruppen-Maske

    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        ' Works like btnProGru_Click for address groups. The dialog also receives an empty search
        ' key, and its string is read back only on OK.
        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        strAdrGru = AdressGruppenZuString()

        Dim objAdrGru As New frmAdressgruppen()
        objAdrGru.strPAdrgru = strAdrGru
        objAdrGru.strPSuchschluessel = ""
        Cursor.Current = System.Windows.Forms.Cursors.Default
        If objAdrGru.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            strAdrGru = objAdrGru.strPAdrgru
            AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Builds display text from the address group entries. Each entry loses its first four
    ''' characters, meaning the code and the tab for a three-character code. For example,
    ''' "05A&lt;TAB&gt;Kunden" (10 characters) gives Mid(…, 5, 6) = "Kunden". Entries are joined
    ''' with " / " after the prefix "Adressgruppe(n): ", and an empty list gives "".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        'Liste der Adress-Gruppen in Variable darstellen
        'In Listbox wird bei 1 Projekt-Gruppe angefangen
        Dim z As Integer
        Dim strAdrGru As String

        strAdrGru = ""
        If lbAdressgruppen.Items.Count > 0 Then
            Dim strTNum As String
            'Zur Initialisierung den Standard-Inhalt des Strings in die Variable laden
            For z = 0 To lbAdressgruppen.Items.Count - 1
                strTNum = lbAdressgruppen.Items(z)
                If strAdrGru.Length > 0 Then
                    strAdrGru = strAdrGru & " / " & Mid(strTNum, 5, strTNum.Length - 4)
                Else
                    strAdrGru = strAdrGru & "Adressgruppe(n): " & Mid(strTNum, 5, strTNum.Length - 4)
                End If
            Next z
        End If
        AdressGruppenAnzeige = strAdrGru
    End Function

    ''' <summary>
    ''' Same as AdressGruppenAnzeige for project groups, with the prefix "Projektgruppe(n): ".
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String
        'Liste der Projekt-Gruppen in Variable darstellen
        'In Listbox wird bei 1 Projekt-Gruppe angefangen
        Dim z As Integer
        Dim strProGru As String

        strProGru = ""
        If lbProjektgruppen.Items.Count > 0 Then
            Dim strTNum As String
            'Zur Initialisierung den Standard-Inhalt des Strings in die Variable laden
            For z = 0 To lbProjektgruppen.Items.Count - 1
                strTNum = lbProjektgruppen.Items(z)
                If strProGru.Length > 0 Then
                    strProGru = strProGru & " / " & Mid(strTNum, 5, strTNum.Length - 4)
                Else
                    strProGru = strProGru & "Projektgruppe(n): " & Mid(strTNum, 5, strTNum.Length - 4)
                End If
            Next z
        End If
        ProjektGruppenAnzeige = strProGru
    End Function

    Private Sub cmbVonPro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
    End Sub

    ''' <summary>
    ''' Invoice-date filtering selects the invoiced kind. The handlers for the all, open, task and
    ''' budget kinds clear this box again, so the box can stay checked only together with
    ''' rbFakturierte.
    ''' </summary>
    Private Sub cbFakDat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFakDat.CheckedChanged
        If cbFakDat.Checked = True Then
            rbFakturierte.Checked = True
        End If
    End Sub
    Private Sub rbAlle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAlle.CheckedChanged
        If rbAlle.Checked = True Then
            cbFakDat.Checked = False
        End If
    End Sub
    Private Sub rbOffene_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOffene.CheckedChanged
        If rbOffene.Checked = True Then
            cbFakDat.Checked = False
        End If
    End Sub
    Private Sub rbAufgaben_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAufgaben.CheckedChanged
        If rbAufgaben.Checked = True Then
            cbFakDat.Checked = False
        End If
    End Sub

    Private Sub rbBudget_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBudget.CheckedChanged
        If rbBudget.Checked = True Then
            cbFakDat.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the printer combo and selects the printer named in gDruckerSIEMI. If that global is
    ''' empty, the default printer of a new PrintDocument is used. If the stored name is not
    ''' installed, a second pass falls back to the default printer, and if that is not found either,
    ''' to the first entry.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        Dim i As Integer
        Dim sDrucker As String
        Dim myPrintDocument As System.Drawing.Printing.PrintDocument
        myPrintDocument = New System.Drawing.Printing.PrintDocument
        If gDruckerSIEMI = "" Then gDruckerSIEMI = myPrintDocument.PrinterSettings.PrinterName

        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            sDrucker = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(sDrucker)
            If sDrucker = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next i

        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = myPrintDocument.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()

            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                sDrucker = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(sDrucker)
                If sDrucker = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next i
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the global printer name in step with the combo.
    ''' ComboInstalledPrinters_SelectionChanged below does the same on the same event.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.Enter
        ' sender is late-bound, so this works for any control with a SelectAll member; here it is
        ' only the year field.
        sender.SelectAll()
    End Sub
    ''' <summary>
    ''' Makes the code the active key. It acts only while this label still has the ControlText
    ''' color, i.e. while it is not already active. It moves the number combos out of the early tab
    ''' order and sets strSortPro to "pro", which is saved on Closing.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblvonPro.Click
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            lblvonPro.ForeColor = Color.Blue
            lblvonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 103
            cmbBisProNr.TabIndex = 104
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Makes the number the active key, the reverse of lblVonPro_Click. The blue color is what
    ''' btnOK_Click reads to filter and sort by number.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblvonProNr.Click
        If lblvonProNr.ForeColor = SystemColors.ControlText Then
            lblvonProNr.ForeColor = Color.Blue
            lblvonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 3
            cmbBisProNr.TabIndex = 4
            strSortPro = "pronr"
            cmbVonProNr.Focus()
        End If
    End Sub
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        ' Syncing only while this combo has focus stops a loop. When a set… method changes the
        ' partner's SelectedItem, the partner is not focused, so its own handler does nothing.
        If cmbVonPro.Focused = True Then
            Call setVonProjekteNummerItem()
        End If
    End Sub
    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused = True Then
            Call setVonProjekteCodeItem()
        End If
    End Sub
    Private Sub cmbBisPro_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused = True Then
            Call setBisProjekteNummerItem()
        End If
    End Sub
    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused = True Then
            Call setbisProjekteCodeItem()
        End If
    End Sub
    Private Sub ComboInstalledPrinters_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub on_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbFakDat.Leave, cbDirekt.Leave, GroupBox2.Leave, txtRapZusatz.Leave
        ' Records the control just left, for the date MouseClick handlers.
        intLastField = sender.tabindex
    End Sub
#Region "Leave und KeyUp Events"
    ''' <summary>
    ''' Checks the from-code on leaving. Empty text resets both combos to the first entry and
    ''' returns focus. Text that matches no item gives a message and returns focus. A match
    ''' normalizes the text and copies the index to the number combo. setVonProjekteNummerItem then
    ''' corrects the partner by DataValue in case the two orders differ.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
                cmbVonProNr.SelectedIndex = 0
                cmbVonPro.Focus()
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.Focus()
            Else   'Gültig
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
                cmbVonProNr.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        End If
        Call setVonProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty to-code falls back to the from-code's index, giving a one-project
                ' range.
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
                cmbBisPro.Focus()
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
                cmbBisPro.Focus()
            Else   'Gültig
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
                cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
            End If
        End If
        Call setBisProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same checks for the from-number. When the text is empty and nothing is selected, it falls
    ''' back to the first entry if the list has one. setVonProjekteCodeItem then aligns the code
    ''' combo by DataValue.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonProNr.Focus()
            Else   'Gültig
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
                cmbVonProNr.Refresh()
            End If

        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                    cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
                End If
                cmbVonProNr.Focus()
            Else   'Gültig
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
                cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
            End If
        End If

        Call setVonProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same checks for the to-number. Unmatched text falls back to the from-number's index, while
    ''' empty text falls back to the last entry, which restores the full range.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
                cmbBisProNr.Focus()
            Else   'Gültig
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
                cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
            End If
        Else

            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
                cmbBisProNr.Focus()
            Else   'Gültig
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
                cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
            End If
        End If
        Call setbisProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' A blank department is accepted as no filter. Text that matches no entry gives a message, a
    ''' beep and returns focus. A match is normalized to the entry's display text.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbAbteilung.Focus()
                End If
            Else   'ComboBox-Eintrag hat übereinstimmung mit Suchstring
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        ' Empty printer text rebuilds the list and reselects the stored or default printer.
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            ComboInstalledPrinters.Items.Clear()
            Call PopulateInstalledPrintersCombo()
        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    ComboInstalledPrinters.Focus()
                End If
            Else   'ComboBox-Eintrag hat übereinstimmung mit Suchstring
                ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        ' These selection offsets assume a ten-character date mask with segments of two, two and
        ' four characters at offsets 0, 3 and 6. Entering selects the first segment.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' A value that is not a date is reset to the fiscal-year start, and focus returns to the
        ' field.
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        ' Left at offset 0 wraps to the last segment, and Right at offset 10 wraps to the first.
        ' Any other key moves on after typing: with the caret at 2 or 5, the next segment is
        ' selected if the segment just typed starts with a digit.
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
        Else 'Neue Logik ab 030410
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

    'WICHTIG!
    '
    'Dieser Event liefert Probleme, wenn die Eigenschaft "clickbehavior" des UltraMarkedEditors auf "OnEnter" gesetzt wird!
    'Dann wird versucht, ein "SelectionLength" mit der Länge von 0 zu setzen, was einen Fehler liefern kann.
    'Deshalb sollte als Standard "clickbehavior" bei "neuen" Datum-FormFeldern "OnFocus" gewählt werden!
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick

        ' Only on the first click after arriving from another control, the selection snaps to the
        ' segment holding the caret: offsets 0–2 select the first segment, 3–4 the second and 5 or
        ' more the four-character segment. Setting intLastField afterwards lets later clicks place
        ' the caret freely.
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
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        ' A value that is not a date is reset to today, and focus returns to the field.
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
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else  'Neue Logik ab 030410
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
    'Siehe Bemerkungen unter Von-Datum (dtpVonDatum_MouseClick)
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        ' Same first-click segment snapping as dtpVonDat_MouseClick.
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
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode
        ' sender is late-bound; entering edit mode in any of the listed controls selects its whole
        ' text, so typing replaces it.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub
    ''' <summary>
    ''' An unmatched from-employee only produces a message, and focus is not returned. btnOK_Click
    ''' still uses the typed text as the lower bound.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        'Code in Vonmitarbeiter muss gefunden sein
        If cmbVonMit.SelectedIndex < 0 Then
            MsgBox("Von Mitarbeiter nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText 'ComboBox mit selektierten Eintrag füllen
            cmbVonMit.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Same as cmbVonMit_Leave for the upper employee bound.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        'Code in Bismitarbeiter muss gefunden sein
        If cmbBisMit.SelectedIndex < 0 Then
            MsgBox("Bis Mitarbeiter nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText 'ComboBox mit selektierten Eintrag füllen
            cmbBisMit.Refresh()
        End If
    End Sub
#Region "Alternative Sortierung"
    ''' <summary>
    ''' Moves the code combo to the row whose DataValue equals the selected number's. Without a
    ''' selection, focus goes back to the number combo. The search assumes the key exists in both
    ''' combos, as both are bound to the same dataset.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            Dim i As Integer = 0
            Dim k As Integer

            k = cmbVonProNr.SelectedItem.DataValue
            Do While cmbVonPro.Items(i).DataValue <> k
                i = i + 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(i)


        Else
            cmbVonProNr.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Reverse of setVonProjekteCodeItem: moves the number combo to the row matching the selected
    ''' code's DataValue, and returns focus to the code combo when nothing is selected.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim i As Integer = 0
            Dim k As Integer
            k = cmbVonPro.SelectedItem.DataValue
            Do While cmbVonProNr.Items(i).DataValue <> k
                i = i + 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)

        Else
            cmbVonPro.Focus()
        End If
    End Sub
    ''' <summary>
    ''' To-side counterpart of setVonProjekteCodeItem, aligning cmbBisPro with the selected
    ''' to-number.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then

            Dim i As Integer = 0
            Dim k As Integer
            k = cmbBisProNr.SelectedItem.DataValue
            Do While cmbBisPro.Items(i).DataValue <> k
                i = i + 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(i)


        Else
            cmbBisProNr.Focus()
        End If
    End Sub
    ''' <summary>
    ''' To-side counterpart of setVonProjekteNummerItem, aligning cmbBisProNr with the selected
    ''' to-code.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim i As Integer = 0
            Dim k As Integer
            k = cmbBisPro.SelectedItem.DataValue
            Do While cmbBisProNr.Items(i).DataValue <> k
                i = i + 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)

        Else
            cmbBisPro.Focus()
        End If
    End Sub
#End Region
#End Region
End Class
