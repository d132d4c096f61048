' Runs the project time-report evaluations: the user picks ranges of projects (by code or by
' number), employees, service codes and dates, plus department, responsible person, invoicing
' state and list layout, and the dialog builds one SQL query and hands the result to a report
' window. Load restores the last choices from the current user's registry, fills every picker from
' the database and marks the active project sort mode. Closing writes the choices back. The paired
' project pickers are kept in step by the set…Item helpers, and btnOK_Click turns each range into
' an ID list that feeds the final query.
Imports Microsoft.Win32
Imports Infragistics.Win
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing


''' <summary>
''' This dialog runs the project time-report evaluations. The filter choices are stored per user
''' under HKCU Software\IXRERA\AuswertungenRapporteProjekte on closing and restored on loading.
''' </summary>
Public Class frmAusRapPro1
    ''' <summary>
    ''' Shared scratch buffer for the SQL text of the Populate methods and ProjektGruppenLesen; each
    ''' of them overwrites it before use.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Set during Load: the department of the current user when gStatus is 4, otherwise 0.
    ''' </summary>
    Dim intAbteilungId As Integer
    ''' <summary>
    ''' TabIndex of the control most recently left; the date editors' MouseClick handlers compare
    ''' against it to tell the first click after entering a field from later clicks.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Project group string last handed to or read from the group dialog; btnOK_Click overwrites it
    ''' with the readable group text for the report header.
    ''' </summary>
    Dim strProGru As String
    ''' <summary>
    ''' Active project sort mode, either "pro" (by project code) or "pronr" (by project number); it
    ''' is persisted in the registry and decides which picker leads when the lists are filled.
    ''' </summary>
    Dim strSortPro As String

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Order matters here: the registry values, including strSortPro, must be restored before
    ''' PopulateVonProjekteCode and PopulateBisProjekteCode run, because those read strSortPro to
    ''' decide which picker gets the first selection.
    ''' </summary>
    Private Sub frmAusRapPro1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateInstalledPrintersCombo()

        ' The list-type captions include the lead currency so the user can see which amounts the
        ' "with amount" variants show.
        rbOhneBetr.Text = "Rapport ohne " & gLeitWaehrung
        rbmitBetr.Text = "Rapport mit " & gLeitWaehrung
        rbMandohneBetr.text = "Mandantenliste ohne " & gLeitWaehrung
        rbMandmitBetr.text = "Mandantenliste mit " & gLeitWaehrung

        ' The default date range runs from the start of the business year up to today.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        ' The extra report field (its caption comes from gRapportZusatz) is shown only when
        ' gRapportJahr is positive; btnOK_Click adds a Jahr filter only when this text box holds
        ' text.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If

        ' Restores the saved filter choices when funcRegistry returns True for the Liste value
        ' under this key; otherwise, and on any error while reading, the Else branch sets the
        ' defaults.
        If funcRegistry("CurrentUser", "AuswertungenRapporteProjekte", "Liste", "IXRERA") = True Then
            Dim SubKey As RegistryKey
            Dim iVal As Short

            'Die gewünschten Werte aus der Registry holen
            SubKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteProjekte", True)
            ' Any runtime error from here on, such as a missing value that cannot be converted to
            ' Short, jumps to L0 inside the Else branch, so the form falls back to the defaults
            ' instead of failing.
            On Error GoTo L0

            ' The numbers 1 to 6 match the order Closing uses when it writes Liste; a value
            ' outside that range leaves the radio buttons as the designer set them.
            iVal = SubKey.GetValue("Liste")
            Select Case iVal
                Case 1
                    rbOhneBetr.Checked = True
                Case 2
                    rbmitBetr.Checked = True
                Case 3
                    rbMandohneBetr.Checked = True
                Case 4
                    rbMandmitBetr.Checked = True
                Case 5
                    rbUeMit.Checked = True
                Case 6
                    rbmitFakNr.Checked = True
            End Select

            iVal = SubKey.GetValue("Leistungen")
            Select Case iVal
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

            iVal = SubKey.GetValue("Gruppe")
            Select Case iVal
                Case 1
                    rbGruppeKeine.Checked = True
                Case 2
                    rbGruppeMit.Checked = True
                Case 3
                    rbGruppeLst.Checked = True
            End Select

            ' The check boxes are stored as 1 or 0, and only 1 turns them on.
            If SubKey.GetValue("ohneBarauslagen") = 1 Then
                cbohneBar.Checked = True
            Else
                cbohneBar.Checked = False
            End If

            If SubKey.GetValue("ohneNV") = 1 Then
                cbohneNV.Checked = True
            Else
                cbohneNV.Checked = False
            End If

            iVal = SubKey.GetValue("DetailQuer")
            If iVal = 1 Then
                cbDetailQuer.Checked = True
            Else
                cbDetailQuer.Checked = False
            End If

            ' When the value is missing, the sort mode defaults to "pro".
            strSortPro = SubKey.GetValue("SortPro", "pro")


            SubKey.Close()
            SubKey = Nothing
        Else
' Error target of the On Error statement above as well as the ordinary no-registry path; both end
' with the same default selection.
L0:
            rbOhneBetr.Checked = True
            rbAlle.Checked = True
            rbGruppeKeine.Checked = True
            cbohneBar.Checked = False
            cbohneNV.Checked = False
            cbDetailQuer.Checked = False
            strSortPro = "pro"
        End If

        ' gStatus 4 looks up the department of the logged-in user through
        ' AbteilungIdLesenMitarbeiter; every other status uses 0.
        If gStatus = 4 Then
            intAbteilungId = AbteilungIdLesenMitarbeiter(gUserId)
        Else
            intAbteilungId = 0
        End If

        ' Fills the project, employee, service-code and department pickers; each Populate method
        ' opens and closes its own database access.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateMitarbeiter()
        PopulateLeistungen()
        PopulateAbteilungen()

        Me.Text = "Auswertungen - Rapporte - " & gProjektBezeichnungMZ

        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblBisPro.Text = "bis " & gProjektBezeichnungEZ

        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."

        ' With project numbers active, the number pickers join the tab order right after the
        ' project pickers; otherwise they are hidden, moved to tab positions 102 and 103, and the
        ' sort mode is forced to "pro".
        If gProjektNrAktiv = True Then
            Me.cmbVonProNr.TabIndex = 2
            Me.cmbBisProNr.TabIndex = 3

            Me.lblVonProNr.Visible = True
            Me.cmbVonProNr.Visible = True
            Me.lblBisProNr.Visible = True
            Me.cmbBisProNr.Visible = True

        Else
            Me.cmbVonProNr.TabIndex = 102
            Me.cmbBisProNr.TabIndex = 103

            Me.lblVonProNr.Visible = False
            Me.cmbVonProNr.Visible = False
            Me.lblBisProNr.Visible = False
            Me.cmbBisProNr.Visible = False

            strSortPro = "pro"
        End If

        ' The blue label marks the active sort mode; btnOK_Click checks lblVonProNr for blue to
        ' decide whether to filter by project number or by project code.
        If strSortPro = "pronr" Then
            Me.lblVonProNr.ForeColor = System.Drawing.Color.Blue
            cmbVonProNr.Focus()
        Else
            Me.lblVonPro.ForeColor = System.Drawing.Color.Blue
            cmbVonPro.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Stores the current choices under HKCU\Software\IXRERA\AuswertungenRapporteProjekte with the
    ''' same numbering that Load reads. When no radio button of a group is checked, its value stays
    ''' 0, which Load does not map to any button.
    ''' </summary>
    Private Sub frmAusRapPro1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim iVal As Integer
        Dim iVal1 As Integer

        ' Maps the checked list type to 1 to 6; this order must stay in line with the Select Case
        ' in Load.
        If rbOhneBetr.Checked = True Then
            iVal = 1
        ElseIf rbmitBetr.Checked = True Then
            iVal = 2
        ElseIf rbMandohneBetr.Checked = True Then
            iVal = 3
        ElseIf rbMandmitBetr.Checked = True Then
            iVal = 4
        ElseIf rbUeMit.Checked = True Then
            iVal = 5
        ElseIf rbmitFakNr.Checked = True Then
            iVal = 6
        End If

        If rbAlle.Checked = True Then
            iVal1 = 1
        ElseIf rbOffene.Checked = True Then
            iVal1 = 2
        ElseIf rbFakturierte.Checked = True Then
            iVal1 = 3
        ElseIf rbAufgaben.Checked = True Then
            iVal1 = 4
        ElseIf rbBudget.Checked = True Then
            iVal1 = 5
        End If

        Dim inValGruppe As Integer
        If rbGruppeKeine.Checked Then
            inValGruppe = 1
        ElseIf rbGruppeMit.Checked Then
            inValGruppe = 2
        ElseIf rbGruppeLst.Checked Then
            inValGruppe = 3
        End If


        ' OpenSubKey with True opens the key for writing; it returns Nothing if the key does not
        ' exist.
        Dim SubKey As RegistryKey
        SubKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteProjekte", True)
        SubKey.SetValue("Liste", iVal)
        SubKey.SetValue("Leistungen", iVal1)
        SubKey.SetValue("Gruppe", inValGruppe)

        If cbohneBar.Checked = True Then
            SubKey.SetValue("ohneBarauslagen", 1)
        Else
            SubKey.SetValue("ohneBarauslagen", 0)
        End If

        If cbohneNV.Checked = True Then
            SubKey.SetValue("ohneNV", 1)
        Else
            SubKey.SetValue("ohneNV", 0)
        End If

        If cbDetailQuer.Checked = True Then
            SubKey.SetValue("DetailQuer", 1)
        Else
            SubKey.SetValue("DetailQuer", 0)
        End If

        ' Persists the sort mode so the next Load puts focus on the same project picker.
        SubKey.SetValue("SortPro", strSortPro)

        SubKey.Close()
        SubKey = Nothing

    End Sub

    ''' <summary>
    ''' Loads every project of the current firm into DsVonProjekt1, which both the code picker and
    ''' the number picker of the "from" side are bound to, and selects the first entry of the
    ''' leading picker and the matching entry in the other one.
    ''' </summary>
    Sub PopulateVonProjekteCode()
        Dim SqlSelect As String

        Try
            SqlSelect = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE FirmaId= " & gFirma

            ' The explicit open is needed only for the ExecuteReader call below; the reader result
            ' is discarded and the connection closed again before Fill.
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            ' The DataSet is cleared before refilling so repeated calls do not add duplicate rows.
            SqlDataAdapter1.SelectCommand.CommandText = SqlSelect
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()

            ' Fill opens the adapter's connection itself when it is closed and closes it
            ' afterwards.
            SqlDataAdapter1.Fill(DsVonProjekt1)

            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1


            ' With no projects the pickers stay empty, and no selection or matching is attempted.
            If cmbVonPro.Items.Count > 0 Then
                Dim intIndex As Integer = 0
                Dim intId As Integer

                If strSortPro = "pronr" Then
                    Me.cmbVonProNr.SelectedIndex = 0

                    intId = cmbVonProNr.SelectedItem.DataValue

                    ' Both pickers share one data source, so the loop walks the code picker until
                    ' it finds the item whose DataValue equals the one selected in the number
                    ' picker. It relies on that item existing.
                    Do While cmbVonPro.Items(intIndex).DataValue <> intId
                        intIndex = intIndex + 1
                    Loop

                    cmbVonPro.SelectedItem = cmbVonPro.Items(intIndex)
                Else
                    Me.cmbVonPro.SelectedIndex = 0

                    intId = cmbVonPro.SelectedItem.DataValue

                    Do While cmbVonProNr.Items(intIndex).DataValue <> intId
                        intIndex = intIndex + 1
                    Loop

                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(intIndex)
                End If
            End If

        Catch ex As SqlClient.SqlException
            ' A SQL failure is reported and the pickers keep whatever state they had.
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Same as PopulateVonProjekteCode for the "to" side, filled into DsBisProjekt1 by the
    ''' identical query, which lets the Von handlers copy selection indexes across; SQL errors are
    ''' caught and not reported.
    ''' </summary>
    Sub PopulateBisProjekteCode()
        Dim SqlSelect As String

        Try
            SqlSelect = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE FirmaId= " & gFirma

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = SqlSelect
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            ' Fill uses the adapter's connection on its own, independent of the ExecuteReader call
            ' above.
            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1


            ' On load the "to" side starts at the first project as well; only the SelectionChanged
            ' and Leave handlers move it elsewhere.
            If cmbBisPro.Items.Count > 0 Then
                Dim intIndex As Integer = 0
                Dim intId As Integer

                If strSortPro = "pronr" Then
                    Me.cmbBisProNr.SelectedIndex = 0

                    intId = cmbBisProNr.SelectedItem.DataValue

                    Do While cmbBisPro.Items(intIndex).DataValue <> intId
                        intIndex = intIndex + 1
                    Loop

                    cmbBisPro.SelectedItem = cmbBisPro.Items(intIndex)
                Else
                    Me.cmbBisPro.SelectedIndex = 0

                    intId = cmbBisPro.SelectedItem.DataValue

                    Do While cmbBisProNr.Items(intIndex).DataValue <> intId
                        intIndex = intIndex + 1
                    Loop

                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(intIndex)
                End If


            End If

        Catch ex As SqlClient.SqlException

        End Try

    End Sub

    ''' <summary>
    ''' Fills both service-code pickers with entries of the form "code - description", sorted by
    ''' code. btnOK_Click later reads the first six characters of each entry back as the numeric
    ''' code, so the display format here and that parsing must stay in step.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim LeistungenCode As String
        Dim Zaehler As Integer = 0
        Dim sqlConn1 As SqlConnection = New SqlConnection()
        Dim sqlCmd1 As SqlCommand = New SqlCommand()
        Dim sqlCmd2 As SqlCommand = New SqlCommand()
        Dim sqlRead1 As SqlDataReader

        ' Only the MSSQL path fills the lists; for Pervasive they stay empty.
        If myDatabase = "MSSQL" Then

            sqlConn1.ConnectionString = myConnectionString
            sqlConn1.Open()
            sqlCmd1.Connection = sqlConn1
            sqlCmd1.CommandText = sqlString

            ' **********************************************************************
            '             Connection zur Datenhaltung erstellen
            '       und aus dieser die Daten in das DataSet einlesen
            ' **********************************************************************

            sqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma & ""
            sqlString = sqlString & " ORDER BY LeistungenCode asc"

            Try
                sqlCmd2.Connection = sqlConn1
                sqlCmd2.CommandText = sqlString
                sqlRead1 = sqlCmd2.ExecuteReader
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()

                ' Example: code 400100 with description "Spesen" becomes "400100 - Spesen"; a NULL
                ' code is shown as "000000 - ".
                While sqlRead1.Read
                    ' Column 0 is read with GetInt32, so LeistungenCode must be an int column.
                    If sqlRead1.IsDBNull(0) Then
                        LeistungenCode = "000000" & " - "
                    Else
                        LeistungenCode = sqlRead1.GetInt32(0) & " - "
                    End If

                    If Not sqlRead1.IsDBNull(1) Then
                        LeistungenCode = LeistungenCode & sqlRead1.GetString(1)
                    End If

                    ' Services without a non-blank description are left out of both lists and are
                    ' not counted in Zaehler.
                    If Not sqlRead1.IsDBNull(1) AndAlso sqlRead1.GetString(1).Trim.Length > 0 Then            ' Leistungen ohne Bezeichnung müssen ausgeschlossen werden
                        cmbVonLst.Items.Add(LeistungenCode)
                        cmbBisLst.Items.Add(LeistungenCode)
                        Zaehler += 1
                    End If
                End While
                sqlRead1.Close()
            Catch myException As System.Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & myException.Message)
            End Try
            sqlConn1.Close()
            ' Preselects the full range: the first entry on the "from" side and, using Zaehler as
            ' the number of entries added, the last on the "to" side.
            cmbVonLst.SelectedIndex = 0
            cmbBisLst.SelectedIndex = Zaehler - 1

        ElseIf myDatabase = "Pervasive" Then


        End If
    End Sub


    ''' <summary>
    ''' Fills the department picker sorted by name, preceded by an empty entry; the empty text means
    ''' "no department filter" in btnOK_Click.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        Dim sqlConn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection()
        Dim sqlCmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()
        Dim sqlRead As SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma & ""

            sqlString = sqlString & " ORDER BY AbteilungName asc"
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()

            Try
                ' **********************************************************************
                '             Connection zur Datenhaltung erstellen
                '       und aus dieser die Daten in das DataSet einlesen
                ' **********************************************************************
                sqlCmd.Connection = sqlConn
                sqlCmd.CommandText = sqlString
                sqlRead = sqlCmd.ExecuteReader
                cmbAbteilung.Items.Clear()

                ' The leading blank entry lets the user clear the department filter by choosing
                ' it.
                cmbAbteilung.Items.Add("")

                While sqlRead.Read
                    If Not sqlRead.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(sqlRead.GetString(0))
                    End If
                End While

                sqlRead.Close()

            Catch myException As System.Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & myException.Message)
            End Try

            sqlConn.Close()

        ElseIf myDatabase = "Pervasive" Then


        End If

        ' Selects the blank entry, so by default no department filter is set.
        If cmbAbteilung.Items.Count > 0 Then
            cmbAbteilung.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Fills the from/to employee pickers and the responsible-person picker with initials sorted
    ''' alphabetically. When gEigeneDaten is set, only the row whose trimmed initials equal gKurzz
    ''' is added, so the user can only evaluate their own data.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim sqlConn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection()
        Dim sqlCmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()
        Dim sqlRead As SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma

            sqlString = sqlString & " ORDER BY Kurzzeichen"
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()

            Try
                ' **********************************************************************
                '             Connection zur Datenhaltung erstellen
                '       und aus dieser die Daten in das DataSet einlesen
                ' **********************************************************************
                sqlCmd.Connection = sqlConn
                sqlCmd.CommandText = sqlString
                sqlRead = sqlCmd.ExecuteReader
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                cmbMitarbeiter.Items.Clear()

                cmbMitarbeiter.Items.Add("")

                While sqlRead.Read
                    ' The comparison trims the database value but not gKurzz.
                    If gEigeneDaten Then
                        If sqlRead.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(sqlRead.GetString(0))
                            cmbBisMit.Items.Add(sqlRead.GetString(0))
                            cmbMitarbeiter.Items.Add(sqlRead.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(sqlRead.GetString(0))
                        cmbBisMit.Items.Add(sqlRead.GetString(0))
                        cmbMitarbeiter.Items.Add(sqlRead.GetString(0))
                    End If
                End While

                sqlRead.Close()

            Catch myException As System.Exception
                MsgBox(myException.Message)
            End Try

            sqlConn.Close()

        ElseIf myDatabase = "Pervasive" Then


        End If

        ' Preselects the whole employee range, first to last entry.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds and runs the evaluation. Steps: employee IDs from the initials range, project IDs
    ''' from the code or number range (optionally narrowed by project groups), service IDs from the
    ''' code range, then one joined query over reports, employees, services, projects and addresses
    ''' with all other filters. The result goes to frmAusRapPro1Rpt together with the chosen .rpt
    ''' file and header lines. strAuswahl collects a readable summary of every restricting choice.
    ''' Each failing step shows a message, closes the connection, resets the cursor and leaves.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting

        Dim Auswahl As String
        Dim strAuswahl As String
        Dim myDataAdapter As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter()
        Dim myDataSet As DataSet = New DataSet()
        Dim sqlConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection()
        Dim sqlSelectCommand As SqlClient.SqlCommand
        Dim SQLAbteilungCommand As SqlClient.SqlCommand

        Dim SQL As String
        Dim strFirma As String
        Dim strTitle As String
        Dim intAbteilung As Integer
        Dim intMitarbeiter As Integer
        Dim sqlReaderMit As SqlDataReader
        Dim strMitarbeiterIds As String
        Dim strMitarbeiterId As String
        Dim strLeistungenId As String
        Dim strBericht As String
        Dim sqlCommandMit As SqlClient.SqlCommand


        ' SQL-Connection öffnen
        sqlConnection.ConnectionString = myConnectionString
        ' One connection serves all queries of this method and is closed on every exit path after
        ' a query fails.
        sqlConnection.Open()

        strAuswahl = ""

        ' Mitarbeierauswahl
        sqlSelectCommand = New SqlClient.SqlCommand
        ' The initials range is compared as text; with gEigeneDaten both bounds are gKurzz, so
        ' only the user's own ID is found.
        SQL = "SELECT MitarbeiterId FROM mMitarbeiter "
        SQL = SQL & " WHERE Kurzzeichen >= @VonKurzzeichen AND "
        SQL = SQL & " Kurzzeichen <= @BisKurzzeichen"

        Try
            sqlSelectCommand.CommandText = SQL
            sqlSelectCommand.Connection = sqlConnection
            sqlSelectCommand.CommandType = CommandType.Text
            sqlSelectCommand.Parameters.Add("@VonKurzzeichen", SqlDbType.VarChar).Value = IIf(gEigeneDaten, gKurzz, cmbVonMit.Text.Trim)
            sqlSelectCommand.Parameters.Add("@BisKurzzeichen", SqlDbType.VarChar).Value = IIf(gEigeneDaten, gKurzz, cmbBisMit.Text.Trim)
            Dim sqlDataReaderMit As SqlDataReader = sqlSelectCommand.ExecuteReader

            ' Collects the IDs as a comma list for an IN clause, e.g. IDs 3 and 7 give "3,7," and
            ' the Left call below cuts the trailing comma to "3,7".
            strMitarbeiterIds = ""
            While sqlDataReaderMit.Read
                If Not sqlDataReaderMit.IsDBNull(0) Then
                    strMitarbeiterIds = strMitarbeiterIds & sqlDataReaderMit.GetInt32(0) & ","
                End If
            End While
            ' With no matching employee the string is empty, Left receives -1 and throws, and the
            ' Catch reports it and leaves the method.
            strMitarbeiterIds = Microsoft.VisualBasic.Left(strMitarbeiterIds, strMitarbeiterIds.Length - 1)
            sqlSelectCommand.Dispose()
            sqlDataReaderMit.Close()
        Catch myErrorMit As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & myErrorMit.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConnection.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        ' The restriction note is added only when the selection differs from the full
        ' first-to-last range set by PopulateMitarbeiter.
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> cmbBisMit.Items.Count - 1 Then
            If strAuswahl.Length > 0 Then
                strAuswahl = strAuswahl & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strAuswahl = strAuswahl & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        ' Projektauswahl
        sqlCommandMit = New SqlClient.SqlCommand
        ' Result is a comma list of project IDs, kept in strMitarbeiterId.
        SQL = "SELECT ProjekteId FROM mProjekte "
        ' The number range is used only when project numbers are active, the number sort mode is
        ' chosen (blue label) and both number fields hold text; in every other case the code range
        ' applies. Both bounds are passed as VarChar, so the comparison is textual, e.g. "100"
        ' sorts before "20".
        If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            SQL = SQL & " WHERE FirmaId = @FirmaId AND ProjekteNummer >= @VonProjekt AND "
            SQL = SQL & " ProjekteNummer <= @BisProjekt"
            sqlCommandMit.Parameters.Add("@VonProjekt", SqlDbType.VarChar).Value = cmbVonProNr.Text.Trim
            sqlCommandMit.Parameters.Add("@BisProjekt", SqlDbType.VarChar).Value = cmbBisProNr.Text.Trim
        Else
            SQL = SQL & " WHERE FirmaId = @FirmaId AND ProjekteCode >= @VonProjekt AND "
            SQL = SQL & " ProjekteCode <= @BisProjekt"
            sqlCommandMit.Parameters.Add("@VonProjekt", SqlDbType.VarChar).Value = cmbVonPro.Text.Trim
            sqlCommandMit.Parameters.Add("@BisProjekt", SqlDbType.VarChar).Value = cmbBisPro.Text.Trim
        End If
        sqlCommandMit.Parameters.Add("@FirmaId", SqlDbType.Int).Value = gFirma

        Try
            sqlCommandMit.CommandText = SQL
            sqlCommandMit.Connection = sqlConnection
            sqlCommandMit.CommandType = CommandType.Text
            Dim sqlDataReaderMit As SqlDataReader = sqlCommandMit.ExecuteReader

            strMitarbeiterId = ""
            ' The HasRows check keeps the Left call from receiving -1 when no project matches; the
            ' empty string then triggers the message below.
            If sqlDataReaderMit.HasRows Then
                While sqlDataReaderMit.Read
                    If Not sqlDataReaderMit.IsDBNull(0) Then
                        strMitarbeiterId = strMitarbeiterId & sqlDataReaderMit.GetInt32(0) & ","
                    End If
                End While
                strMitarbeiterId = Microsoft.VisualBasic.Left(strMitarbeiterId, strMitarbeiterId.Length - 1)
            End If
            sqlCommandMit.Dispose()
            sqlDataReaderMit.Close()
        Catch myErrorMit As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & myErrorMit.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConnection.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try


        ' Without any project in range there is nothing to report, so the method stops before
        ' running the main query.
        If strMitarbeiterId.Trim.Length = 0 Then
            MsgBox("Keine " & gProjektBezeichnungMZ & " mit diesen Kriterien vorhanden!", MsgBoxStyle.Information, "SIEMI")
            sqlConnection.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' PROJEKTGRUPPE IM WHERE-ZUSATZ BEHANDELN
        If lbProjektgruppen.Items.Count > 0 Then
            Dim iProjekteIds() As Integer
            Dim strProjekteGruppen() As String
            Dim iNext As Integer

            ' Narrows the project ID list by the selected project groups: it reads each project's
            ' ProjekteGruppen string and hands all of them, with the 40-character group string of
            ' the list box, to GruppenText, whose result becomes the new ID list.
            SQL = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strMitarbeiterId & ")"
            sqlCommandMit.CommandText = SQL
            sqlCommandMit.Connection = sqlConnection
            sqlCommandMit.CommandType = CommandType.Text
            sqlReaderMit = sqlCommandMit.ExecuteReader
            ' The arrays grow by one slot per row and end with one extra trailing slot beyond the
            ' last row; with no rows they hold a single default slot.
            ReDim Preserve iProjekteIds(0)
            ReDim Preserve strProjekteGruppen(0)
            While sqlReaderMit.Read
                iProjekteIds(iNext) = sqlReaderMit("ProjekteId")
                strProjekteGruppen(iNext) = sqlReaderMit("ProjekteGruppen").ToString
                iNext = iNext + 1
                ReDim Preserve iProjekteIds(iNext)
                ReDim Preserve strProjekteGruppen(iNext)
            End While
            sqlCommandMit.Dispose()
            sqlReaderMit.Close()

            Dim strPlainText As String
            strPlainText = ProjektGruppenZuString()
            If iProjekteIds IsNot Nothing And strProjekteGruppen IsNot Nothing And strPlainText <> Nothing Then
                strMitarbeiterId = GruppenText(iProjekteIds, strProjekteGruppen, strPlainText)
            End If
        End If

        'Leistungen aufgrund der Auswahl auslesen
        Dim LeistungenCodeBis As Integer
        Dim LeistungenCodeVon As Integer

        ' The first six characters of the picker text are the service code written by
        ' PopulateLeistungen, e.g. "400100 - Spesen" gives 400100.
        LeistungenCodeVon = CInt(Microsoft.VisualBasic.Left(Me.cmbVonLst.Text.Trim, 6))
        LeistungenCodeBis = CInt(Microsoft.VisualBasic.Left(Me.cmbBisLst.Text.Trim, 6))

        SQL = "SELECT LeistungenId FROM mLeistungen "
        ' The bounds are swapped when needed, so "from 800000 to 400000" selects codes 400000
        ' through 800000.
        If LeistungenCodeVon < LeistungenCodeBis Then
            SQL = SQL & " WHERE LeistungenCode >= " & LeistungenCodeVon & " AND "
            SQL = SQL & " LeistungenCode <= " & LeistungenCodeBis
        Else
            SQL = SQL & " WHERE LeistungenCode >= " & LeistungenCodeBis & " AND "
            SQL = SQL & " LeistungenCode <= " & LeistungenCodeVon
        End If
        Try
            sqlSelectCommand.CommandText = SQL
            sqlSelectCommand.Connection = sqlConnection
            sqlSelectCommand.CommandType = CommandType.Text
            Dim sqlDataReaderMit As SqlDataReader = sqlSelectCommand.ExecuteReader

            strLeistungenId = ""
            While sqlDataReaderMit.Read
                If Not sqlDataReaderMit.IsDBNull(0) Then
                    strLeistungenId = strLeistungenId & sqlDataReaderMit.GetInt32(0) & ","
                End If
            End While
            strLeistungenId = Microsoft.VisualBasic.Left(strLeistungenId, strLeistungenId.Length - 1)
            sqlSelectCommand.Dispose()
            sqlDataReaderMit.Close()
        Catch myErrorMit As Exception
            MsgBox("Fehler beim Einlesen der Leistungen: " & myErrorMit.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            sqlConnection.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        If cmbVonLst.SelectedIndex <> 0 Or cmbBisLst.SelectedIndex <> cmbBisLst.Items.Count - 1 Then
            If strAuswahl.Length > 0 Then
                strAuswahl = strAuswahl & ", Leistungenauswahl eingeschränkt"
            Else
                strAuswahl = strAuswahl & "Auswahl: Leistungenauswahl eingeschränkt"
            End If
        End If


        ' Abteilung

        If cmbAbteilung.Text.Trim.Length > 0 Then
            intAbteilung = AbteilungIdLesen(cmbAbteilung.Text.Trim)

            If strAuswahl.Length > 0 Then
                strAuswahl = strAuswahl & ", Abteilung = " & cmbAbteilung.Text.Trim
            Else
                strAuswahl = strAuswahl & "Auswahl: Abteilung = " & cmbAbteilung.Text.Trim
            End If
        Else
            intAbteilung = 0
        End If

        ' Zuständiger
        If cmbMitarbeiter.Text.Trim.Length > 0 Then
            intMitarbeiter = MitarbeiterIdLesen(cmbMitarbeiter.Text.Trim)

            If strAuswahl.Length > 0 Then
                strAuswahl = strAuswahl & ", Zuständig = " & cmbMitarbeiter.Text.Trim
            Else
                strAuswahl = strAuswahl & "Auswahl: Zuständig = " & cmbMitarbeiter.Text.Trim
            End If
        Else
            intMitarbeiter = 0
        End If
        ' Fetches the report rows with their service, project and employee data; Betrag is
        ' computed in SQL per service code range.
        SQL = "SELECT mLeistungen.Bezeichnung, mLeistungen.LeistungenCode, mLeistungen.Einheit, mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.AnsatzBetrag, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.ProAnzahl, mRapporte.Rabatt, mRapporte.Kommentar, mRapporte.FixSpesen, mRapporte.FakturenArt, mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.Fakturennummer, "
        ' Betrag by code: below 400000 or from 900000 up it is Anzahl × LeistungenFaktor ×
        ' AnsatzBetrag × ProAnzahl × (100 − Rabatt)/100, e.g. 2 × 1 × 150 × 1 × 90/100 = 270.
        ' Codes 700000 and 700100 give Anzahl; 700200 to 700400 give −Anzahl; 800000 to 899999
        ' give the negated amount without AnsatzBetrag; all other codes give that amount without
        ' AnsatzBetrag and without negation.
        SQL = SQL & "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.Limite, mProjekte.LimiteStd, mProjekte.Bemerkungen1, mProjekte.Bemerkungen2, mAdressen.Name, mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, " & _
        "   CASE WHEN (mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode >= 900000) Then mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 Else " & _
        "   CASE WHEN (mLeistungen.LeistungenCode = 700000 or mLeistungen.LeistungenCode = 700100) Then mRapporte.Anzahl Else " & _
        "   CASE WHEN (mLeistungen.LeistungenCode >= 700200 and mLeistungen.LeistungenCode <= 700400) Then mRapporte.Anzahl*(-1) Else " & _
        "   CASE WHEN (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000) Then " & _
        "              mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100*(-1) Else " & _
        "              mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 End End End " & _
        " End As Betrag,"
        ' FakturenArt1 carries the invoice number only for invoiced rows (FakturenArt '1'),
        ' otherwise a single blank.
        SQL = SQL & " Case When mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END As FakturenArt1 "
        ' The query has no WHERE: the filters appended below start with AND and join the ON
        ' condition of the last inner join, which restricts the result rows just as a WHERE clause
        ' would.
        SQL = SQL & "FROM  (((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) " & _
                       "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) " & _
                       "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) " & _
                       "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
        ' The three ID lists built above limit the rows to the chosen employees, projects and
        ' services.
        SQL = SQL & "AND mRapporte.MitarbeiterId in (" & strMitarbeiterIds & ") "
        SQL = SQL & "AND mProjekte.ProjekteId in (" & strMitarbeiterId & ") "
        SQL = SQL & "AND mLeistungen.LeistungenID in (" & strLeistungenId & ") "
        ' Department and responsible-person filters apply only when a non-blank entry was chosen;
        ' both IDs come from helper lookups by name or initials.
        If intAbteilung > 0 Then
            SQL = SQL & "AND mProjekte.AbteilungId in (" & intAbteilung & ") "
        End If

        If intMitarbeiter > 0 Then
            SQL = SQL & "AND mProjekte.Zustaendig = " & intMitarbeiter
        End If

        ' Jahr is bound as a parameter; the value is added further down, where the command is
        ' created.
        If Me.txtRapZusatz.Text.Length > 0 Then
            SQL = SQL & " and mRapporte.Jahr = @Jahr"
            If strAuswahl.Length > 0 Then
                strAuswahl = strAuswahl & ", " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            Else
                strAuswahl = strAuswahl & "Auswahl: " & Me.lblRapZusatz.Text & " = " & Me.txtRapZusatz.Text
            End If
        End If

        ' Zeitabgrenzung Rapport 
        If dtpVonDat.Value <> Nothing And dtpBisDat.Value <> Nothing Then
            ' The date filter is applied only when both editors hold a value; btnDel clears both,
            ' which turns the filter off.
            SQL = SQL & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
        End If

        ' FakturenArt selects the kind of entries: '0' open, '1' invoiced, '8' tasks, '9' budget.
        ' strTitle holds the matching title suffix for the report header. With no option checked,
        ' the default is open plus invoiced.
        If rbAlle.Checked = True Then
            SQL = SQL & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strTitle = " (Rapporte)"
        ElseIf rbOffene.Checked = True Then
            SQL = SQL & " and mRapporte.FakturenArt = '0'"
            strTitle = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked = True Then
            SQL = SQL & " and mRapporte.FakturenArt = '1'"
            strTitle = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked = True Then
            SQL = SQL & " and mRapporte.FakturenArt = '8'"
            strTitle = " (Aufgaben)"
        ElseIf rbBudget.Checked = True Then
            SQL = SQL & " and mRapporte.FakturenArt = '9'"
            strTitle = " (Budget)"
        Else
            SQL = SQL & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strTitle = " (Rapporte)"
        End If

        ' Codes from 900000 up are left out when cbohneNV is checked.
        If cbohneNV.Checked = True Then
            SQL = SQL & "AND mLeistungen.LeistungenCode < 900000 "
            If strAuswahl.Trim.Length > 0 Then
                strAuswahl = strAuswahl & ", nur verr. Leistungen"
            Else
                strAuswahl = strAuswahl & "Auswahl: Nur verr. Leistungen"
            End If
        End If

        ' Codes 400000 to 599999 are left out when cbohneBar is checked.
        If cbohneBar.Checked = True Then
            SQL = SQL & "AND (mLeistungen.LeistungenCode < 400000 or mLeistungen.LeistungenCode > 599999)"
            If strAuswahl.Trim.Length > 0 Then
                strAuswahl = strAuswahl & ", ohne Barauslagen"
            Else
                strAuswahl = strAuswahl & "Auswahl: Ohne Barauslagen"
            End If
        End If

        ' Rows come sorted by date, then initials, then service code.
        SQL = SQL & " Order By mRapporte.RapporteDatum, mMitarbeiter.Kurzzeichen, mLeistungen.LeistungenCode"

        SQLAbteilungCommand = New SqlClient.SqlCommand
        SQLAbteilungCommand.CommandText = SQL
        SQLAbteilungCommand.Connection = sqlConnection
        SQLAbteilungCommand.CommandType = CommandType.Text
        ' Parameters are added under the same conditions that put @Jahr, @VonDat and @BisDat into
        ' the SQL text, so text and parameters always match.
        If Me.txtRapZusatz.Text.Length > 0 Then
            SQLAbteilungCommand.Parameters.Add("@Jahr", SqlDbType.VarChar).Value = Me.txtRapZusatz.Text.Trim
        End If
        If dtpVonDat.Value <> Nothing And dtpBisDat.Value <> Nothing Then
            SQLAbteilungCommand.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = CDate(dtpVonDat.Value)
            SQLAbteilungCommand.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = CDate(dtpBisDat.Value)
        End If

        'Ausführen der Abfrage
        Try
            ' The DataTable name RapportePrintProjectRpt is how the report window can find the
            ' table.
            myDataAdapter.SelectCommand = SQLAbteilungCommand
            myDataAdapter.Fill(myDataSet, "RapportePrintProjectRpt")
        Catch mySQLException As System.Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & mySQLException.Message)
            sqlConnection.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        sqlConnection.Close()

        'Auswertungsbeschriftung
        strFirma = gFirmaName & strTitle
        ' Picks the report file: the list type chooses the base layout; for the two plain lists
        ' the grouping option adds G (by service) or Gm, and cbDetailQuer adds Q for the "with
        ' amount" list. Any unchecked list type falls through to the overview layout (rap_pd5).
        If rbOhneBetr.Checked = True Then

            If rbGruppeKeine.Checked = True Then
                strBericht = GetAuswertung("rap_pd1.rpt")
            ElseIf rbGruppeMit.Checked = True Then
                strBericht = GetAuswertung("rap_pd1Gm.rpt")
            Else
                strBericht = GetAuswertung("rap_pd1G.rpt")
            End If

            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbOhneBetr.Text

        ElseIf rbmitBetr.Checked = True Then

            If cbDetailQuer.Checked = True Then
                If rbGruppeKeine.Checked = True Then
                    strBericht = GetAuswertung("rap_pd2Q.rpt")
                ElseIf rbGruppeMit.Checked = True Then
                    strBericht = GetAuswertung("rap_pd2GmQ.rpt")
                Else
                    strBericht = GetAuswertung("rap_pd2GQ.rpt")
                End If
            Else
                If rbGruppeKeine.Checked = True Then
                    strBericht = GetAuswertung("rap_pd2.rpt")
                ElseIf rbGruppeMit.Checked = True Then
                    strBericht = GetAuswertung("rap_pd2Gm.rpt")
                Else
                    strBericht = GetAuswertung("rap_pd2G.rpt")
                End If
            End If
            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbmitBetr.Text

        ElseIf rbMandohneBetr.Checked = True Then
            strBericht = GetAuswertung("rap_pd4.rpt")
            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbMandohneBetr.Text
        ElseIf rbMandmitBetr.Checked = True Then

            ' For firms whose upper-cased name matches the Like pattern, a separate layout file is
            ' used for this list type.
            If gFirmaName.ToUpper Like "*EXEMPLA*" Then
                strBericht = GetAuswertung("rap_pd3om.rpt")
            Else
                strBericht = GetAuswertung("rap_pd3.rpt")
            End If

            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbMandmitBetr.Text
        ElseIf rbmitFakNr.Checked = True Then

            strBericht = GetAuswertung("rap_pd2FNr.rpt")
            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbmitFakNr.Text
        Else

            strBericht = GetAuswertung("rap_pd5.rpt")
            strTitle = "Auswertungen-Rapporte-" & gProjektBezeichnungMZ & "-" & rbUeMit.Text
        End If

        ' The third header line shows the date range as displayed by the editors.
        Auswahl = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

        'wenn kein Sätze für den Ausdruck vorhanden sind
        If myDataSet.Tables(0).Rows.Count = 0 Then
            ' With no data the method ends here; the connection has already been closed above.
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        End If

        ' Turns the group list into readable header text such as "Projektgruppe(n): A / B".
        strProGru = ProjektGruppenAnzeige()

        Dim rptFaktDocument As New frmAusRapPro1Rpt

        rptFaktDocument.Text = "Auswertung: " & strBericht
        rptFaktDocument.DsAuswertung = myDataSet
        rptFaktDocument.strBericht = strBericht
        rptFaktDocument.strZeile1 = strFirma
        rptFaktDocument.strZeile2 = strTitle
        rptFaktDocument.strZeile3 = Auswahl
        rptFaktDocument.strProjektGruppenText = strProGru
        rptFaktDocument.strWaehrung = gLeitWaehrung
        ' Short label for the extra column: "Kostenstelle" becomes "KST", "Rapportjahr" becomes
        ' "Jahr", and any other caption is padded and cut to five characters, e.g. "Auftrag" gives
        ' "Auftr" and "Los" gives "Los  ".
        If gRapportZusatz = "Kostenstelle" Then
            rptFaktDocument.strZusatz = "KST"
        ElseIf gRapportZusatz = "Rapportjahr" Then
            rptFaktDocument.strZusatz = "Jahr"
        Else
            rptFaktDocument.strZusatz = Mid(gRapportZusatz & "     ", 1, 5)
        End If

        ' intZusatz tells the report whether the extra field is active (1) or not (0).
        If gRapportJahr = 0 Then
            rptFaktDocument.intZusatz = 0
        Else
            rptFaktDocument.intZusatz = 1
        End If

        rptFaktDocument.strKriterien = strAuswahl

        ' With cbDirekt, Drucken runs with bolDirekt True and the window is not shown; otherwise
        ' the window is shown after Drucken.
        If cbDirekt.Checked Then
            rptFaktDocument.bolDirekt = True
            rptFaktDocument.Drucken()
        Else
            rptFaktDocument.bolDirekt = False
            rptFaktDocument.Drucken()
            Cursor.Current = Cursors.Default
            rptFaktDocument.Show()
        End If


        myDataAdapter.Dispose()
        SQLAbteilungCommand.Dispose()
        sqlConnection.Close()

    End Sub

    ''' <summary>
    ''' Shows the grouping options (GroupBox3) only for the two plain report lists, and the
    ''' cross-format option only for the "with amount" list, matching the branches btnOK_Click uses
    ''' to pick the report file.
    ''' </summary>
    Private Sub on_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbOhneBetr.CheckedChanged, rbmitBetr.CheckedChanged, rbUeMit.CheckedChanged, rbMandmitBetr.CheckedChanged, rbMandohneBetr.CheckedChanged
        If rbOhneBetr.Checked = True Or rbmitBetr.Checked = True Then
            GroupBox3.Visible = True
        Else
            GroupBox3.Visible = False
        End If

        If rbmitBetr.Checked Then
            cbDetailQuer.Visible = True
        Else
            cbDetailQuer.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Fills the printer picker with the installed printers and selects gDruckerSIEMI; if that name
    ''' is not installed, the system default printer is used, and if that is not found either, the
    ''' first entry.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        Dim i As Integer
        Dim strPrinter As String
        Dim docPrinter As New System.Drawing.Printing.PrintDocument()

        'Listet die verfügbaren Drucker auf 
        If gDruckerSIEMI = "" Then
            ' An empty gDruckerSIEMI is first replaced by the default printer of a new
            ' PrintDocument.
            gDruckerSIEMI = docPrinter.PrinterSettings.PrinterName
        End If

        ComboInstalledPrinters.Items.Clear()

        'Drucker in Combo einscrollen
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            strPrinter = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(strPrinter)
            If strPrinter = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next

        ' Second pass: the stored name was not in the list, so gDruckerSIEMI is reset to the
        ' default printer and searched again.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = docPrinter.PrinterSettings.PrinterName
            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                strPrinter = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                If strPrinter = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches to sorting by project code: the code label turns blue, the number label returns to
    ''' ControlText, the number pickers move back in the tab order and strSortPro becomes "pro". A
    ''' click on the label that is already blue does nothing.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVonPro.Click
        If Me.lblVonPro.ForeColor = SystemColors.ControlText Then
            'Projekt
            Me.lblVonPro.ForeColor = System.Drawing.Color.Blue
            Me.lblVonProNr.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmbVonProNr.TabIndex = 103
            Me.cmbBisProNr.TabIndex = 104
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of lblVonPro_Click: marks the number label blue, moves the number pickers to tab
    ''' positions 3 and 4 and sets strSortPro to "pronr", which btnOK_Click then uses for the number
    ''' range.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVonProNr.Click
        If Me.lblVonProNr.ForeColor = SystemColors.ControlText Then
            'Projekt
            Me.lblVonProNr.ForeColor = System.Drawing.Color.Blue
            Me.lblVonPro.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmbVonProNr.TabIndex = 3
            Me.cmbBisProNr.TabIndex = 4
            strSortPro = "pronr"
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reacts only while the user has focus here, so programmatic selections made by the set…Item
    ''' helpers do not start another round of syncing.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused = True Then
            setVonProjekteNummerItem()
            ' Copies the "from" selection to the "to" pickers by index; this works because both
            ' data sets come from the same query and so hold the same row order.
            Me.cmbBisPro.SelectedIndex = Me.cmbVonPro.SelectedIndex
            Me.cmbBisProNr.SelectedIndex = Me.cmbVonProNr.SelectedIndex
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused = True Then
            setVonProjekteCodeItem()
            Me.cmbBisPro.SelectedIndex = Me.cmbVonPro.SelectedIndex
            Me.cmbBisProNr.SelectedIndex = Me.cmbVonProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' A change on the "to" side only syncs its partner picker and never touches the "from" side.
    ''' </summary>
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
    ''' Keeps the shared printer name in step with the picker; the name is global and so survives
    ''' this dialog.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = Me.ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Remembers the TabIndex of the control just left, for the date editors' first-click handling.
    ''' </summary>
    Private Sub on_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox1.Leave, GroupBox2.Leave, GroupBox3.Leave, cbohneNV.Leave, cbohneBar.Leave, cbohneBar.Leave, cbDirekt.Leave

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub


    ''' <summary>
    ''' Validates the "from" code picker: empty text resets to the first project, unknown text is
    ''' only reported, and a valid choice is normalised to its display text. Every path ends by
    ''' syncing the number picker.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave

        ' The reset happens only when there are projects to choose from.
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

        ' Runs even after an unknown entry; the helper then puts focus back on this picker when no
        ' item is selected.
        setVonProjekteNummerItem()

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub

    ''' <summary>
    ''' Same checks as cmbVonPro_Leave, but both empty and unknown text reset to the last project,
    ''' so the "to" bound falls back to the end of the list.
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

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub


    ''' <summary>
    ''' Validates the "from" number picker; with empty text and no selection it falls back to the
    ''' first entry when there is one. Afterwards the code picker is synced from it.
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
        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub

    ''' <summary>
    ''' "To" number picker: unknown or missing entries fall back to the last entry, and the code
    ''' picker is then synced from it.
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

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub

    ''' <summary>
    ''' Empty initials reset to the first employee; unknown initials are only reported and kept, so
    ''' the textual range in btnOK_Click uses them as typed.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave

        If cmbVonMit.Text.Trim = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub

    ''' <summary>
    ''' Empty text copies the "from" selection, giving a one-person range.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave

        If cmbBisMit.Text.Trim = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' Uses the index of the "from" picker because both lists were filled identically
                ' by PopulateMitarbeiter.
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub

    ''' <summary>
    ''' Empty text resets to the first service code; a valid entry is normalised to the full "code -
    ''' description" text that btnOK_Click parses.
    ''' </summary>
    Private Sub cmbVonLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave

        If cmbVonLst.Text.Trim = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub

    ''' <summary>
    ''' Same as cmbVonLst_Leave, with the last service code as the fallback.
    ''' </summary>
    Private Sub cmbBisLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisLst.Leave

        If cmbBisLst.Text.Trim = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)
    End Sub

    ''' <summary>
    ''' A department name not in the list is reported and focus returns to the picker; empty text is
    ''' accepted and means no department filter.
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

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub

    ''' <summary>
    ''' Empty printer text refills the picker and selects the fallback printer; an unknown name is
    ''' reported and focus returns to the picker.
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

        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub


    ''' <summary>
    ''' Date editing works on a dd.mm.yyyy layout: day at 0 (2 characters), month at 3 (2), year at
    ''' 6 (4). Entering selects the day segment.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        Me.dtpVonDat.SelectionStart = 0
        Me.dtpVonDat.SelectionLength = 2

    End Sub

    ''' <summary>
    ''' An editor value that IsDate rejects is reset to the business-year start and focus returns to
    ''' the editor.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If IsDate((Me.dtpVonDat.Value)) = False Then
            Me.dtpVonDat.Value = gBeginnGeschaeftsJahr
            Me.dtpVonDat.Focus()
            Beep()
        End If
        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub

    ''' <summary>
    ''' Moves the selection between the date segments: Left at the start jumps to the year, Right at
    ''' the end wraps to the day, and typing advances to the next segment once the current one has
    ''' been typed.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            ' A length of 10 from position 6 simply selects up to the end of the text.
            If Me.dtpVonDat.SelectionStart = 0 Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If Me.dtpVonDat.SelectionStart = 10 Then
                Me.dtpVonDat.SelectionStart = 0
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 3 Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 6 Then
                Me.dtpVonDat.SelectionLength = 4
            End If
        Else
            ' Any key other than Left or Right: after a digit at position 1 the caret sits at 2,
            ' so the month is selected next; after the month, at 5, the year is selected.
            If Me.dtpVonDat.SelectionStart = 0 Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 2 Then
                If IsNumeric((Mid(Me.dtpVonDat.Text, 1, 1))) Then
                    Me.dtpVonDat.SelectionStart = 3
                    Me.dtpVonDat.SelectionLength = 2
                End If
            ElseIf Me.dtpVonDat.SelectionStart = 3 Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 5 Then
                If IsNumeric((Mid(Me.dtpVonDat.Text, 4, 1))) Then
                    Me.dtpVonDat.SelectionStart = 6
                    Me.dtpVonDat.SelectionLength = 4
                End If
            ElseIf Me.dtpVonDat.SelectionStart = 6 Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 4
            End If
        End If
    End Sub
    ''' <summary>
    ''' On the first click after entering from another field (intLastField differs), the click snaps
    ''' to the whole segment under the caret: 0 to 2 day, 3 to 4 month, 5 and above year. Later
    ''' clicks in the same visit leave the caret alone so the user can place it freely.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> CType(sender, System.Windows.Forms.Control).TabIndex Then
            ' Position 2 is caught by this first branch and so selects the day.
            If Me.dtpVonDat.SelectionStart = 0 Or Me.dtpVonDat.SelectionStart = 1 Or Me.dtpVonDat.SelectionStart = 2 Then
                Me.dtpVonDat.SelectionStart = 0
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 2 Or Me.dtpVonDat.SelectionStart = 3 Or Me.dtpVonDat.SelectionStart = 4 Then
                Me.dtpVonDat.SelectionStart = 3
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart >= 5 Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 4
            End If
            intLastField = CType(sender, System.Windows.Forms.Control).TabIndex
        End If
    End Sub
    ''' <summary>
    ''' Entering the "to" date editor selects the day segment, like dtpVonDat_Enter.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        Me.dtpBisDat.SelectionStart = 0
        Me.dtpBisDat.SelectionLength = 2


    End Sub

    ''' <summary>
    ''' An invalid "to" value falls back to today.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If IsDate(Me.dtpBisDat.Value) = False Then
            Me.dtpBisDat.Value = Date.Today
            Me.dtpBisDat.Focus()
            Beep()
        End If
        intLastField = (CType(sender, System.Windows.Forms.Control).tabindex)

    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, for the "to" date.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If Me.dtpBisDat.SelectionStart = 0 Then
                Me.dtpBisDat.SelectionStart = 6
                Me.dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If Me.dtpBisDat.SelectionStart = 10 Then
                Me.dtpBisDat.SelectionStart = 0
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart = 3 Then
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart = 6 Then
                Me.dtpBisDat.SelectionLength = 4
            End If
        Else
            If Me.dtpBisDat.SelectionStart = 0 Then
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart = 2 Then
                If IsNumeric((Mid(Me.dtpBisDat.Text, 1, 1))) Then
                    Me.dtpBisDat.SelectionStart = 3
                    Me.dtpBisDat.SelectionLength = 2
                End If
            ElseIf Me.dtpBisDat.SelectionStart = 3 Then
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart = 5 Then
                If IsNumeric((Mid(Me.dtpBisDat.Text, 4, 1))) Then
                    Me.dtpBisDat.SelectionStart = 6
                    Me.dtpBisDat.SelectionLength = 4
                End If
            ElseIf Me.dtpBisDat.SelectionStart = 6 Then
                Me.dtpBisDat.SelectionStart = 6
                Me.dtpBisDat.SelectionLength = 4
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same first-click segment snapping as dtpVonDat_MouseClick.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> CType(sender, System.Windows.Forms.Control).TabIndex Then
            If Me.dtpBisDat.SelectionStart = 0 Or Me.dtpBisDat.SelectionStart = 1 Or Me.dtpBisDat.SelectionStart = 2 Then
                Me.dtpBisDat.SelectionStart = 0
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart = 2 Or Me.dtpBisDat.SelectionStart = 3 Or Me.dtpBisDat.SelectionStart = 4 Then
                Me.dtpBisDat.SelectionStart = 3
                Me.dtpBisDat.SelectionLength = 2
            ElseIf Me.dtpBisDat.SelectionStart >= 5 Then
                Me.dtpBisDat.SelectionStart = 6
                Me.dtpBisDat.SelectionLength = 4
            End If
            intLastField = CType(sender, System.Windows.Forms.Control).TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Selects the whole text when editing starts, so typing replaces the entry. The sender is used
    ''' late-bound, so every control listed here must have SelectionStart, SelectionLength and Text.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRapZusatz.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' Clearing both dates removes the date filter in btnOK_Click, which checks both values before
    ''' adding it.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        dtpVonDat.Value = Nothing
        dtpBisDat.Value = Nothing
    End Sub

    ''' <summary>
    ''' Hands the current group selection as a 40-character position string to the group dialog; on
    ''' OK the returned string is read back into the list box through ProjektGruppenLesen.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        Cursor.Current = Cursors.AppStarting

        strProGru = ProjektGruppenZuString()
        Dim frmProGruppen As frmProjektGruppen = New frmProjektGruppen()
        frmProGruppen.strPProGru = strProGru
        Cursor.Current = Cursors.Default

        If (frmProGruppen.ShowDialog(Me) = DialogResult.OK) Then
            strProGru = frmProGruppen.strPProGru
            ProjektGruppenLesen(strProGru)
            lbProjektgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the group list box from a 40-character group string. ProjektGruppenReturn turns it
    ''' into a list of codes for an IN clause, and each matching group is shown as
    ''' "Code&lt;Tab&gt;Beschreibung"; these items are what ProjektGruppenZuString and
    ''' ProjektGruppenAnzeige parse.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        Dim sqlConn As System.Data.SqlClient.SqlConnection = New System.Data.SqlClient.SqlConnection()
        Dim sqlCmd As System.Data.SqlClient.SqlCommand = New System.Data.SqlClient.SqlCommand()
        Dim strItem As String
        Dim sqlRead As SqlDataReader
        Dim strProjektGruppenCode As String

        If myDatabase = "MSSQL" Then

            strProjektGruppenCode = ""
            ' An empty string is replaced by the all-dots string of 40 characters before
            ' conversion.
            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If

            If strProjektGruppen <> "" Then
                strProjektGruppenCode = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            ' When no codes come back, the list is simply cleared and no query runs.
            If strProjektGruppenCode <> "" Then
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                sqlString = sqlString & "FirmaID = " & gFirma & " and Code In (" & strProjektGruppenCode & ") Order By Code"

                sqlConn.ConnectionString = myConnectionString
                sqlConn.Open()

                Try
                    sqlCmd.Connection = sqlConn
                    sqlCmd.CommandText = sqlString
                    sqlRead = sqlCmd.ExecuteReader
                    lbProjektgruppen.Items.Clear()

                    ' Code and Beschreibung are read with GetString, so NULL values in them raise
                    ' an error that the Catch reports.
                    While sqlRead.Read
                        strItem = sqlRead.GetString(1)
                        strItem = strItem & vbTab
                        strItem = strItem & sqlRead.GetString(2)
                        lbProjektgruppen.Items.Add(strItem)
                    End While

                    sqlRead.Close()

                Catch myException As System.Exception
                    MsgBox(myException.Message)
                End Try
                sqlConn.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If

        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Builds the 40-character group string from the list box: each item's first two characters
    ''' give a 1-based position and the third character is written there, all other positions stay
    ''' dots. Example: item "05A&lt;Tab&gt;…" gives four dots, "A", then 35 dots.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim index As Integer
        ProjektGruppenZuString = "........................................"
        Dim iStelle As Integer = 0
        Dim cBuchstabe As String = ""
        For index = 0 To Me.lbProjektgruppen.Items.Count - 1
            If Not lbProjektgruppen.Items(index) = "" Then
                ' The two-character prefix is converted to a number implicitly; "05" becomes 5.
                iStelle = Microsoft.VisualBasic.Left(CType(lbProjektgruppen.Items(index), String), 2)
                cBuchstabe = Mid(CType(lbProjektgruppen.Items(index), String), 3, 1)
            End If
            ' Left(s, pos − 1) & letter & Right(s, 40 − pos) keeps the length at 40 and replaces
            ' exactly one character.
            ProjektGruppenZuString = Microsoft.VisualBasic.Left(ProjektGruppenZuString, iStelle - 1) & cBuchstabe & Microsoft.VisualBasic.Right(ProjektGruppenZuString, 40 - iStelle)
        Next

    End Function

    ''' <summary>
    ''' Selects in the "from" code picker the item whose DataValue equals the one selected in the
    ''' number picker; with nothing selected there, focus returns to the number picker. The loop
    ''' expects a matching item to exist.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()

        Dim idx As Integer = 0
        Dim ival As Integer

        If IsNothing(cmbVonProNr.SelectedItem) = False Then
            ival = cmbVonProNr.SelectedItem.DataValue
            ' Both pickers are bound to DsVonProjekt1, so every DataValue of one is also present
            ' in the other.
            Do While cmbVonPro.Items(idx).DataValue <> ival
                idx = idx + 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(idx)
        Else
            cmbVonProNr.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of setVonProjekteCodeItem: brings the "from" number picker in line with the code
    ''' picker.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()

        Dim idx As Integer = 0
        Dim ival As Integer

        If IsNothing(cmbVonPro.SelectedItem) = False Then
            ival = cmbVonPro.SelectedItem.DataValue
            Do While cmbVonProNr.Items(idx).DataValue <> ival
                idx = idx + 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(idx)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Syncs the "to" code picker from the "to" number picker through DsBisProjekt1, which both are
    ''' bound to.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()

        Dim idx As Integer = 0
        Dim ival As Integer

        If IsNothing(cmbBisProNr.SelectedItem) = False Then
            ival = cmbBisProNr.SelectedItem.DataValue
            Do While cmbBisPro.Items(idx).DataValue <> ival
                idx = idx + 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(idx)
        Else
            cmbBisProNr.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Syncs the "to" number picker from the "to" code picker; with no selection, focus goes back
    ''' to the code picker.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()

        Dim idx As Integer = 0
        Dim ival As Integer

        If IsNothing(cmbBisPro.SelectedItem) = False Then
            ival = cmbBisPro.SelectedItem.DataValue
            Do While cmbBisProNr.Items(idx).DataValue <> ival
                idx = idx + 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(idx)
        Else
            cmbBisPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Joins the group descriptions of the list box into "Projektgruppe(n): X / Y" for the report
    ''' header; an empty list gives an empty string.
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String
        ProjektGruppenAnzeige = ""
        Dim strProjektGruppen As String = ""
        Dim index As Integer
        Dim strItem As String

        If lbProjektgruppen.Items.Count > 0 Then
            For index = 0 To lbProjektgruppen.Items.Count - 1
                strItem = lbProjektgruppen.Items(index)
                If strProjektGruppen.Length > 0 Then
                    ' Mid from character 5 skips the position digits, the letter and the tab of a
                    ' three-character code, e.g. "05A<Tab>Bau" gives "Bau".
                    strProjektGruppen = strProjektGruppen & " / " & Mid(strItem, 5, strItem.Length - 4)
                Else
                    strProjektGruppen = strProjektGruppen & "Projektgruppe(n): " & Mid(strItem, 5, strItem.Length - 4)
                End If
            Next
        End If
        ProjektGruppenAnzeige = strProjektGruppen

    End Function

End Class
