' Sets up and saves the filter choices of a report form. On load it restores the user's last
' settings from HKCU\Software\IXRERA\AuswertungenUmsatzliste, fills the project, employee,
' service, department and rate combos with rows filtered by gFirma, and relabels controls with the
' configured project terms. On closing it writes the settings back under the same value names.
' Project and address groups pass between this form and their pick dialogs as a 40-character
' string of dots with one marker character per position. The ...ZuString functions build that
' string from the list boxes, and the ...Lesen methods turn it back into list entries. strSortPro
' is shared state: load sets it before the project combos are filled, and it decides which combo
' drives their first synchronisation and which one gets focus.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Win32

Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form opens. It sets the date range to run from the start of the business
    ''' year to today, then restores the saved settings or applies defaults. Next it fills the
    ''' combos, and last it adapts labels, visibility and focus to the project globals. The combos
    ''' are filled after strSortPro is known, because both project fill methods read it.
    ''' </summary>
    Private Sub frmAusUms_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        PopulateInstalledPrintersCombo()
        Me.dtpVonDat.Value = gBeginnGeschaeftsJahr
        Me.dtpBisDat.Value = Date.Today
        ' Saved values are read only when funcRegistry reports the value Leistungen under the
        ' IXRERA key. Otherwise the Else branch applies the defaults.
        If (funcRegistry("CurrentUser", "AuswertungenUmsatzliste", "Leistungen", "IXRERA")) Then
            ' The key is opened writable, although this branch only reads from it.
            Dim regSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenUmsatzliste", True)
            Dim RegValue As Short
            ' From here on, any runtime error in this procedure jumps to the Fehler label. A
            ' partly read registry then falls back to the full default set.
            On Error GoTo Fehler
            'Radiobuttons
            RegValue = regSoftware.GetValue("Leistungen")
            ' The codes 1 to 5 are the same ones that frmAusUms_Closing writes, so the two
            ' mappings must be changed together.
            Select Case RegValue
                Case 1
                    Me.rbAlle.Checked = True
                Case 2
                    Me.rbOffene.Checked = True
                Case 3
                    Me.rbFakturierte.Checked = True
                Case 4
                    Me.rbAufgaben.Checked = True
                Case 5
                    Me.rbBudget.Checked = True
            End Select


            RegValue = regSoftware.GetValue("Sortierung")
            Select Case RegValue
                Case 1
                    Me.rbSortPro.Checked = True
                Case 2
                    Me.rbSortHon.Checked = True
                Case 3
                    Me.rbSortTotal.Checked = True
            End Select

            RegValue = regSoftware.GetValue("Richtung")
            Select Case RegValue
                Case 1
                    Me.rbAuf.Checked = True
                Case 2
                    Me.rbAb.Checked = True
            End Select

            ' A missing value compares unequal to 1, so the checkbox ends up unchecked. The same
            ' holds for each check below.
            If regSoftware.GetValue("NachFakturaDatum") = 1 Then
                Me.cbFakDat.Checked = True
            Else
                Me.cbFakDat.Checked = False
            End If

            If regSoftware.GetValue("mitBudget") = 1 Then
                Me.cbmitBudget.Checked = True
            Else
                Me.cbmitBudget.Checked = False
            End If

            If regSoftware.GetValue("mitAkonto") = 1 Then
                Me.cbAkonto.Checked = True
            Else
                Me.cbAkonto.Checked = False
            End If

            If regSoftware.GetValue("UmsatzProMitarbeiter") = 1 Then
                Me.cbProMit.Checked = True
            Else
                Me.cbProMit.Checked = False
            End If

            If regSoftware.GetValue("UmsatzProAdresse") = 1 Then
                Me.cbProAdr.Checked = True
            Else
                Me.cbProAdr.Checked = False
            End If

            If regSoftware.GetValue("AlleProjekte") = 1 Then
                Me.cbAllePro.Checked = True
            Else
                Me.cbAllePro.Checked = False
            End If

            If regSoftware.GetValue("mitnvStd") = 1 Then
                Me.cbnverr.Checked = True
            Else
                Me.cbnverr.Checked = False
            End If

            ' "pro" is the default when SortPro has never been written. Only "pronr" changes
            ' behaviour later (project-number combos get focus and drive the sync), and any other
            ' value acts like "pro".
            strSortPro = regSoftware.GetValue("SortPro", "pro")

            Me.txtProBudget.Value = regSoftware.GetValue("ProzentBudget", 0)

            regSoftware.Close()
            regSoftware = Nothing
        Else
' Reached either when no saved settings exist or through On Error after a failed read. Both paths
' leave the same defaults: all services, sort by project, ascending, every checkbox cleared.
Fehler:
            Me.rbAlle.Checked = True
            Me.rbSortPro.Checked = True
            Me.rbAuf.Checked = True
            Me.cbFakDat.Checked = False
            Me.cbmitBudget.Checked = False
            Me.cbAkonto.Checked = False
            Me.cbProMit.Checked = False
            Me.cbProAdr.Checked = False
            Me.cbAllePro.Checked = False
            Me.cbnverr.Checked = False
            strSortPro = "pro"
        End If

        ' A positive gRapportJahr shows an extra label and text box, and the label text comes from
        ' gRapportZusatz. When it is 0 or negative, both stay hidden.
        If gRapportJahr > 0 Then
            Me.lblRapZusatz.Text = gRapportZusatz
            Me.lblRapZusatz.Visible = True
            Me.txtRapZusatz.Visible = True
        Else
            Me.lblRapZusatz.Visible = False
            Me.txtRapZusatz.Visible = False
        End If
        Me.txtProBudget.Value = 0

        ' Both project fill methods need strSortPro to be final at this point, because it picks
        ' which combo they select first.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()

        PopulateMitarbeiter()
        PopulateLeistungen()
        PopulateAbteilungen()
        PopulateStdAnsaetze()

        '***********************  Beschriftung zuweisen  ******************************
        rbSortPro.Text = gProjektBezeichnungEZ & " bzw. -Nr."
        cbAllePro.Text = "alle " & gProjektBezeichnungMZ
        lblvonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblvonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        lblAbteilung.Text = "Abteilung " & gProjektBezeichnungMZ
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")


        ' With project numbers turned off, the number combos are hidden and moved to tab positions
        ' 102 and 103. The sort mode is forced back to "pro". This reset comes after the project
        ' combos were filled, so it only affects the focus choice below and the value saved on
        ' close.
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

        ' The label of the combo that gets the first focus is coloured blue, to show which field
        ' is the primary project selector.
        If strSortPro = "pronr" Then
            lblvonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblvonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If

        ' Last guard, so that txtProBudget never holds a non-numeric value after load.
        If Not (IsNumeric(txtProBudget.Value)) Then txtProBudget.Value = 0
    End Sub

    ''' <summary>
    ''' Saves the current choices when the form closes, under the value names that frmAusUms_Load
    ''' reads. The registry key must already exist: OpenSubKey does not create it, and the code
    ''' continues with the key it returns.
    ''' </summary>
    Private Sub frmAusUms_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim strLeistung As Integer
        Dim strSortierung As Integer
        Dim strRichtung As Integer

        ' Maps the checked radio button to the codes 1 to 5 used by load. If no button in the
        ' group is checked, 0 is stored. Load ignores 0, so the designer default shows next time.
        If rbAlle.Checked Then
            strLeistung = 1
        ElseIf rbOffene.Checked Then
            strLeistung = 2
        ElseIf rbFakturierte.Checked Then
            strLeistung = 3
        ElseIf rbAufgaben.Checked Then
            strLeistung = 4
        ElseIf rbBudget.Checked Then
            strLeistung = 5
        End If

        If rbSortPro.Checked Then
            strSortierung = 1
        ElseIf rbSortHon.Checked Then
            strSortierung = 2
        ElseIf rbSortTotal.Checked Then
            strSortierung = 3
        End If

        ' Only two directions exist, so anything other than ascending is saved as 2.
        If rbAuf.Checked Then
            strRichtung = 1
        Else
            strRichtung = 2
        End If

        Dim regSoftware As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenUmsatzliste", True)
        'Leistungen
        regSoftware.SetValue("Leistungen", strLeistung)

        'Sortierung
        regSoftware.SetValue("Sortierung", strSortierung)

        'Richtung
        regSoftware.SetValue("Richtung", strRichtung)

        'Checkbuttons
        If cbFakDat.Checked = True Then
            ' Each checkbox is stored as 1 or 0, because load tests each one for equality with 1.
            regSoftware.SetValue("NachFakturaDatum", 1)
        Else
            regSoftware.SetValue("NachFakturaDatum", 0)
        End If

        If cbmitBudget.Checked = True Then
            regSoftware.SetValue("MitBudget", 1)
        Else
            regSoftware.SetValue("MitBudget", 0)
        End If

        If cbAkonto.Checked = True Then
            regSoftware.SetValue("mitAkonto", 1)
        Else
            regSoftware.SetValue("mitAkonto", 0)
        End If

        If cbProMit.Checked = True Then
            regSoftware.SetValue("UmsatzProMitarbeiter", 1)
        Else
            regSoftware.SetValue("UmsatzProMitarbeiter", 0)
        End If

        If cbProAdr.Checked = True Then
            regSoftware.SetValue("UmsatzProAdresse", 1)
        Else
            regSoftware.SetValue("UmsatzProAdresse", 0)
        End If

        If cbAllePro.Checked = True Then
            regSoftware.SetValue("AlleProjekte", 1)
        Else
            regSoftware.SetValue("AlleProjekte", 0)
        End If

        If cbnverr.Checked = True Then
            regSoftware.SetValue("mitnvStd", 1)
        Else
            regSoftware.SetValue("mitnvStd", 0)
        End If

        ' strSortPro is saved as it stands now, including the "pro" reset made at load when
        ' project numbers are inactive.
        regSoftware.SetValue("SortPro", strSortPro)
        ' The percentage is written only when numeric. A non-numeric entry therefore keeps
        ' whatever ProzentBudget was stored before.
        If IsNumeric(txtProBudget.Value) Then regSoftware.SetValue("ProzentBudget", txtProBudget.Value)
        regSoftware.Close()
        regSoftware = Nothing

    End Sub

    ''' <summary>
    ''' Loads all projects of the current firm into the shared DataSet DsVonProjekt1. That DataSet
    ''' is bound to both the name combo and the number combo for the range start, and both are
    ''' preselected with the first project.
    ''' </summary>
    Public Sub PopulateVonProjekteCode()
        Try
            Dim strSQL As String

            strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL = strSQL & " FirmaId= @FirmaId"

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQL
            SqlDataAdapter1.SelectCommand.Parameters.Clear()
            SqlDataAdapter1.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            SqlDataAdapter1.SelectCommand.ExecuteReader()

            ' Clearing first keeps repeated calls from adding the projects twice to the DataSet.
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)
            Me.cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1
            'Beim ersten Aufruf das erste Projekt nehmen
            If Me.cmbVonPro.Items.Count > 0 Then
                Dim strKri As Integer = 0
                Dim intTemp As Integer
                'Hier in Abhängigkeit von der Sortierung Initialisieren
                If strSortPro = "pronr" Then
                    Me.cmbVonProNr.SelectedIndex = 0
                    intTemp = cmbVonProNr.SelectedItem.DataValue
                    While Me.cmbVonPro.Items(strKri).DataValue <> intTemp
                        strKri = strKri + 1
                    End While
                    Me.cmbVonPro.SelectedItem = Me.cmbVonPro.Items(strKri)
                Else
                    Me.cmbVonPro.SelectedIndex = 0
                    intTemp = cmbVonPro.SelectedItem.DataValue
                    While Me.cmbVonProNr.Items(strKri).DataValue <> intTemp
                        strKri = strKri + 1
                    End While
                    Me.cmbVonProNr.SelectedItem = Me.cmbVonProNr.Items(strKri)
                End If

            End If

        Catch exc As SqlClient.SqlException
            ' Only SqlException is handled here, and the connection opened above is closed so a
            ' later call can open it again.
            MsgBox("Fehler beim Einlesen der Projekte: " & exc.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as PopulateVonProjekteCode, but for the range end. It fills DsBisProjekt1 through
    ''' SqlDataAdapter2 and preselects the last project instead of the first, so the default range
    ''' covers every project in the combos.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()
        Try
            Dim strSQL As String

            strSQL = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            strSQL = strSQL & " FirmaId= @FirmaId"

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = strSQL
            SqlDataAdapter2.SelectCommand.Parameters.Clear()
            SqlDataAdapter2.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            SqlDataAdapter2.SelectCommand.ExecuteReader()

            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)
            Me.cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1
            'Beim ersten Aufruf das letzte Projekt nehmen
            If Me.cmbBisPro.Items.Count > 0 Then
                Dim strKri As Integer = 0
                Dim intTemp As Integer
                'Hier in Abhängigkeit von der Sortierung Initialisieren
                If strSortPro = "pronr" Then
                    ' The last index is Count - 1. With 25 projects, index 24 is selected, and the
                    ' other combo is then scanned from index 0 for the matching DataValue.
                    Me.cmbBisProNr.SelectedIndex = Me.cmbBisProNr.Items.Count - 1
                    intTemp = cmbBisProNr.SelectedItem.DataValue
                    While Me.cmbBisPro.Items(strKri).DataValue <> intTemp
                        strKri = strKri + 1
                    End While
                    Me.cmbBisPro.SelectedItem = Me.cmbBisPro.Items(strKri)
                Else
                    Me.cmbBisPro.SelectedIndex = Me.cmbBisPro.Items.Count - 1
                    intTemp = cmbBisPro.SelectedItem.DataValue
                    While Me.cmbBisProNr.Items(strKri).DataValue <> intTemp
                        strKri = strKri + 1
                    End While
                    Me.cmbBisProNr.SelectedItem = Me.cmbBisProNr.Items(strKri)
                End If

            End If

        Catch exc As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & exc.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the start and end employee combos and cmbZust with the short codes of the firm's
    ''' employees. It then preselects the first code as the start, the last as the end, and the
    ''' empty entry in cmbZust. No query runs unless myDatabase is "MSSQL".
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection
            Dim myDataReader As SqlClient.SqlDataReader
            Dim myCommand As New SqlClient.SqlCommand

            'SQL-Query
            Dim strSQL As String
            strSQL = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
            ' Sorting by short code makes index 0 and the last index the alphabetical bounds,
            ' which are the defaults selected below.
            strSQL = strSQL & " ORDER BY Kurzzeichen"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                'Command-Objekt das die SQL-Liste mit den Kurzzeichen der Mitarbeiter
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                myDataReader = myCommand.ExecuteReader()

                Me.cmbVonMit.Items.Clear()
                Me.cmbBisMit.Items.Clear()
                Me.cmbZust.Items.Clear()
                Me.cmbZust.Items.Add("")
                'Jeden Datensatz in die ComboBox speichern
                While myDataReader.Read()
                    Me.cmbVonMit.Items.Add(myDataReader.GetString(0))
                    Me.cmbBisMit.Items.Add(myDataReader.GetString(0))
                    Me.cmbZust.Items.Add(myDataReader.GetString(0))
                End While
                myDataReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
        If Me.cmbZust.Items.Count > 0 Then Me.cmbZust.SelectedIndex = 0

        If Me.cmbVonMit.Items.Count > 0 Then Me.cmbVonMit.SelectedIndex = 0
        ' With no employees this sets -1 from Count - 1.
        Me.cmbBisMit.SelectedIndex = Me.cmbBisMit.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Fills the start and end service combos with entries of the form "code - Bezeichnung". The
    ''' first entry is selected as the start and the last added entry as the end. zaehler counts the
    ''' added entries for that end index.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim mystring, myBed As String

        Dim zaehler As Integer = 0
        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlClient.SqlConnection

            Dim myCommand, myCommand2 As New SqlClient.SqlCommand

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()


            myBed = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = @FirmaId"
            ' Ascending code order makes the selected first and last entries the lowest and
            ' highest service codes.
            myBed = myBed & " order by LeistungenCode ASC "

            myCommand.Connection = myConnection
            myCommand.CommandText = myBed


            Try
                myCommand2.Connection = myConnection
                myCommand2.CommandText = myBed
                ' The rows are read through myCommand2, which is the only command that gets the
                ' @FirmaId parameter.
                myCommand2.Parameters.AddWithValue("@FirmaId", gFirma)

                Dim myDataReader As SqlClient.SqlDataReader
                myDataReader = myCommand2.ExecuteReader()

                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()
                While myDataReader.Read()

                    'hier wird nun das zu übertragene Feld zusammengesetzt
                    'erste Stelle
                    If myDataReader.IsDBNull(0) Then
                        mystring = "000000 - "
                    Else
                        mystring = myDataReader.GetInt32(0) & " - "
                    End If

                    'zweite Stelle
                    If Not (myDataReader.IsDBNull(1)) Then
                        mystring = mystring & myDataReader.GetString(1)
                    End If

                    If mystring.Trim.Length > 0 Then
                        Me.cmbVonLst.Items.Add(mystring)
                        Me.cmbBisLst.Items.Add(mystring)

                        zaehler = zaehler + 1
                    End If
                End While
                myDataReader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try

            myConnection.Close()


            If Me.cmbVonLst.Items.Count > 0 Then Me.cmbVonLst.SelectedIndex = 0
            ' zaehler - 1 is the index of the last added entry. With 12 services that is 11.
            Me.cmbBisLst.SelectedIndex = zaehler - 1

        ElseIf myDatabase = "Pervasive" Then


        End If

    End Sub

    ''' <summary>
    ''' Fills cmbAbteilung with the firm's department names behind an empty first entry. NULL names
    ''' are skipped, and no entry is preselected here.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection
            Dim myDataReader As SqlClient.SqlDataReader
            Dim myCommand As New SqlClient.SqlCommand

            'SQL-Query
            Dim strSQL As String
            strSQL = "SELECT AbteilungName from mAbteilung where FirmaId = @FirmaId"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                myDataReader = myCommand.ExecuteReader()

                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")
                'Jeden Datensatz in die ComboBox speichern
                While myDataReader.Read()
                    If (Not myDataReader.IsDBNull(0)) Then
                        cmbAbteilung.Items.Add(myDataReader.GetString(0))
                    End If
                End While
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            myConnection.Close()

        ElseIf myDatabase = "Pervasive" Then


        End If
    End Sub

    ''' <summary>
    ''' Offers an empty choice plus rate numbers 1 to 8 as fixed text entries. No database query is
    ''' involved.
    ''' </summary>
    Private Sub PopulateStdAnsaetze()
        Me.cmbAnsatzNr.Items.Clear()
        Me.cmbAnsatzNr.Items.Add("")
        Me.cmbAnsatzNr.Items.Add("1")
        Me.cmbAnsatzNr.Items.Add("2")
        Me.cmbAnsatzNr.Items.Add("3")
        Me.cmbAnsatzNr.Items.Add("4")
        Me.cmbAnsatzNr.Items.Add("5")
        Me.cmbAnsatzNr.Items.Add("6")
        Me.cmbAnsatzNr.Items.Add("7")
        Me.cmbAnsatzNr.Items.Add("8")
    End Sub


    ''' <summary>
    ''' Opens the project group dialog with the current selection encoded as a 40-character string.
    ''' When the dialog ends with OK, the string it returns is used to rebuild lbProjektgruppen. On
    ''' Cancel the list stays unchanged.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        Dim strProGru As String
        Dim frmProGru As frmProjektGruppen

        'Projekte auslesen
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        strProGru = ProjektGruppenZuString()

        frmProGru = New frmProjektGruppen
        frmProGru.strPProGru = strProGru

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If (frmProGru.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            strProGru = frmProGru.strPProGru

            'Anzeige aufbauen
            ProjektGruppenLesen(strProGru)
            Me.lbProjektgruppen.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Works like btnProGru_Click for address groups. An empty strPSuchschluessel is handed to
    ''' frmAdressgruppen as well.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Dim strAdrGru As String
        Dim frmAdrGru As frmAdressgruppen

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        strAdrGru = AdressGruppenZuString()

        frmAdrGru = New frmAdressgruppen
        frmAdrGru.strPAdrgru = strAdrGru
        frmAdrGru.strPSuchschluessel = ""

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        If (frmAdrGru.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            strAdrGru = frmAdrGru.strPAdrgru

            'Anzeige aufbauen
            AdressGruppenLesen(strAdrGru)
            Me.lbAdressgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Turns a group string back into list entries. Empty input becomes 40 dots,
    ''' ProjektGruppenReturn builds the text of the IN list, and the matching groups of the firm are
    ''' listed as "Code&lt;Tab&gt;Beschreibung" sorted by code. If ProjektGruppenReturn yields an
    ''' empty string, the list is cleared without a query.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)
        '***************************************************************************
        '*  Aufgabe: Liest aus der Datenbank die Projektgruppen und gibt diese aus *
        '*                                                                         *
        '*  Parameter:  strProjektGruppen = String zu den Projektgruppen oder "."  *
        '*                                                                         *
        '***************************************************************************

        Dim mystring As String

        'MySQL-Abfrage
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection
            Dim myDataReader As SqlClient.SqlDataReader
            Dim myCommand As New SqlClient.SqlCommand
            Dim strProjektGruppenInt As String = ""

            'Behandlung falls "" überhaupt keien Projektgruppen zugewisen sind
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"

            'String zur Abfrage zusammensetzen
            If strProjektGruppen <> "" Then strProjektGruppenInt = ProjektGruppenReturn(strProjektGruppen.Trim())

            ' The text from ProjektGruppenReturn is put straight into the IN clause, so it must
            ' already be a valid SQL list of Code values.
            If strProjektGruppenInt <> "" Then
                'SQL-Query
                Dim strSQL As String
                strSQL = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                strSQL = strSQL & "FirmaID = @FirmaId and Code In (" & strProjektGruppenInt & ") Order By Code"

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()
                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                    myDataReader = myCommand.ExecuteReader()

                    ' The list is cleared only after the reader has opened. If the query fails,
                    ' the old entries stay visible.
                    Me.lbProjektgruppen.Items.Clear()
                    While myDataReader.Read()

                        ' Each entry starts with Code, which ProjektGruppenZuString reads back by
                        ' character position. Changing this layout breaks that round trip.
                        mystring = myDataReader.GetString(1)

                        mystring += vbTab
                        mystring += myDataReader.GetString(2)

                        lbProjektgruppen.Items.Add(mystring)
                    End While
                    myDataReader.Close()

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
    ''' Encodes lbProjektgruppen as a 40-character string of dots. Each entry's first two characters
    ''' are read as a position from 1 to 40, and its third character is written at that position.
    ''' Example: for the entry "07X&lt;Tab&gt;Text", Left(list, 6) &amp; "X" &amp; Right(list, 33)
    ''' puts X at position 7 and keeps the length at 40.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim i As Int32
        Dim strProGruListe As String = "........................................"
        Dim intPosition As Int32 = 0
        Dim strNrCut As String = ""

        For i = 0 To (lbProjektgruppen.Items.Count - 1)
            ' An empty entry skips the parse, and the position and character of the previous entry
            ' are written again.
            If Not (lbProjektgruppen.Items(i) = "") Then
                'Finde die Position innerhalb der Zeichenkette
                intPosition = Microsoft.VisualBasic.Left(lbProjektgruppen.Items(i), 2)
                strNrCut = Microsoft.VisualBasic.Mid(lbProjektgruppen.Items(i), 3, 1)
            End If
            strProGruListe = Microsoft.VisualBasic.Left(strProGruListe, intPosition - 1) & strNrCut & Microsoft.VisualBasic.Right(strProGruListe, 40 - intPosition)
        Next
        ProjektGruppenZuString = strProGruListe
    End Function

    ''' <summary>
    ''' Same encoding as ProjektGruppenZuString, applied to lbAdressgruppen, and it gives the string
    ''' handed to frmAdressgruppen.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim i As Int32
        Dim strAdreGruListe As String = "........................................"
        Dim intPosition As Int32 = 0
        Dim strNrCut As String = ""

        For i = 0 To (lbAdressgruppen.Items.Count - 1)
            If Not (lbAdressgruppen.Items(i) = "") Then
                'Finde die Position innerhalb der Zeichenkette
                intPosition = Microsoft.VisualBasic.Left(lbAdressgruppen.Items(i), 2)
                strNrCut = Microsoft.VisualBasic.Mid(lbAdressgruppen.Items(i), 3, 1)
            End If
            strAdreGruListe = Microsoft.VisualBasic.Left(strAdreGruListe, intPosition - 1) & strNrCut & Microsoft.VisualBasic.Right(strAdreGruListe, 40 - intPosition)
        Next
        AdressGruppenZuString = strAdreGruListe
    End Function

    ''' <summary>
    ''' Address group version of ProjektGruppenLesen. It also uses ProjektGruppenReturn to build the
    ''' IN list, so both group kinds share one string encoding. It queries mAdressenGruppen and
    ''' fills lbAdressgruppen as "Code&lt;Tab&gt;Beschreibung".
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)
        '***************************************************************************
        '*  Aufgabe: Liest aus der Datenbank die Adressgruppen und gibt diese aus  *
        '*                                                                         *
        '*  Parameter:  strAdressGruppen = String zu den Adressgruppen oder "."    *
        '*                                                                         *
        '***************************************************************************

        Dim mystring As String

        'MySQL-Abfrage
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlClient.SqlConnection
            Dim myDataReader As SqlClient.SqlDataReader
            Dim myCommand As New SqlClient.SqlCommand
            Dim strAdressGruppenInt As String = ""

            'Behandlung falls "" überhaupt keine Adressgruppen zugewiesen sind
            If strAdressGruppen = "" Then strAdressGruppen = "........................................"

            'String zur Abfrage zusammensetzen
            If strAdressGruppen <> "" Then strAdressGruppenInt = ProjektGruppenReturn(strAdressGruppen.Trim())

            ' An empty result from ProjektGruppenReturn clears the list box and no query runs.
            If strAdressGruppenInt <> "" Then
                'SQL-Query
                Dim strSQL As String
                strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                strSQL = strSQL & "FirmaID = @FirmaId and Code In (" & strAdressGruppenInt & ") Order By Code"

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()
                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL
                    myCommand.Parameters.AddWithValue("@FirmaId", gFirma)
                    myDataReader = myCommand.ExecuteReader()

                    Me.lbAdressgruppen.Items.Clear()
                    While myDataReader.Read()

                        mystring = myDataReader.GetString(1)
                        mystring += vbTab
                        mystring += myDataReader.GetString(2)

                        lbAdressgruppen.Items.Add(mystring)
                    End While
                    myDataReader.Close()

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

    ''' <summary>
    ''' Joins the descriptions in lbAdressgruppen into one line with the prefix "Adressgruppe(n): "
    ''' and " / " between entries. An empty list gives "".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String
        'Aufgabe: Gibt den Inhalt der Listbox als Zeichenkette aus

        Dim mystring As String
        Dim i As Integer
        Dim x As String

        mystring = ""
        If lbAdressgruppen.Items.Count > 0 Then
            For i = 0 To (lbAdressgruppen.Items.Count - 1)
                x = lbAdressgruppen.Items(i)
                If mystring.Length > 0 Then
                    ' Mid from character 5 skips the first four characters. For a three-character
                    ' code those are the code and the tab. Example: "07X<Tab>Kunden" and
                    ' "12B<Tab>Lieferanten" give "Adressgruppe(n): Kunden / Lieferanten".
                    mystring = mystring & " / " & Mid(x, 5, x.Length - 4)
                Else
                    mystring = mystring & "Adressgruppe(n): " & Mid(x, 5, x.Length - 4)
                End If
            Next
        End If
        AdressGruppenAnzeige = mystring
    End Function
End Class
