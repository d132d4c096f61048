' Builds the options form for an invoice overview and keeps its settings between sessions. On load
' it restores the chosen list, sort order, check boxes and strSortPro from the current user's
' registry, falling back to defaults. It then fills the project, department and bank combos from
' SQL Server, filtered by gFirma. On close it writes the same settings back under the same subkey.
' The project and address group filters round-trip through a 40-character position string
' exchanged with a dialog, and the list boxes hold entries as code, tab, description.
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.Win32
Imports System.ComponentModel

Partial Public Class frmAusFakUe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores the saved settings before any combo is filled, because the populate routines read
    ''' strSortPro to decide which combo of each project pair is set first.
    ''' </summary>
    Private Sub frmAusFakUe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intRegWert As Integer
        Dim regKey As RegistryKey

        Call PopulateInstalledPrintersCombo()

        ' The saved settings are read back only when funcRegistry returns True; otherwise the Init
        ' defaults below are applied.
        If funcRegistry("CurrentUser", "AuswertungenFakturenUebersicht", "Liste", "IXRERA") = True Then
            regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenUebersicht", True)
            ' Any failure from here on, such as a missing subkey leaving regKey as Nothing, jumps
            ' to Init. Options restored before the failure can then be overwritten by the
            ' defaults.
            On Error GoTo Init
            ' A missing value comes back as Nothing, which converts to 0 and matches no Case, so
            ' the radio buttons keep their designer state. Codes 1 to 7 are the same ones
            ' frmAusFakUe_Closing writes.
            intRegWert = regKey.GetValue("Liste")
            Select Case intRegWert
                Case 1
                    rbOffen.Checked = True
                Case 2
                    rbFaellig.Checked = True
                Case 3
                    rbBezahlt.Checked = True
                Case 4
                    rbAlle.Checked = True
                Case 5
                    rbZahlungen.Checked = True
                Case 6
                    rbVereinnahmt.Checked = True
                Case 7
                    rbVereinbart.Checked = True
            End Select
            ' Sort codes are 1, 2, 3 and 5; 4 is not used, matching the codes written in
            ' frmAusFakUe_Closing.
            intRegWert = regKey.GetValue("Sort")
            Select Case intRegWert
                Case 1
                    rbSortFakNr.Checked = True
                Case 2
                    rbSortSaldo.Checked = True
                Case 3
                    rbSortPro.Checked = True
                Case 5
                    rbSortFakDat.Checked = True
            End Select
            ' Each flag is stored as 1 or 0. Any other value, including a missing one, leaves the
            ' box unchecked.
            If regKey.GetValue("MitKommentar") = 1 Then
                cbKomm.Checked = True
            Else
                cbKomm.Checked = False
            End If
            If regKey.GetValue("OhneSpZahlungen") = 1 Then
                cbohneSpZa.Checked = True
            Else
                cbohneSpZa.Checked = False
            End If
            If regKey.GetValue("NurProjektNummer") = 1 Then
                cbNurProNr.Checked = True
            Else
                cbNurProNr.Checked = False
            End If
            If regKey.GetValue("MWSTproLst") = 1 Then
                cbMWSTLst.Checked = True
            Else
                cbMWSTLst.Checked = False
            End If
            ' "pro" is the fallback when SortPro is absent. "pronr" makes the number combos lead
            ' in the populate routines and receive focus at the end of this handler.
            strSortPro = regKey.GetValue("SortPro", "pro")
            regKey.Close()
            regKey = Nothing
        Else
' Reached either when funcRegistry returns False or through the error jump; the key is closed only
' if it had been opened.
Init:
            If regKey IsNot Nothing Then regKey.Close()
            rbAlle.Checked = True
            rbSortFakNr.Checked = True
            cbKomm.Checked = False
            cbohneSpZa.Checked = False
            cbNurProNr.Checked = False
            strSortPro = "pro"
        End If
        ' Switches the error jump off, so failures in the rest of the handler are raised normally
        ' instead of landing in Init.
        On Error GoTo 0

        ' The date range runs from setVonDatum() to today, and the reference date also starts at
        ' today.
        dtpVonDat.Value = setVonDatum()
        dtpBisDat.Value = Today
        dtpStichDatum.Value = Today

        AnzeigeAnpassen()
        ' Called directly, so that handler's work runs once at startup for the restored selection.
        rbFaellig_CheckedChanged(sender, e)

        uneVonBetrag.Value = 0
        uneBisBetrag.Value = 0
        ' These four calls come after strSortPro has been restored, since the project routines use
        ' it to pick the leading combo.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateAbteilungen()
        PopulateBanken()

        'Beschriftung setzen
        cbNurProNr.Text = "nur mit " & gProjektBezeichnungEW & "-Nr."
        lblvonPro.Text = "von " & gProjektBezeichnungEZ
        lblBisPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        lblAbteilung.Text = "Abteilung " & gProjektBezeichnungMZ
        ToolTip1.SetToolTip(Me.btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")

        ' With project numbers off, the number combos are hidden and moved to tab positions
        ' 102/103, behind the visible controls. strSortPro is forced to "pro", so the blue label
        ' and focus go to the code combo and Closing saves "pro".
        If gProjektNrAktiv = True Then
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

        ' The blue label marks whichever project field leads, matching the combo the populate
        ' routines selected first.
        If strSortPro = "pronr" Then
            lblVonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblvonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Turns the checked options back into the numeric codes frmAusFakUe_Load reads and stores
    ''' them, together with strSortPro, under the same subkey. If no button in a group is checked,
    ''' its code stays 0, which Load maps to no button.
    ''' </summary>
    Private Sub frmAusFakUe_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim intRpt As Integer
        Dim intSort As Integer
        Dim regKey As RegistryKey

        If rbOffen.Checked = True Then
            intRpt = 1
        ElseIf rbFaellig.Checked = True Then
            intRpt = 2
        ElseIf rbBezahlt.Checked = True Then
            intRpt = 3
        ElseIf rbAlle.Checked = True Then
            intRpt = 4
        ElseIf rbZahlungen.Checked = True Then
            intRpt = 5
        ElseIf rbVereinnahmt.Checked = True Then
            intRpt = 6
        ElseIf rbVereinbart.Checked = True Then
            intRpt = 7
        End If

        If rbSortFakNr.Checked = True Then
            intSort = 1
        ElseIf rbSortSaldo.Checked = True Then
            intSort = 2
        ElseIf rbSortPro.Checked = True Then
            intSort = 3
        ElseIf rbSortFakDat.Checked = True Then
            intSort = 5
        End If

        ' OpenSubKey returns Nothing for a subkey that does not exist and does not create it, so
        ' the subkey must already be present for the writes below.
        regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenUebersicht", True)
        regKey.SetValue("Liste", intRpt)
        regKey.SetValue("Sort", intSort)

        If cbKomm.Checked = True Then
            regKey.SetValue("MitKommentar", 1)
        Else
            regKey.SetValue("MitKommentar", 0)
        End If
        If cbohneSpZa.Checked = True Then
            regKey.SetValue("OhneSpZahlungen", 1)
        Else
            regKey.SetValue("OhneSpZahlungen", 0)
        End If
        If cbNurProNr.Checked = True Then
            regKey.SetValue("NurProjektNummer", 1)
        Else
            regKey.SetValue("NurProjektNummer", 0)
        End If
        If cbMWSTLst.Checked = True Then
            regKey.SetValue("MWSTproLst", 1)
        Else
            regKey.SetValue("MWSTproLst", 0)
        End If
        regKey.SetValue("SortPro", strSortPro)
        regKey.Close()
        regKey = Nothing
    End Sub

    ''' <summary>
    ''' Loads every project of gFirma into DsVonProjekt1 and binds both "von" combos to it. It then
    ''' selects the first entry of the leading combo and the matching entry of the other.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()

        Dim sqlCommand As String
        Dim intProId As Integer
        Dim i As Integer

        Try
            sqlCommand = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlCommand = sqlCommand & " FirmaId= " & gFirma

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = sqlCommand
            ' DataAdapter.Fill opens and closes the connection itself when it finds it closed, so
            ' closing it first leaves it in the state Fill expects.
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)
            ' Both combos share one dataset, so every project row appears in each combo with the
            ' same DataValue.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1
            If cmbVonPro.Items.Count > 0 Then
                i = 0
                cmbVonPro.SelectedIndex = 0
                intProId = cmbVonPro.SelectedItem.DataValue
                ' With "pronr" the number combo leads: its first item is selected, then the loop
                ' walks cmbVonPro until an item carries the same DataValue. Otherwise the roles
                ' swap. Example: if the first number entry has DataValue 17, cmbVonPro gets the
                ' item with DataValue 17, wherever it sits in its list.
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    intProId = cmbVonProNr.SelectedItem.DataValue
                    While cmbVonPro.Items(i).DataValue <> intProId
                        i = i + 1
                    End While
                    cmbVonPro.SelectedItem = cmbVonPro.Items(i)
                Else
                    cmbVonPro.SelectedIndex = 0
                    intProId = cmbVonPro.SelectedItem.DataValue
                    While cmbVonProNr.Items(i).DataValue <> intProId
                        i = i + 1
                    End While
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
                End If
            End If
        Catch err As SqlClient.SqlException
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & err.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors PopulateVonProjekteCode for the "bis" pair but selects the last item, so the default
    ''' range spans first to last project. Example: with five rows the leading combo gets index 4,
    ''' and the loop finds the same project in the other combo.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()

        Dim sqlCommand As String
        Dim intProId As Integer
        Dim i As Integer

        Try
            sqlCommand = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            sqlCommand = sqlCommand & " FirmaId= " & gFirma

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = sqlCommand
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)
            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1
            If cmbBisPro.Items.Count > 0 Then
                i = 0

                If strSortPro = "pronr" Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    intProId = cmbBisProNr.SelectedItem.DataValue
                    While cmbBisPro.Items(i).DataValue <> intProId
                        i = i + 1
                    End While
                    cmbBisPro.SelectedItem = cmbBisPro.Items(i)
                Else
                    cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    intProId = cmbBisPro.SelectedItem.DataValue
                    While cmbBisProNr.Items(i).DataValue <> intProId
                        i = i + 1
                    End While
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
                End If
            End If
        Catch err As SqlClient.SqlException
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & err.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try

    End Sub

    ''' <summary>
    ''' Fills cmbAbteilung only when myDatabase is "MSSQL". For "Pervasive" or any other value the
    ''' combo keeps its current items.
    ''' </summary>
    Private Sub PopulateAbteilungen()

        Dim sqlConnection As New SqlClient.SqlConnection
        Dim sqlCommand As New SqlClient.SqlCommand

        If myDatabase = "MSSQL" Then
            ' The query text goes into the shared sqlString, which ProjektGruppenLesen and
            ' AdressGruppenLesen also overwrite.
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma

            sqlConnection.ConnectionString = myConnectionString
            sqlConnection.Open()

            Try
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = sqlString

                Dim rReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()

                cmbAbteilung.Items.Clear()
                ' A blank first entry lets the user leave the department empty; rows with a NULL
                ' name are skipped.
                cmbAbteilung.Items.Add("")
                While rReader.Read()
                    If rReader.IsDBNull(0) = False Then
                        cmbAbteilung.Items.Add(rReader.GetString(0))
                    End If
                End While
                rReader.Close()

            Catch myerror As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & myerror.Message)
            End Try

            sqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Clears cmbBanken even when myDatabase is not "MSSQL", so the combo is then left empty.
    ''' </summary>
    Private Sub PopulateBanken()
        Dim strSqlString As String
        Dim strBnkDS As String

        Dim sqlConnection As New SqlClient.SqlConnection
        Dim sqlCommand As New SqlClient.SqlCommand

        cmbBanken.Items.Clear()
        cmbBanken.Text = ""

        If myDatabase = "MSSQL" Then
            strSqlString = "SELECT BankCode, BankNummer, Bank, BankFlag" &
                            " from dBank" &
                            " where FirmaId = " & gFirma

            sqlConnection.ConnectionString = myConnectionString
            sqlConnection.Open()

            Try
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = strSqlString

                Dim rReader As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()

                cmbBanken.Items.Add("")
                While rReader.Read()
                    ' Each row with a non-NULL BankCode becomes one entry: the code, then
                    ' BankNummer and Bank each preceded by two spaces when not NULL. For example,
                    ' code 3, number "100" and a NULL bank give "3  100". Rows with a NULL code
                    ' are skipped, and BankFlag is not read.
                    strBnkDS = ""
                    If rReader.IsDBNull(0) = False Then
                        strBnkDS = rReader.GetInt32(0)
                        If rReader.IsDBNull(1) = False Then
                            strBnkDS = strBnkDS & "  " & rReader.GetString(1)
                        End If
                        If rReader.IsDBNull(2) = False Then
                            strBnkDS = strBnkDS & "  " & rReader.GetString(2)
                        End If
                        cmbBanken.Items.Add(strBnkDS)
                    End If
                End While
                ' This fixed entry always follows the database rows, after the blank first entry.
                cmbBanken.Items.Add("99 Rechnungen ohne EZ")
                rReader.Close()

            Catch myerror As Exception
                MsgBox(myerror.Message)
            End Try

            sqlConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Encodes the project group list box as a 40-character string, hands it to frmProjektGruppen,
    ''' and on OK rebuilds the list from the returned string through ProjektGruppenLesen. Any other
    ''' dialog result leaves the list unchanged.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click

        Cursor.Current = Cursors.AppStarting
        strProGru = ProjektGruppenZuString()
        Dim frmProGru As New frmProjektGruppen
        frmProGru.strPProGru = strProGru
        Cursor.Current = Cursors.Default

        If frmProGru.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strProGru = frmProGru.strPProGru
            Call ProjektGruppenLesen(strProGru)
            lbProjektgruppen.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Same round trip as btnProGru_Click for address groups, opening frmAdressgruppen with an
    ''' empty search key.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click

        Cursor.Current = Cursors.AppStarting
        strAdrGru = AdressGruppenZuString()
        Dim frmAdrGru As New frmAdressgruppen
        frmAdrGru.strPAdrgru = strAdrGru
        frmAdrGru.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default

        If frmAdrGru.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            strAdrGru = frmAdrGru.strPAdrgru
            Call AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Empty input is replaced by forty dots before ProjektGruppenReturn turns the trimmed string
    ''' into the text placed inside IN (...). An empty criterion clears the list box without a
    ''' query. Each row is added as Code, tab, Beschreibung, the format that ProjektGruppenZuString
    ''' and ProjektGruppenAnzeige parse.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String)

        Dim strPGru As String
        Dim strKriterium As String

        Dim sqlConnection As New SqlClient.SqlConnection
        Dim sqlCommand As New SqlClient.SqlCommand
        Dim rReader As SqlClient.SqlDataReader

        strKriterium = ""

        If myDatabase = "MSSQL" Then
            If strProjektGruppen = "" Then strProjektGruppen = "........................................"
            If strProjektGruppen <> "" Then strKriterium = ProjektGruppenReturn(strProjektGruppen.Trim)
            If strKriterium <> "" Then
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                sqlString = sqlString & "FirmaID = " & gFirma & " and Code In (" & strKriterium & ") Order By Code"

                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = sqlString

                    rReader = sqlCommand.ExecuteReader()

                    lbProjektgruppen.Items.Clear()

                    While rReader.Read()
                        strPGru = rReader.GetString(1)
                        strPGru += vbTab
                        strPGru += rReader.GetString(2)
                        lbProjektgruppen.Items.Add(strPGru)
                    End While
                    rReader.Close()
                Catch myerror As Exception
                    MsgBox(myerror.Message)
                End Try

                sqlConnection.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Inverse of the list format: starting from forty dots, each item's first two characters give
    ''' a 1-based position and its third character is written there. Example: an item beginning
    ''' "07C" gives Left(s, 6) &amp; "C" &amp; Right(s, 33), still 40 characters long, with C at
    ''' position 7. An empty item after a filled one writes the previous item's character again at
    ''' the same position.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String

        Dim strProGru As String
        Dim intAnz As Integer
        Dim intProGruAnz As Integer
        Dim strProGruITem As String

        strProGru = "........................................"
        intProGruAnz = 0
        strProGruITem = ""
        For intAnz = 0 To lbProjektgruppen.Items.Count - 1
            If (Not lbProjektgruppen.Items(intAnz) = "") Then
                intProGruAnz = Strings.Left(lbProjektgruppen.Items(intAnz), 2)
                strProGruITem = Mid(lbProjektgruppen.Items(intAnz), 3, 1)
            End If
            strProGru = Strings.Left(strProGru, intProGruAnz - 1) & strProGruITem & Strings.Right(strProGru, 40 - intProGruAnz)
        Next

        ProjektGruppenZuString = strProGru

    End Function

    Private Function AdressGruppenZuString() As String

        Dim strAdrGru As String
        Dim intAnz As Integer
        Dim intAdrGruAnz As Integer
        Dim strAdrGruITem As String

        strAdrGru = "........................................"
        intAdrGruAnz = 0
        strAdrGruITem = ""
        For intAnz = 0 To lbAdressgruppen.Items.Count - 1
            If (Not lbAdressgruppen.Items(intAnz) = "") Then
                intAdrGruAnz = Strings.Left(lbAdressgruppen.Items(intAnz), 2)
                strAdrGruITem = Mid(lbAdressgruppen.Items(intAnz), 3, 1)
            End If
            strAdrGru = Strings.Left(strAdrGru, intAdrGruAnz - 1) & strAdrGruITem & Strings.Right(strAdrGru, 40 - intAdrGruAnz)
        Next

        AdressGruppenZuString = strAdrGru

    End Function


    ''' <summary>
    ''' Works like ProjektGruppenLesen but against mAdressenGruppen. It also builds its criterion
    ''' with ProjektGruppenReturn, so both group strings share the same 40-position format.
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String)

        Dim strPGru As String
        Dim strKriterium As String

        Dim sqlConnection As New SqlClient.SqlConnection
        Dim sqlCommand As New SqlClient.SqlCommand
        Dim rReader As SqlClient.SqlDataReader

        strKriterium = ""

        If myDatabase = "MSSQL" Then
            If strAdressGruppen = "" Then strAdressGruppen = "........................................"
            If strAdressGruppen <> "" Then strKriterium = ProjektGruppenReturn(strAdressGruppen.Trim)
            If strKriterium <> "" Then
                sqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                sqlString = sqlString & "FirmaID = " & gFirma & " and Code In (" & strKriterium & ") Order By Code"

                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = sqlString

                    rReader = sqlCommand.ExecuteReader()

                    lbAdressgruppen.Items.Clear()

                    While rReader.Read()
                        strPGru = rReader.GetString(1)
                        strPGru += vbTab
                        strPGru += rReader.GetString(2)
                        lbAdressgruppen.Items.Add(strPGru)
                    End While
                    rReader.Close()
                Catch myerror As Exception
                    MsgBox(myerror.Message)
                End Try

                sqlConnection.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Joins the address groups for display, dropping each item's first four characters. For an
    ''' item laid out as a three-character code, a tab and "Nord", that leaves "Nord". Two items
    ''' give "Adressgruppe(n): Nord / Süd", and an empty list returns "".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String

        Dim strAnzeige As String
        Dim intAnz As Integer
        Dim strAdrGru As String

        strAnzeige = ""

        If lbAdressgruppen.Items.Count > 0 Then
            For intAnz = 0 To lbAdressgruppen.Items.Count - 1
                strAdrGru = CStr(lbAdressgruppen.Items(intAnz))
                If strAnzeige.Length > 0 Then
                    strAnzeige = strAnzeige & " / " & Mid(strAdrGru, 5, strAdrGru.Length - 4)
                Else
                    strAnzeige = strAnzeige & "Adressgruppe(n): " & Mid(strAdrGru, 5, strAdrGru.Length - 4)
                End If

            Next intAnz

        End If

        AdressGruppenAnzeige = strAnzeige

    End Function

    ''' <summary>
    ''' Same as AdressGruppenAnzeige for the project group list box, with the prefix
    ''' "Projektgruppe(n): ".
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String

        Dim strAnzeige As String
        Dim intAnz As Integer
        Dim strProGru As String

        strAnzeige = ""

        If lbProjektgruppen.Items.Count > 0 Then
            For intAnz = 0 To lbProjektgruppen.Items.Count - 1
                strProGru = CStr(lbProjektgruppen.Items(intAnz))
                If strAnzeige.Length > 0 Then
                    strAnzeige = strAnzeige & " / " & Mid(strProGru, 5, strProGru.Length - 4)
                Else
                    strAnzeige = strAnzeige & "Projektgruppe(n): " & Mid(strProGru, 5, strProGru.Length - 4)
                End If

            Next intAnz

        End If

        ProjektGruppenAnzeige = strAnzeige

    End Function


End Class
