' Collects filter settings for a report: an employee range, a project range by code or by number,
' a department, a date range, the list type, grouping options and a printer. It then reads
' matching mRapporte rows from SQL Server and passes them, with header texts, to frmAusSollIstRpt
' for printing or preview. On load it restores the checkboxes, the list radio buttons and the
' project sort key from the current-user registry, and writes them back on closing. The code combo
' and number combo of each project bound share one dataset, and the set...Item helpers keep both
' on the same ProjekteId. strSortPro and the blue ForeColor of lblvonPro or lblvonProNr mark the
' active project key, and btnOK_Click reads that label colour to choose the filter and sort
' column.
Imports Microsoft.Win32

Public Class frmAusSollIst
    ''' <summary>
    ''' Scratch SQL text shared by PopulateMitarbeiter and PopulateAbteilungen; each builds its
    ''' query here just before running it.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' Tab index of the control most recently left, written by the Leave handlers; the date-picker
    ''' MouseClick handlers compare against it so they pick a date segment only on the first click
    ''' after arriving from another field.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Active project sort key, either "pro" (project code) or "pronr" (project number); it is
    ''' loaded from and saved to the registry value SortPro.
    ''' </summary>
    Dim strSortPro As String = ""

    ''' <summary>
    ''' Restores saved options, fills every combo from the database, adapts the project labels to
    ''' the configured wording, and shows or hides the project-number combos depending on
    ''' gProjektNrAktiv.
    ''' </summary>
    Private Sub frmAusSollIst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intRegWert As Short

        ' The printer list is filled first so that gDruckerSIEMI already holds a printer name
        ' before any other setup runs.
        Call PopulateInstalledPrintersCombo()
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        ' The saved settings are read only when funcRegistry returns True for this key and value
        ' name; otherwise the Else branch applies the defaults.
        If funcRegistry("CurrentUser", "AuswertungenBudgetMitarbeiter", "Liste", "IXRERA") Then
            Dim rkSIEMI As RegistryKey
            rkSIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenBudgetMitarbeiter", True)

            ' From here on, a run-time error while reading the saved values sends control to L0,
            ' which clears three of the checkboxes.
            On Error GoTo L0
            ' GetValue returns Nothing for a missing value, which converts to 0, so a missing
            ' "Liste" selects rbBudget. A stored value other than 0 or 1 leaves the radio buttons
            ' unchanged.
            intRegWert = rkSIEMI.GetValue("Liste")
            Select Case intRegWert
                Case 0
                    rbBudget.Checked = True
                Case 1
                    rbAufgaben.Checked = True
            End Select

            intRegWert = rkSIEMI.GetValue("ohneNV")
            Select Case intRegWert
                Case 0
                    cbohneNV.Checked = False
                Case 1
                    cbohneNV.Checked = True
            End Select

            intRegWert = rkSIEMI.GetValue("ohneBar")
            Select Case intRegWert
                Case 0
                    cbohneBar.Checked = False
                Case 1
                    cbohneBar.Checked = True
            End Select

            intRegWert = rkSIEMI.GetValue("ProZusammen")
            Select Case intRegWert
                Case 0
                    cbProZu.Checked = False
                Case 1
                    cbProZu.Checked = True
            End Select

            intRegWert = rkSIEMI.GetValue("MitZusammen")
            Select Case intRegWert
                Case 0
                    cbMitZu.Checked = False
                Case 1
                    cbMitZu.Checked = True
            End Select

            ' When SortPro is missing, the default "pro" makes project code the active key.
            strSortPro = rkSIEMI.GetValue("SortPro", "pro")

            rkSIEMI.Close()
            rkSIEMI = Nothing
        Else
' Defaults for a missing registry key or a failed read. cbMitZu and the list radio buttons keep
' their designer state here.
L0:
            cbohneNV.Checked = False
            cbohneBar.Checked = False
            cbProZu.Checked = False
        End If
        ' Sets the date range again after the registry block: start of the financial year through
        ' today.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        ' The project combos are filled before the gProjektNrAktiv check below, so their first
        ' synchronisation uses the strSortPro value read from the registry.
        Call PopulateMitarbeiter()
        Call PopulateVonProjekteCode()    'Projekte zum Combo einlesen
        Call PopulateBisProjekteCode()    'Projekte zum Combo einlesen
        Call PopulateAbteilungen()

        cbProZu.Text = gProjektBezeichnungMZ & " zusammenziehen"
        lblvonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblvonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."

        ' With project numbers active, the number combos get tab positions 4 and 5 next to the
        ' code combos. Otherwise they are hidden and moved to 104/105, out of the tab sequence.
        If gProjektNrAktiv Then
            cmbVonProNr.TabIndex = 4
            cmbBisProNr.TabIndex = 5
            lblvonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True
        Else
            cmbVonProNr.TabIndex = 104
            cmbBisProNr.TabIndex = 105
            lblvonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False
            ' With no project numbers, only the code can be the sort key, whatever was saved.
            strSortPro = "pro"
        End If

        ' The blue label marks the active key. btnOK_Click later tests lblvonProNr.ForeColor, not
        ' strSortPro, so this colour must match strSortPro.
        If strSortPro = "pronr" Then
            lblvonProNr.ForeColor = Color.Blue
        Else
            lblvonPro.ForeColor = Color.Blue
        End If

        cmbVonMit.Focus()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Converts the checkbox and radio states to 0/1 integers and stores them, plus strSortPro,
    ''' under the same registry key that the Load handler reads.
    ''' </summary>
    Private Sub frmAusSollIst_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim intOhneNV As Integer
        Dim intOhneBar As Integer
        Dim intProZusammen As Integer
        Dim intMitZusammen As Integer
        Dim intListe As Integer

        ' If neither radio button is checked, intListe keeps its default of 0, which the Load
        ' handler reads back as the Budget list.
        If rbAufgaben.Checked Then
            intListe = 1
        ElseIf rbBudget.Checked Then
            intListe = 0
        End If

        If cbohneNV.Checked = True Then
            intOhneNV = 1
        Else
            intOhneNV = 0
        End If

        If cbohneBar.Checked = True Then
            intOhneBar = 1
        Else
            intOhneBar = 0
        End If

        If cbProZu.Checked = True Then
            intProZusammen = 1
        Else
            intProZusammen = 0
        End If

        If cbMitZu.Checked = True Then
            intMitZusammen = 1
        Else
            intMitZusammen = 0
        End If

        Dim rkSIEMI As RegistryKey
        ' Opens the key writable. Its values are rewritten on every close, so the last state of
        ' the form always wins.
        rkSIEMI = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenBudgetMitarbeiter", True)
        rkSIEMI.SetValue("ohneNV", intOhneNV)
        rkSIEMI.SetValue("ohneBar", intOhneBar)
        rkSIEMI.SetValue("ProZusammen", intProZusammen)
        rkSIEMI.SetValue("MitZusammen", intMitZusammen)
        rkSIEMI.SetValue("Liste", intListe)
        rkSIEMI.SetValue("SortPro", strSortPro)
        rkSIEMI.Close()

        Exit Sub
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the from and to employee combos with the Kurzzeichen of the current firm, sorted
    ''' ascending so that the from/to range in btnOK_Click matches the list order.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then

            Dim objConn As New System.Data.SqlClient.SqlConnection()
            Dim objCmd As New System.Data.SqlClient.SqlCommand()
            Dim objSqlReader As System.Data.SqlClient.SqlDataReader
            Dim e As Exception

            ' gFirma is concatenated directly into the SQL text rather than passed as a parameter.
            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            SqlString = SqlString & " ORDER BY Kurzzeichen"
            objConn.ConnectionString = myConnectionString

            objConn.Open()
            Try
                objCmd.Connection = objConn
                objCmd.CommandText = SqlString
                objSqlReader = objCmd.ExecuteReader

                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                Do While objSqlReader.Read
                    ' When gEigeneDaten is set, only the row whose trimmed Kurzzeichen equals
                    ' gKurzz is added, so both combos hold at most that one entry.
                    If gEigeneDaten = True Then
                        If objSqlReader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(objSqlReader.GetString(0))
                            cmbBisMit.Items.Add(objSqlReader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(objSqlReader.GetString(0))
                        cmbBisMit.Items.Add(objSqlReader.GetString(0))
                    End If
                Loop
                objSqlReader.Close()

            Catch e
                MsgBox(e.Message)
            End Try
            objConn.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Both combos start on the first entry, so the initial employee range is that single
        ' employee until the user changes the to-combo.
        cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = 0

        Exit Sub
    End Sub

    ''' <summary>
    ''' Loads the firm's projects into DsVonProjekt1, binds the from code and number combos to it,
    ''' and selects the first entry of the combo for the active key. The other combo is then moved
    ''' to the same ProjekteId.
    ''' </summary>
    Sub PopulateVonProjekteCode()
        Try
            Dim strSQL As String

            strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL &= " FirmaId= " & gFirma


            SqlConnection1.ConnectionString = myConnectionString

            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQL
            SqlDataAdapter1.SelectCommand.ExecuteReader()

            DsVonProjekt1.Clear()
            ' The connection is closed again here; SqlDataAdapter.Fill opens a closed connection
            ' itself and closes it when done.
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)

            ' Both combos are bound to the same dataset, so an item with a given DataValue
            ' (ProjekteId) exists in each. The search loops below depend on this.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            If cmbVonPro.Items.Count > 0 Then
                Dim I As Integer = 0
                Dim ProId As Integer
                ' The combo for the active key gets index 0 and the other is searched for the
                ' matching ProjekteId. For example, if the first number item has DataValue 17, the
                ' code combo moves to its item with DataValue 17, wherever that item sits in its
                ' list.
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    ProId = cmbVonProNr.SelectedItem.DataValue
                    ' The loop ends only on a match and has no upper bound, so it relies on the
                    ' shared binding above.
                    Do Until cmbVonPro.Items(I).DataValue = ProId
                        I = I + 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(I)

                Else
                    cmbVonPro.SelectedIndex = 0
                    ProId = cmbVonPro.SelectedItem.DataValue
                    Do Until cmbVonProNr.Items(I).DataValue = ProId
                        I = I + 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(I)

                End If
            End If

        Catch objException As System.Data.SqlClient.SqlException
            ' Only SqlException is caught here; any other exception goes back to the caller.
            MsgBox("Fehler beim Einlesen der Projekte: " & objException.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as PopulateVonProjekteCode, but for the to-combos, using SqlDataAdapter2 and
    ''' DsBisProjekt1 with the same query.
    ''' </summary>
    Sub PopulateBisProjekteCode()
        Try
            Dim strSQL As String

            strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL &= " FirmaId= " & gFirma


            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            SqlDataAdapter2.SelectCommand.CommandText = strSQL
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()

            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            If cmbBisPro.Items.Count > 0 Then
                Dim I As Integer = 0
                Dim ProId As Integer
                If strSortPro = "pronr" Then
                    cmbBisProNr.SelectedIndex = 0
                    ProId = cmbBisProNr.SelectedItem.DataValue
                    Do Until cmbBisPro.Items(I).DataValue = ProId
                        I = I + 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(I)

                Else
                    cmbBisPro.SelectedIndex = 0
                    ProId = cmbBisPro.SelectedItem.DataValue
                    Do Until cmbBisProNr.Items(I).DataValue = ProId
                        I = I + 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(I)

                End If
            End If
        Catch objException As System.Data.SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & objException.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbAbteilung with the department names of the current firm, after one empty entry.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        If myDatabase = "MSSQL" Then

            Dim objConn As New System.Data.SqlClient.SqlConnection()
            Dim objCmd As New System.Data.SqlClient.SqlCommand()
            Dim objSqlReader As System.Data.SqlClient.SqlDataReader
            Dim e As Exception

            SqlString = "SELECT AbteilungName from mAbteilung" & " where FirmaId = " & gFirma
            objConn.ConnectionString = myConnectionString

            objConn.Open()
            Try
                objCmd.Connection = objConn
                objCmd.CommandText = SqlString
                objSqlReader = objCmd.ExecuteReader

                cmbAbteilung.Items.Clear()
                ' The empty first entry means "no department". btnOK_Click turns an empty
                ' selection into Abteilung = 0, which adds no department filter.
                cmbAbteilung.Items.Add("")
                Do While objSqlReader.Read
                    ' NULL names are skipped, so the list positions do not line up with the table
                    ' rows.
                    If Not objSqlReader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(objSqlReader.GetString(0))
                    End If
                Loop
                objSqlReader.Close()
            Catch e
                MsgBox("Fehler beim Einlesen der Abteilungen :" & e.Message)
            End Try
            objConn.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Builds and runs the report query in three stages on one connection. First it collects the
    ''' matching employee ids, then the matching project ids, then the mRapporte rows filtered by
    ''' those id lists, the options and the date range. It then picks one of four report files and
    ''' opens frmAusSollIstRpt.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strFirma As String              'Titelzeile der Auswertung
        Dim strAuszug As String              'Textzeile der Auswertung
        Dim strZeitbereich As String        'Texteile der Auswertung
        Dim strAuszugKriterien As String
        Dim strMitId As String
        Dim strProjektId As String
        Dim strSql As String
        Dim Abteilung As Integer
        Dim strAuswertung As String
        Dim strBerichtArt As String

        ' Shows the busy cursor for the duration of the queries. It is set back to the default
        ' only on the preview path below.
        Cursor.Current = Cursors.AppStarting

        Dim objDA As New SqlClient.SqlDataAdapter
        Dim objDS As New DataSet
        Dim objSqlConnection As New SqlClient.SqlConnection
        objSqlConnection.ConnectionString = myConnectionString
        ' This one connection serves every query in the method, and each early Exit Sub closes it
        ' first.
        objSqlConnection.Open()

        strAuszugKriterien = ""
        Dim objCmdJob As New SqlClient.SqlCommand
        Dim objSQLReaderJob As SqlClient.SqlDataReader

        'Mitarbeiter in einen Ausdruck IN (strMitId) lesen
        strSql = "SELECT MitarbeiterId FROM mMitarbeiter "
        strSql = strSql & " WHERE Kurzzeichen >= @VonMit AND "
        strSql = strSql & " Kurzzeichen <= @BisMit"
        ' The Kurzzeichen range is compared as strings on the server. Unlike the combo list, this
        ' query has no FirmaId condition.
        objCmdJob.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
        objCmdJob.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)

        Try
            objCmdJob.CommandText = strSql
            objCmdJob.Connection = objSqlConnection
            objCmdJob.CommandType = CommandType.Text
            objSQLReaderJob = objCmdJob.ExecuteReader

            strMitId = ""       ' Suchstring für Rapporte
            Do While objSQLReaderJob.Read
                If Not objSQLReaderJob.IsDBNull(0) Then
                    ' Collects the ids as a comma list, for example 3, 7 and 12 give "3,7,12,"
                    ' before the trailing comma is cut off. The list is later pasted into an IN
                    ' (...) clause.
                    strMitId = strMitId & objSQLReaderJob.GetInt32(0) & ","
                End If
            Loop
            If strMitId.Length > 0 Then strMitId = Strings.Left(strMitId, strMitId.Length - 1)

            objCmdJob.Dispose()
            objSQLReaderJob.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            objSqlConnection.Close()
            Exit Sub
        End Try

        ' An empty list would produce "IN ()" in the main query, so the method stops here instead.
        If strMitId.Length = 0 Then
            MsgBox("Keine Mitarbeiter zu diesen Suchkriterien vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            objSqlConnection.Close()
            Exit Sub
        End If

        ' The report's criteria line notes a restricted employee range whenever the range does not
        ' run from the first to the last list entry.
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> cmbBisMit.Items.Count - 1 Then
            If strAuszugKriterien.Length > 0 Then
                strAuszugKriterien = strAuszugKriterien & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strAuszugKriterien = strAuszugKriterien & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If

        Dim objCmdPro As New SqlClient.SqlCommand
        Dim objSQLReaderPro As SqlClient.SqlDataReader

        'Projekte in einen Ausdruck IN (strProjektId) lesen
        strSql = "SELECT ProjekteId FROM mProjekte "
        ' Project numbers define the range only when they are enabled, the number label is blue
        ' and both number fields hold text. Otherwise the code combos' texts define the range.
        If gProjektNrAktiv = True And lblvonProNr.ForeColor = Drawing.Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strSql = strSql & " WHERE ProjekteNummer >= @VonPro AND "
            strSql = strSql & " ProjekteNummer <= @BisPro"
            objCmdPro.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
            objCmdPro.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
        Else
            strSql = strSql & " WHERE ProjekteCode >= @VonPro AND "
            strSql = strSql & " ProjekteCode <= @BisPro"
            objCmdPro.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
            objCmdPro.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
        End If

        Try
            objCmdPro.CommandText = strSql
            objCmdPro.Connection = objSqlConnection
            objCmdPro.CommandType = CommandType.Text
            objSQLReaderPro = objCmdPro.ExecuteReader

            strProjektId = ""       ' Suchstring für Rapporte
            Do While objSQLReaderPro.Read
                If Not objSQLReaderPro.IsDBNull(0) Then
                    strProjektId = strProjektId & objSQLReaderPro.GetInt32(0) & ","
                End If
            Loop
            ' Same comma-list construction as for employees, producing the ids for the second IN
            ' clause.
            If strProjektId.Length > 0 Then strProjektId = Strings.Left(strProjektId, strProjektId.Length - 1)

            objCmdPro.Dispose()
            objSQLReaderPro.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            objSqlConnection.Close()
            Exit Sub
        End Try

        If strProjektId.Length = 0 Then
            MsgBox("Keine " & gProjektBezeichnungMZ & " zu diesen Suchkriterien vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            objSqlConnection.Close()
            Exit Sub
        End If

        ' This check looks only at the code combos' positions, even when the range was taken from
        ' the number combos.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> cmbBisPro.Items.Count - 1 Then
            If strAuszugKriterien.Length > 0 Then
                strAuszugKriterien = strAuszugKriterien & ", Projektauswahl eingeschränkt"
            Else
                strAuszugKriterien = strAuszugKriterien & "Auswahl: Projektauswahl eingeschränkt"
            End If
        End If

        If cmbAbteilung.Text.Trim.Length > 0 Then
            ' AbteilungIdLesen turns the chosen name into an id; only an id greater than 0 adds
            ' the department filter further down.
            Abteilung = AbteilungIdLesen(cmbAbteilung.Text.Trim)
            If strAuszugKriterien.Length > 0 Then
                strAuszugKriterien = strAuszugKriterien & ", Abteilung = " & cmbAbteilung.Text
            Else
                strAuszugKriterien = strAuszugKriterien & "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        Else
            Abteilung = 0
        End If

        strSql = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.AnsatzBetrag, " &
                    "mRapporte.Jahr, mRapporte.Anzahl, mRapporte.Kommentar, mRapporte.FixSpesen, mRapporte.FakturenArt, mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, mRapporte.ZeitIn, " &
                    "mRapporte.ZeitOut, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mAdressen.Name, " &
                    "mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, mRapporte.MitarbeiterId, "
        strSql = strSql & " mRapporte.ProAnzahl, mRapporte.Rabatt "

        ' Inner joins link each report row to its employee, service, project and the employee's
        ' address. A row missing any of these partners is left out.
        strSql = strSql & "FROM  (((mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) " &
                    "INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId) " &
                    "INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId) " &
                    "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
        ' There is no WHERE keyword. This AND and every later condition attach to the ON clause of
        ' the last inner join, which filters rows the same way a WHERE would.
        strSql = strSql & "AND mRapporte.MitarbeiterId in (" & strMitId & ") "
        strSql = strSql & "AND mRapporte.ProjekteId in (" & strProjektId & ") "

        If cbohneNV.Checked = True Then
            ' Keeps services with a code below 900000. For example, 899999 stays and 900000 is
            ' dropped.
            strSql = strSql & "AND mLeistungen.LeistungenCode < 900000 "

            If strAuszugKriterien.Length > 0 Then
                strAuszugKriterien = strAuszugKriterien & ", nur verr. Leistungen"
            Else
                strAuszugKriterien = strAuszugKriterien & "Auswahl: Nur verr. Leistungen"
            End If
        End If

        If cbohneBar.Checked = True Then
            ' Drops codes from 400000 to 599999 and the single code 700000. For example, 450000
            ' and 700000 are dropped, while 600000 and 700001 stay.
            strSql = strSql & "AND ((mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode > 599999 ) " &
                       "AND mLeistungen.LeistungenCode <> 700000) "
            If strAuszugKriterien.Length > 0 Then
                strAuszugKriterien = strAuszugKriterien & ", ohne Barauslagen"
            Else
                strAuszugKriterien = strAuszugKriterien & "Auswahl: Ohne Barauslagen"
            End If
        End If

        If Abteilung > 0 Then
            ' A single department id inside IN, the same as an equality test.
            strSql = strSql & "AND mProjekte.AbteilungId in (" & Abteilung & ") "
        End If

        ' Both ends of the date range are inclusive and are passed as parameters added to
        ' objCommand below.
        strSql = strSql & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
        ' Both list types keep FakturenArt '0' and '1'. Budget adds '9' and Aufgaben adds '8'.
        ' With neither radio button checked, no FakturenArt filter is added.
        If rbBudget.Checked = True Then
            strSql = strSql & " and ((mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strSql = strSql & " or mRapporte.FakturenArt = '9')"
        ElseIf rbAufgaben.Checked = True Then
            strSql = strSql & " and ((mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strSql = strSql & " or mRapporte.FakturenArt = '8')"
        End If

        ' Rows are sorted by date, then by the same project key that defined the range (number or
        ' code), then by service code.
        If lblvonProNr.ForeColor = Drawing.Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
            strSql = strSql & " Order By mRapporte.RapporteDatum, mProjekte.ProjekteNummer, mLeistungen.LeistungenCode"
        Else
            strSql = strSql & " Order By mRapporte.RapporteDatum, mProjekte.ProjekteCode, mLeistungen.LeistungenCode"
        End If

        'SQL-Statement starten
        Dim objCommand As New SqlClient.SqlCommand()
        objCommand.CommandText = strSql
        objCommand.Connection = objSqlConnection
        objCommand.CommandType = CommandType.Text
        objCommand.Parameters.AddWithValue("@VonDat", dtpVonDat.Value)
        objCommand.Parameters.AddWithValue("@BisDat", dtpBisDat.Value)

        Try
            objDA.SelectCommand = objCommand
            ' The rows go into the table "SollIstPrintRpt". objDS.Tables(0) below refers to this
            ' table, the only one filled.
            objDA.Fill(objDS, "SollIstPrintRpt")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
            objSqlConnection.Close()
            Exit Sub
        End Try

        objSqlConnection.Close()

        strFirma = gFirmaName                   'Titelzeile der Auswertung
        strZeitbereich = "Auswertungen-Budget-"
        strAuswertung = ""
        strBerichtArt = ""
        ' The two grouping checkboxes choose one of four report files: cbProZu selects lp2 over
        ' lp1, and cbMitZu adds the MZ suffix. The second title line states the same choice in
        ' words.
        If cbProZu.Checked Then
            If cbMitZu.Checked Then
                strAuswertung = GetAuswertung("aus_lp2MZ.rpt")
                strZeitbereich = strZeitbereich & gProjektBezeichnungMZ & " zus.-Mitarbeiter zus.-"
            Else
                strAuswertung = GetAuswertung("aus_lp2.rpt")
                strZeitbereich = strZeitbereich & gProjektBezeichnungMZ & " zus.-Mitarbeiter einz.-"
            End If
        Else
            If cbMitZu.Checked Then
                strAuswertung = GetAuswertung("aus_lp1MZ.rpt")
                strZeitbereich = strZeitbereich & gProjektBezeichnungMZ & " einz.-Mitarbeiter zus.-"
            Else
                strAuswertung = GetAuswertung("aus_lp1.rpt")
                strZeitbereich = strZeitbereich & gProjektBezeichnungMZ & " einz.-Mitarbeiter einz.-"
            End If
        End If

        ' The second title line ends with the caption of the chosen radio button. strArt carries
        ' the plain name "Budget" or "Aufgaben" to the report form.
        If rbBudget.Checked Then
            strZeitbereich = strZeitbereich & rbBudget.Text
            strBerichtArt = "Budget"
        ElseIf rbAufgaben.Checked Then
            strZeitbereich = strZeitbereich & rbAufgaben.Text
            strBerichtArt = "Aufgaben"
        End If

        ' Converts the dates with the default string conversion, so their format follows the
        ' current culture.
        strAuszug = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value    'Textzeile der Auswertung

        ' With no rows, the user only sees a message and no report form is created.
        If objDS.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        Else
            Dim objFrm As New frmAusSollIstRpt
            objFrm.Text = "Auswertung: " & strAuswertung
            objFrm.DsAuswertung = objDS

            objFrm.strBericht = strAuswertung
            objFrm.strZeile1 = strFirma
            objFrm.strZeile2 = strZeitbereich
            objFrm.strZeile3 = strAuszug
            objFrm.strArt = strBerichtArt
            objFrm.strKriterien = strAuszugKriterien

            ' Sort flag for the report form, using the same condition as the project-range choice:
            ' "1" for project number and "0" for project code.
            If gProjektNrAktiv = True And lblvonProNr.ForeColor = Drawing.Color.Blue And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                objFrm.strSort = "1"
            Else
                objFrm.strSort = "0"
            End If

            ' Drucken is called in both cases after bolDirekt is set. Only in preview mode is the
            ' form then shown and the cursor reset.
            If cbDirekt.Checked = True Then
                objFrm.bolDirekt = True
                objFrm.Drucken()
            Else
                objFrm.bolDirekt = False
                objFrm.Drucken()
                Cursor.Current = Cursors.Default
                objFrm.Show()
            End If
        End If

        objDA.Dispose()
        objCommand.Dispose()
        objSqlConnection.Close()

        Exit Sub
    End Sub

    ''' <summary>
    ''' Lists every installed printer and preselects gDruckerSIEMI, first filling it with the
    ''' default printer when it is empty. If the stored name is no longer installed, it rebuilds the
    ''' list and selects the default printer, or the first entry as a last resort.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will be used to provide the display string.
        Dim i As Integer
        Dim pkInstalledPrinters As String
        Dim pd As New Drawing.Printing.PrintDocument
        ' The default printer name comes from a new PrintDocument, whose settings start with the
        ' system default printer.
        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = pd.PrinterSettings.PrinterName
        End If
        For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            pkInstalledPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ComboInstalledPrinters.Items.Add(pkInstalledPrinters)
            If pkInstalledPrinters = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next
        ' No item matched the stored name. The list is cleared before refilling so that no printer
        ' appears twice.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = pd.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            For i = 0 To System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                pkInstalledPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                ComboInstalledPrinters.Items.Add(pkInstalledPrinters)
                If pkInstalledPrinters = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whenever the printer selection changes, its trimmed text becomes gDruckerSIEMI, which
    ''' PopulateInstalledPrintersCombo preselects the next time.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Reacts only when the user is in this combo, not when the helper methods change the selection
    ''' from code. This stops the code-to-number synchronisation from bouncing back and forth. The
    ''' to-pair is then set to the same list positions as the from-pair.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            Call setVonProjekteNummerItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            Call setVonProjekteCodeItem()
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The to-combos only synchronise their partner and do not touch the from-pair, so the range
    ''' can be widened by hand.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            Call setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            Call setbisProjekteCodeItem()
        End If
    End Sub

    ''' <summary>
    ''' Makes project code the active key and pushes the number combos to tab positions 104/105.
    ''' Clicking the label that is already blue does nothing.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblvonPro.Click
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            lblvonPro.ForeColor = Color.Blue
            lblvonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 104
            cmbBisProNr.TabIndex = 105
            strSortPro = "pro"
        End If
    End Sub

    ''' <summary>
    ''' Makes project number the active key. btnOK_Click will then filter and sort by ProjekteNummer
    ''' if both number fields hold text.
    ''' </summary>
    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblvonProNr.Click
        If lblvonProNr.ForeColor = SystemColors.ControlText Then
            lblvonProNr.ForeColor = Color.Blue
            lblvonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 4
            cmbBisProNr.TabIndex = 5
            strSortPro = "pronr"
        End If
    End Sub

    Private Sub ComboInstalledPrinters_SelectionChanged(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

    ''' <summary>
    ''' Records the tab index of checkboxes and the group box when they lose focus, so a later click
    ''' into a date field is treated as a fresh entry.
    ''' </summary>
    Private Sub on_Leave(sender As Object, e As System.EventArgs) Handles GroupBox1.Leave, cbMitZu.Leave, cbProZu.Leave, cbohneBar.Leave, cbohneNV.Leave, cbDirekt.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty from-code resets to the first project with a message. Text matching no item only
    ''' shows a message. A match replaces the typed text with the item's exact display text. In
    ''' every case the number combo is then synchronised.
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
        Call setVonProjekteNummerItem()
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' An empty or unknown to-code falls back to the from-combo's list position, so the range
    ''' becomes a single project.
    ''' </summary>
    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        Call setBisProjekteNummerItem()
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' Typed text that matches no number only shows a message. An empty field with no selection
    ''' gets the first item, and a valid selection gets its exact display text. The code combo is
    ''' then synchronised.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        ElseIf cmbVonProNr.SelectedIndex < 0 Then
            MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            If cmbVonProNr.Items.Count > 0 Then
                cmbVonProNr.SelectedIndex = 0
            End If
        Else
            cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
            cmbVonProNr.Refresh()
        End If
        Call setVonProjekteCodeItem()
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' An unknown typed number copies the from-number's position. An empty field with no selection
    ''' jumps to the last item, giving a range open to the end of the list.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        ElseIf cmbBisProNr.SelectedIndex < 0 Then
            MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            If cmbBisProNr.Items.Count > 0 Then
                cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
            End If
        Else
            cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
            cmbBisProNr.Refresh()
        End If
        Call setbisProjekteCodeItem()
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same checks as cmbVonPro_Leave for the from-employee: empty text falls back to the first
    ''' entry, unknown text only shows a message.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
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
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' An empty to-employee falls back to the from-employee's position, making a single-employee
    ''' range.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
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
        intLastField = sender.tabindex
        Exit Sub
    End Sub


    ''' <summary>
    ''' Text that names no department shows a message, beeps and puts focus back on the combo. Empty
    ''' text is accepted and means no department filter.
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
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clearing the printer text rebuilds the list and reselects the stored or default printer. An
    ''' unknown name sends the focus back to the combo.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            ComboInstalledPrinters.Items.Clear()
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
        Exit Sub
    End Sub

    ''' <summary>
    ''' On entry, the first two characters are selected, so typing overwrites the day segment.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' If the control holds no valid date, it is reset to the start of the financial year, and
    ''' focus and a beep keep the user in the field.
    ''' </summary>
    Private Sub dtpVonDat_Leave(sender As Object, e As EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value()) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' Moves the selection between the segments of the text layout used here: two digits at 0–1, a
    ''' separator at 2, two digits at 3–4, a separator at 5 and four digits from 6.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            ' Left arrow at the start wraps around to the year segment.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right arrow past the year (position 10) wraps back to the day segment. At a segment
            ' start, the selection widens to cover the whole segment.
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            ' After a typed key, the selection moves on to the next segment. For example, with the
            ' caret at 2 and a digit in position 1, it jumps to select the month at 3–4. With the
            ' caret at 5 and a digit in position 4, it jumps to the year at 6–9.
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
    ''' Only the first click after coming from another field chooses a segment from the caret
    ''' position. For example, a click at position 4 selects the month at 3–4. Storing this field's
    ''' tab index afterwards leaves later clicks alone, so the caret can be placed freely.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpVonDat.MouseClick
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
    ''' Same day-segment preselection as for the from-date.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid to-date is reset to today, and focus and a beep keep the user in the field.
    ''' </summary>
    Private Sub dtpBisDat_Leave(sender As Object, e As EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(dtpBisDat.Value()) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
        Exit Sub
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the to-date.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpBisDat.KeyUp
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
    ''' Same first-click segment selection as dtpVonDat_MouseClick, tracked through intLastField
    ''' against this control's tab index.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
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
    ''' Selects the whole text when any of these combos enters edit mode, so the first keystroke
    ''' replaces the old value instead of adding to it.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode,
        cmbAbteilung.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length()
    End Sub

    ''' <summary>
    ''' Moves the from-code combo to the item whose DataValue (ProjekteId) equals the selected
    ''' from-number. With nothing selected, focus goes back to the number combo. The search ends
    ''' only on a match, which the shared dataset provides.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            Dim ProId As Integer = cmbVonProNr.SelectedItem.DataValue
            Dim I As Integer = 0
            Do Until cmbVonPro.Items(I).DataValue = ProId
                I = I + 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(I)
        Else
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The opposite direction: moves the from-number combo to the ProjekteId of the selected
    ''' from-code, or returns focus to the code combo when nothing is selected.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim ProId As Integer = cmbVonPro.SelectedItem.DataValue
            Dim I As Integer = 0
            Do Until cmbVonProNr.Items(I).DataValue = ProId
                I = I + 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(I)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' To-pair counterpart of setVonProjekteCodeItem. It works through DsBisProjekt1, which both
    ''' to-combos are bound to.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            Dim ProId As Integer = cmbBisProNr.SelectedItem.DataValue
            Dim I As Integer = 0
            Do Until cmbBisPro.Items(I).DataValue = ProId
                I = I + 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(I)
        Else
            cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' To-pair counterpart of setVonProjekteNummerItem. It moves the to-number combo to the
    ''' selected to-code's ProjekteId.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim ProId As Integer = cmbBisPro.SelectedItem.DataValue
            Dim I As Integer = 0
            Do Until cmbBisProNr.Items(I).DataValue = ProId
                I = I + 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(I)
        Else
            cmbBisPro.Focus()
        End If
    End Sub

End Class
