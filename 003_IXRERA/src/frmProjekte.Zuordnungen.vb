' Supports the project form: it saves a project's assigned services and employees, validates input
' before saving, fills the lookup combo boxes and lists from SQL Server, and switches the first
' tab between browse and edit mode. Both save methods replace rows rather than merge them: they
' delete every row for the current project and firm, then insert one row per list box entry whose
' key resolves to an id above zero. Project groups are held as a 40-character position string,
' where each position stands for one group and dots fill the empty ones; it is expanded into list
' box lines and packed back again. The grid event handlers track the selected row in gIntRow, load
' that project through DatenLesen and reset the buttons. Much of the state is shared across
' methods, such as gFirma, intProjekteId, SqlString, strModeP and bolChange.
Imports System.Data.SqlClient

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column index of the first sorted column in band 0 of the project grid, written by
    ''' DataGridProjekte_AfterSortChange.
    ''' </summary>
    Private intSortExpression As Short

    ''' <summary>
    ''' Returns True only if the delete and every attempted insert succeeded. Entries whose code
    ''' does not resolve to an id are skipped and do not change the result.
    ''' </summary>
    Public Function DatenLeistungenSpeichern() As Boolean
        '================================================================================
        '== Sub zum Speichern der verrechneten Leistungen
        '================================================================================
        Dim bolContinue As Boolean = True
        ' strJetzt is taken once as text, so every row inserted in this call gets the same
        ' UpdatedDate. The text is converted back when it is assigned to the DateTime parameter.
        Dim strSql As String,
            strJetzt As String = DateTime.Now
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim SqlInsert As New SqlClient.SqlCommand

        '== DB oeffnen
        myConnection.ConnectionString = myConnectionString
        ' The connection is opened outside the Try, so a failure to open is not caught here.
        myConnection.Open()

        '== nun alle Eintraege loeschen (Delete)
        strSql = "DELETE FROM mProjekteLeistungen Where ProjekteId = " & intProjekteId
        strSql &= " And FirmaId = " & gFirma

        ' A failed delete only clears the result flag; the inserts below are still attempted.
        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = strSql
            Sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der alten " & gProjektBezeichnungEW & ": " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            bolContinue = False
        End Try

        '== nun den Listbox-Inhalt speichern (Insert)

        '== Check Listbox
        If lbProjektLeistungen.Items.Count > 0 Then

            Dim iCount As Integer,
                intCounter As Integer,
                intCode As Integer,
                intTemp As String

            ' Each non-empty line must start with a six-digit service code. For example, "000123
            ' Beratung" gives Left 6 = "000123", so intCode = 123, which is then passed to
            ' LeistungenIdLesen.
            For iCount = 0 To (lbProjektLeistungen.Items.Count - 1)
                If lbProjektLeistungen.Items(iCount) <> "" Then
                    Try
                        intCode = CInt(Strings.Left(lbProjektLeistungen.Items(iCount), 6))
                    Catch ex As Exception
                        ' Text that is not numeric becomes code 0. A line is inserted only if
                        ' LeistungenIdLesen returns an id above zero.
                        intCode = 0
                    End Try
                    intCounter = LeistungenIdLesen(intCode)

                    If intCounter > 0 Then

                        ' The loop index is added to each parameter name because the same command
                        ' is reused and its Parameters collection is never cleared. Parameters
                        ' from earlier passes stay in the collection, so names must not repeat
                        ' within one call.
                        intTemp = "@FirmaId" & iCount
                        Dim strFieldFirmaId As String = intTemp
                        intTemp = "@ProjketeId" & iCount
                        Dim strFieldProjekteId As String = intTemp
                        intTemp = "@LeistungenId" & iCount
                        Dim strFieldLeistungenId As String = intTemp
                        intTemp = "@UpdatedBy" & iCount
                        Dim strFieldUpdatedBy As String = intTemp
                        intTemp = "@UpdatedDate" & iCount
                        Dim strFieldUpdatedDate As String = intTemp

                        strSql = "Insert Into mProjekteLeistungen (FirmaId,ProjekteId,LeistungenId,UpdatedBy,UpdatedDate) "
                        strSql &= " Values (" & strFieldFirmaId & ", " & strFieldProjekteId & ", " & strFieldLeistungenId & ", "
                        strSql &= strFieldUpdatedBy & ", " & strFieldUpdatedDate & ") "

                        Try
                            Sqlcmd.Connection = myConnection
                            Sqlcmd.CommandText = strSql

                            Sqlcmd.Parameters.Add(strFieldFirmaId, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                            Sqlcmd.Parameters.Add(strFieldProjekteId, SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                            Sqlcmd.Parameters.Add(strFieldLeistungenId, SqlDbType.Int, 0, "LeistungenId").Value = intCounter
                            Sqlcmd.Parameters.Add(strFieldUpdatedBy, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                            Sqlcmd.Parameters.Add(strFieldUpdatedDate, SqlDbType.DateTime, 0, "UpdatedDate").Value = strJetzt

                            '== Insert-Statement abarbeiten
                            Sqlcmd.ExecuteNonQuery()
                        Catch ex As Exception
                            ' An insert error is reported and the loop goes on with the next line.
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            bolContinue = False
                        End Try
                    End If
                End If
            Next
        End If

        '== DB schliessen
        myConnection.Close()

        DatenLeistungenSpeichern = bolContinue
    End Function
    ''' <summary>
    ''' Works like DatenLeistungenSpeichern for mProjekteMitarbeiter, except that the key of each
    ''' line is its first tab-separated field instead of a fixed six-character code.
    ''' </summary>
    Public Function DatenMitarbeiterSpeichern() As Boolean
        '================================================================================
        '== Sub zum Speichern der verrechneten Mitarbeitende
        '================================================================================
        Dim bolContinue As Boolean = True
        Dim strSql As String,
            strJetzt As String = DateTime.Now
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim SqlInsert As New SqlClient.SqlCommand
        '== DB oeffnen
        myConnection.ConnectionString = myConnectionString
        ' The connection is opened outside the Try, so a failure to open is not caught here.
        myConnection.Open()
        '== nun alle Eintraege loeschen (Delete)
        strSql = "DELETE FROM mProjekteMitarbeiter Where ProjekteId = " & intProjekteId
        strSql &= " And FirmaId = " & gFirma
        ' A failed delete only clears the result flag; the inserts below are still attempted.
        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = strSql
            Sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Fehler beim Löschen der alten Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            bolContinue = False
        End Try
        '== nun den Listbox-Inhalt speichern (Insert)
        '== Check Listbox
        If lbProjektMitarbeiter.Items.Count > 0 Then
            Dim iCount As Integer,
                intCounter As Integer,
                intTemp As String

            Dim strArr() As String

            For iCount = 0 To (lbProjektMitarbeiter.Items.Count - 1)
                If lbProjektMitarbeiter.Items(iCount) <> "" Then
                    Try
                        ' A line such as "ABC<Tab>Name" splits into "ABC" and "Name", and only
                        ' "ABC" is passed to MitarbeiterIdLesen. A line with no tab yields the
                        ' whole line as the first field.
                        strArr = Split(lbProjektMitarbeiter.Items(iCount), vbTab, -1, CompareMethod.Binary)
                    Catch ex As Exception
                        ' If the split fails, an empty key is passed on. A row is inserted only
                        ' when MitarbeiterIdLesen returns an id above zero.
                        ReDim strArr(1)
                        strArr(0) = ""
                    End Try
                    intCounter = MitarbeiterIdLesen(strArr(0))
                    If intCounter > 0 Then

                        ' The index-suffixed names keep the parameters distinct, because the
                        ' shared command gathers parameters across all loop passes.
                        intTemp = "@FirmaId" & iCount
                        Dim strFieldFirmaId As String = intTemp
                        intTemp = "@ProjketeId" & iCount
                        Dim strFieldProjekteId As String = intTemp
                        intTemp = "@MitarbeiterId" & iCount
                        Dim strFieldMitarbeiterId As String = intTemp
                        intTemp = "@UpdatedBy" & iCount
                        Dim strFieldUpdatedBy As String = intTemp
                        intTemp = "@UpdatedDate" & iCount
                        Dim strFieldUpdatedDate As String = intTemp

                        strSql = "Insert Into mProjekteMitarbeiter (FirmaId,ProjekteId,MitarbeiterId,UpdatedBy,UpdatedDate) "
                        strSql &= " Values (" & strFieldFirmaId & ", " & strFieldProjekteId & ", " & strFieldMitarbeiterId & ", "
                        strSql &= strFieldUpdatedBy & ", " & strFieldUpdatedDate & ") "

                        Try
                            Sqlcmd.Connection = myConnection
                            Sqlcmd.CommandText = strSql

                            Sqlcmd.Parameters.Add(strFieldFirmaId, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                            Sqlcmd.Parameters.Add(strFieldProjekteId, SqlDbType.Int, 0, "ProjekteId").Value = intProjekteId
                            Sqlcmd.Parameters.Add(strFieldMitarbeiterId, SqlDbType.Int, 0, "MitarbeiterId").Value = intCounter
                            Sqlcmd.Parameters.Add(strFieldUpdatedBy, SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                            Sqlcmd.Parameters.Add(strFieldUpdatedDate, SqlDbType.DateTime, 0, "UpdatedDate").Value = strJetzt

                            '== Insert-Statement abarbeiten
                            Sqlcmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            bolContinue = False
                        End Try
                    End If
                End If
            Next
        End If
        '== DB schliessen
        myConnection.Close()
        DatenMitarbeiterSpeichern = bolContinue
    End Function
    ''' <summary>
    ''' The return value depends only on the three mandatory checks. The lock checks further down
    ''' can clear the lock checkbox, but they never make the result False.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        '== Validation-Check: Pflichtfelder muessen gefuellt sein
        Dim bolContinue As Boolean = True
        ' The checks run in order, and only the first missing field is reported. The project
        ' number is required only when gProjektNrAktiv is set.
        If txtProCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Bezeichnung erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolContinue = False
        ElseIf txtProNr.Text.Trim.Length = 0 And gProjektNrAktiv Then
            MsgBox("Bitte " & gProjektBezeichnungEZ & "-Nr erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolContinue = False
        ElseIf intAdressenId = 0 Then
            MsgBox("Bitte Adresse wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolContinue = False
        End If

        '== Wenn Ansatz leer ist, dann 0 setzen
        If txtAnsatzBetrag.Text.Trim = "" Then
            ' An empty rate is normalised before the numeric test below, so CDbl does not see an
            ' empty string.
            txtAnsatzBetrag.Text = "0.00"
        End If

        ' The rate type is forced to 9 only after valid input. For example, a rate of "120.00"
        ' sets the combo to "9", while "0.00" leaves it as it is.
        If bolContinue Then
            '== Bei Ansaetzen mit Betrag den Ansatztyp 9 zuweisen
            If CDbl(fncRemoveFormatControl(txtAnsatzBetrag.Text)) > 0 Then
                cmbAnsatz.Text = "9"
            End If
        End If

        ' The code and number fields are passed through fncText even when validation has failed.
        txtProCode.Text = fncText(txtProCode.Text)
        txtProNr.Text = fncText(txtProNr.Text)

        '== Abfrage, ob das Projekt bereits gesperrt ist.
        Dim bolDaten As Boolean
        ' A new project (id 0) counts as already locked, so the open-item checks below are skipped
        ' for it.
        If intProjekteId > 0 Then
            bolDaten = ProjektGesperrt(intProjekteId)
        Else
            bolDaten = True
        End If
        '== Abfrage, ob alle offenen Leistungen abverrechnet sind.
        If cbProjektGesperrt.Checked And bolDaten = False Then
            ' The firm setting is read anew on each validation. VB's And does not short-circuit,
            ' so OffeneLeistungenVorhanden is also called when the setting allows locking.
            bolProjekteSperrenMitOffenenLeistungen = LesenFirmadaten("ProjekteSperrenMitOffenenLeistungen")
            ' The project id is looked up again by code, from the trimmed code text.
            If OffeneLeistungenVorhanden(ProjekteIdLesen(txtProCode.Text.Trim)) And bolProjekteSperrenMitOffenenLeistungen = False Then
                MsgBox(txtProCode.Text & " hat noch offene Leistungen und kann nicht gesperrt werden!", MsgBoxStyle.Information, "SIEMI")
                '== reset Checkbox Projekt sperren
                cbProjektGesperrt.Checked = False
            End If
        End If
        '== Abfrage, ob alle offenen Pendenzen abverrechnet sind.
        If gPendenzenverwaltung And cbProjektGesperrt.Checked And bolDaten = False Then
            ' The open-tasks check runs only when task management (gPendenzenverwaltung) is
            ' enabled, and it unchecks the lock box the same way as the services check.
            If PendenzenOffene(ProjekteIdLesen(txtProCode.Text.Trim)) Then
                MsgBox(txtProCode.Text & " hat noch offene Pendenzen und kann nicht gesperrt werden!", MsgBoxStyle.Information, "SIEMI")
                '== reset Checkbox Projekt sperren
                cbProjektGesperrt.Checked = False
            End If
        End If
        DatenUeberpruefung = bolContinue
    End Function
    ''' <summary>
    ''' The blank first entry lets the user choose no department.
    ''' </summary>
    Private Sub PopulateAbteilung()
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim mySQLDataReader As SqlClient.SqlDataReader

        ' SqlString is a member-level string that each Populate method overwrites. The query
        ' selects all columns, so the department name is read by ordinal position 2, which depends
        ' on the column order of mAbteilung.
        SqlString = "SELECT * from mAbteilung where FirmaId = " & gFirma
        SqlString &= " ORDER BY AbteilungName"
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = SqlString
            mySQLDataReader = Sqlcmd.ExecuteReader()

            cmbAbteilung.Items.Clear()
            cmbAbteilung.Items.Add("")
            While mySQLDataReader.Read
                cmbAbteilung.Items.Add(mySQLDataReader.GetSqlString(2))
            End While
            mySQLDataReader.Close()

        Catch exception As Exception
            MsgBox(exception.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
    End Sub
    ''' <summary>
    ''' Adds the rate types "1" to "9" without clearing the list first. Type "9" is the one
    ''' DatenUeberpruefung assigns to rates with an amount.
    ''' </summary>
    Private Sub PopulateAnsatzNr()
        Dim i As Short

        For i = 1 To 9
            cmbAnsatz.Items.Add(CStr(i))
        Next i
    End Sub
    ''' <summary>
    ''' The list starts with a blank entry, followed by the employee short codes sorted
    ''' alphabetically.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim mySQLDataReader As SqlClient.SqlDataReader

        SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
        SqlString &= " ORDER BY Kurzzeichen"
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = SqlString
            mySQLDataReader = Sqlcmd.ExecuteReader()

            cmbMitarbeiter.Items.Clear()
            cmbMitarbeiter.Items.Add("")
            While mySQLDataReader.Read
                cmbMitarbeiter.Items.Add(mySQLDataReader.GetSqlString(0))
            End While
            mySQLDataReader.Close()
        Catch exception As Exception
            MsgBox(exception.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
    End Sub
    ''' <summary>
    ''' Only currencies with WaehrungFlag '0' are listed, after the leading currency gLeitWaehrung,
    ''' which is always placed first.
    ''' </summary>
    Private Sub PopulateWaehrung()
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim mySQLDataReader As SqlClient.SqlDataReader

        SqlString = "SELECT Code from mWaehrung where FirmaId = " & gFirma
        SqlString &= " And WaehrungFlag = '0'"
        SqlString &= " ORDER BY Code"
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = SqlString
            mySQLDataReader = Sqlcmd.ExecuteReader()

            ' The query runs before the list is cleared, so if the query fails the existing
            ' entries are kept.
            cmbWaehrung.Items.Clear()
            '== Als erster Eintrag der Liste die Leitwährung anzeigen
            cmbWaehrung.Items.Add(gLeitWaehrung)
            While mySQLDataReader.Read
                cmbWaehrung.Items.Add(mySQLDataReader.GetSqlString(0))
            End While
            mySQLDataReader.Close()
        Catch exception As Exception
            MsgBox(exception.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
    End Sub
    ''' <summary>
    ''' Fills the service group combo with a blank entry followed by all group descriptions sorted
    ''' by name.
    ''' </summary>
    Private Sub PopulateLstGruppen()
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim mySQLDataReader As SqlClient.SqlDataReader

        'Daten für Listbox lesen und anzeigen
        SqlString = "SELECT Bezeichnung from mLeistungenGruppen"
        SqlString &= " ORDER BY Bezeichnung"
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()

        Try
            Sqlcmd.Connection = myConnection
            Sqlcmd.CommandText = SqlString
            mySQLDataReader = Sqlcmd.ExecuteReader()
            '== Komboeditor mit ein paar Eintraegen fuellen
            cmbLeistungenGruppen.Items.Clear()
            cmbLeistungenGruppen.Items.Add("")

            While mySQLDataReader.Read
                cmbLeistungenGruppen.Items.Add(mySQLDataReader.GetSqlString(0))
            End While

            mySQLDataReader.Close()

        Catch exception As Exception
            MsgBox(exception.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        myConnection.Close()
    End Sub
    ''' <summary>
    ''' Switches the first tab back to browse mode: strModeP "" marks browse mode, and the
    ''' navigation buttons are enabled again. Delete is enabled only when gSIEMIStation is False.
    ''' </summary>
    Public Sub Seite1Sperren()
        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        If gSIEMIStation = False Then btnDelete1.Enabled = True
        btnPrev1.Enabled = True
        btnNext1.Enabled = True
        btnFirst1.Enabled = True
        btnLast1.Enabled = True
        strModeP = ""
        ToolTip1.SetToolTip(btnNeu1, gProjektBezeichnungEZ & " erfassen")
        ToolTip1.SetToolTip(btnClose1, " Fenster schliessen")
    End Sub
    ''' <summary>
    ''' Enters edit mode only once: from browse mode, with bolChange set, and not on a station.
    ''' Because strModeP becomes "Edit", later calls do nothing until Seite1Sperren resets it.
    ''' </summary>
    Private Sub Seite1Geaendert()
        If strModeP = "" And bolChange And gSIEMIStation = False Then
            strModeP = "Edit"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            ' Navigation and delete are disabled so that the record being edited cannot be left
            ' before it is saved or cancelled.
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            ToolTip1.SetToolTip(btnNeu1, gProjektBezeichnungEZ & " speichern")
            ToolTip1.SetToolTip(btnClose1, "Erfassung abbrechen")
        End If
    End Sub
    ''' <summary>
    ''' Expands a 40-position group string into list box lines formatted as
    ''' "Code&lt;Tab&gt;Beschreibung".
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        Dim myConnection As New SqlClient.SqlConnection
        Dim Sqlcmd As New SqlClient.SqlCommand
        Dim mySQLDataReader As SqlClient.SqlDataReader
        Dim strSql As String
        Dim strListe As String = ""

        ' An empty input is replaced by 40 dots, the form of a string with no groups set, before
        ' ProjektGruppenReturn builds the IN list from it.
        If strProjektGruppen = "" Then
            strProjektGruppen = "........................................"
        End If

        If strProjektGruppen <> "" Then
            strListe = ProjektGruppenReturn(strProjektGruppen.Trim)
        End If

        ' If the IN list comes back empty, the list box is simply cleared and no query is sent.
        If strListe <> "" Then

            SqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
            SqlString &= "FirmaID = " & gFirma & " and Code In (" & strListe & ") Order By Code"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                Sqlcmd.Connection = myConnection
                Sqlcmd.CommandText = SqlString
                mySQLDataReader = Sqlcmd.ExecuteReader()

                lbProjektGruppen.Items.Clear()
                While mySQLDataReader.Read
                    '== Aufbereitung ins Format: "Nr.Tab-Bezeichnung"
                    strSql = mySQLDataReader.GetString(1)
                    strSql &= vbTab
                    strSql &= mySQLDataReader.GetString(2)
                    lbProjektGruppen.Items.Add(strSql)
                End While

                mySQLDataReader.Close()

            Catch exception As Exception
                MsgBox(exception.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            myConnection.Close()

        Else
            lbProjektGruppen.Items.Clear()
        End If

        '== Gruppen in Listbox einlesen === END ===

    End Sub
    ''' <summary>
    ''' Packs the list box back into a 40-character string. The first two characters of each line
    ''' give the position, and the third character is the value written at that position.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim iCount As Integer
        Dim strListefull As String = "........................................"
        Dim intListeCode As Integer = 0, strListeWert As String = ""

        For iCount = 0 To (lbProjektGruppen.Items.Count - 1)
            If lbProjektGruppen.Items(iCount) <> "" Then
                intListeCode = CInt(Strings.Left(lbProjektGruppen.Items(iCount), 2))
                strListeWert = Mid(lbProjektGruppen.Items(iCount), 3, 1)
            End If
            ' For "05X..." the code is 5 and the value is "X". This gives Left(s,4) & "X" &
            ' Right(s,35), which keeps the length at 40. An empty line reuses the previous code
            ' and value, so it writes the same position again. Codes must lie between 1 and 40.
            strListefull = Strings.Left(strListefull, intListeCode - 1) & strListeWert & Strings.Right(strListefull, 40 - intListeCode)
        Next
        ProjektGruppenZuString = strListefull
    End Function
    ''' <summary>
    ''' bolChange is held False while the fields are reset and reloaded, so that Seite1Geaendert
    ''' does not switch to edit mode during loading. It is set back to True at the end.
    ''' </summary>
    Private Sub DataGridProjekte_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bolChange = False
        FelderNeu()
        Dim strProjektId As String
        Dim intRowsTotal As Integer = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
        If DataGridProjekte.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridProjekte.ActiveRow) Then
                gIntRow = DataGridProjekte.ActiveRow.Index
            End If
        End If
        ' With rows present, a negative index falls back to the first row. An index outside the
        ' row count resets gIntRow to 0 and loads nothing.
        If CBool(intRowsTotal > 0) And CBool(gIntRow < 0) Then gIntRow = 0
        If CBool(gIntRow >= 0) And CBool(gIntRow < intRowsTotal) Then
            ' The project id is read from cell 1 of the display row at gIntRow.
            strProjektId = CStr(DataGridProjekte.DisplayLayout.Rows(gIntRow).Cells(1).Value)
            DatenLesen(strProjektId)
        Else
            gIntRow = 0
        End If

        ' Double-click opens the detail tab and maps Escape to Close/Cancel and Enter to New/Save.
        TabControl1.SelectedTab = TabPage2
        ToolStripStatusLabel2.Text = ""
        Me.CancelButton = Me.btnClose1
        Me.AcceptButton = Me.btnNeu1
        Seite1Sperren()
        bolChange = True
    End Sub
    ''' <summary>
    ''' Loads the selected project the same way as the double-click handler, but stays on the
    ''' current tab and does not toggle bolChange.
    ''' </summary>
    Private Sub DataGridProjekte_AfterSelectChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strProjektId As String
        Dim intRowsTotal As Integer = 0
        intRowsTotal = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count
        If DataGridProjekte.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridProjekte.ActiveRow) Then
                gIntRow = DataGridProjekte.ActiveRow.Index
            End If
        End If
        If CBool(intRowsTotal > 0) And CBool(gIntRow < 0) Then gIntRow = 0
        If CBool(gIntRow >= 0) And CBool(gIntRow < intRowsTotal) Then
            strProjektId = CStr(DataGridProjekte.DisplayLayout.Rows(gIntRow).Cells(1).Value)
            DatenLesen(strProjektId)
            '== status Seite 1 neu berechnen
            Call Seite1Sperren()
        Else
            gIntRow = 0
        End If
    End Sub
    ''' <summary>
    ''' Records only the first sorted column of band 0, with strSortDirection "1" for ascending and
    ''' "2" for any other indicator.
    ''' </summary>
    Private Sub DataGridProjekte_AfterSortChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim intTemp As Infragistics.Win.UltraWinGrid.SortedColumnsCollection
        'Determine which column we are sorting
        If DataGridProjekte.DisplayLayout.Bands(0).HasSortedColumns Then
            intTemp = DataGridProjekte.DisplayLayout.Bands(0).SortedColumns
            If intTemp.Count > 0 Then
                Me.intSortExpression = CShort(intTemp(0).Index)
                If DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                    Me.strSortDirection = "1"
                Else
                    Me.strSortDirection = "2"
                End If
            End If
        End If
    End Sub
End Class
