' Collects the filters for a report of services not yet invoiced (report rows with FakturenArt
' '0'), turns them into a list of project ids, loads the matching rows into a DataSet and hands it
' to frmAusFakDetOffeneLeistungenRpt along with a report file name and option flags. Load restores
' the options from the registry, and Closing writes them back under the same value names. Each end
' of the project range has a code combo and a number combo bound to one shared DataSet. The two
' are kept in step by matching DataValue. strSortPro and the blue label mark which pair sets the
' filter and the sort order. Project and address group selections travel between this form and the
' group dialogs as 40-character position strings.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Win32
''' <summary>
''' Print dialog for services not yet invoiced. The chosen options are stored per user under
''' Software\IXRERA\AuswertungenFakturenDetOffeneLeistungen.
''' </summary>
Public Class frmAusFakDetOffeneLeistungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scratch SQL text shared by PopulateAbteilungen, the two group readers and
    ''' ErsteLeistungProjektLesen; each overwrites it before use.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Holds the 40-character group encoding while the group dialog is open; btnOK_Click later
    ''' reuses it for the readable group list sent to the report.
    ''' </summary>
    Dim strProGru As String
    ''' <summary>
    ''' Same dual use as strProGru, for address groups.
    ''' </summary>
    Dim strAdrGru As String
    ''' <summary>
    ''' Tab index of the control that last lost focus; the date pickers' MouseClick handlers snap
    ''' the selection to a date segment only when the previous field was a different control.
    ''' </summary>
    Dim intLastField As Integer 'für die Datumfelder
    ''' <summary>
    ''' Either "pro" (filter and sort by project code) or "pronr" (by project number); stored under
    ''' "SortPro" and read before the project combos are filled, because their initial selection
    ''' depends on it.
    ''' </summary>
    Private strSortPro As String

    Private Sub frmAusFakDetOffeneLeistungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' The printer list is filled first; it does not depend on any of the settings restored
        ' below.
        PopulateInstalledPrintersCombo()

        cbMitFr.Text = "mit Betrag in " & gLeitWaehrung
        cbMitOff.Text = "mit offenen Fakturen (für Detail mit " & gLeitWaehrung & ")"

        ' Stored values are read only when funcRegistry returns True; otherwise the Else branch
        ' sets the defaults.
        If funcRegistry("CurrentUser", "AuswertungenFakturenDetOffeneLeistungen", "Liste", "IXRERA") Then
            Dim rkFakturenDetail As RegistryKey
            rkFakturenDetail = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenDetOffeneLeistungen", True)
            Dim intValue As Short
            ' Any error while reading the stored values jumps to the Init label inside the Else
            ' branch, so the full default set overwrites whatever was partly restored.
            On Error GoTo Init
            intValue = rkFakturenDetail.GetValue("Liste")
            ' Values other than 1, 2 or 3 leave the radio buttons as the designer set them.
            Select Case intValue
                Case 1
                    rbDetail.Checked = True
                Case 2
                    rbProforma.Checked = True
                Case 3
                    rbDetPro.Checked = True
            End Select

            ' Each flag is stored as 1 or 0, and only 1 ticks the box. The same pattern repeats
            ' for every checkbox below.
            If rkFakturenDetail.GetValue("Detail1") = 1 Then
                cbMitFr.Checked = True
            Else
                cbMitFr.Checked = False
            End If
            If rkFakturenDetail.GetValue("Detail2") = 1 Then
                cbRekapMit.Checked = True
            Else
                cbRekapMit.Checked = False
            End If
            If rkFakturenDetail.GetValue("Detail3") = 1 Then
                cbProMit.Checked = True
            Else
                cbProMit.Checked = False
            End If
            If rkFakturenDetail.GetValue("Detail4") = 1 Then
                cbProLst.Checked = True
            Else
                cbProLst.Checked = False
            End If
            If rkFakturenDetail.GetValue("Detail5") = 1 Then
                cbMitOff.Checked = True
            Else
                cbMitOff.Checked = False
            End If
            If rkFakturenDetail.GetValue("Detail6") = 1 Then
                cbID.Checked = True
            Else
                cbID.Checked = False
            End If
            If rkFakturenDetail.GetValue("Stern") = 1 Then
                cbStern.Checked = True
            Else
                cbStern.Checked = False
            End If

            If rkFakturenDetail.GetValue("RekapMitStd") = 1 Then
                cbRekapMitStd.Checked = True
            Else
                cbRekapMitStd.Checked = False
            End If

            If rkFakturenDetail.GetValue("DetailQuer") = 1 Then
                cbDetailQuer.Checked = True
            Else
                cbDetailQuer.Checked = False
            End If

            ' Falls back to "pro" when the value is absent, so a key written before this option
            ' existed still loads.
            strSortPro = rkFakturenDetail.GetValue("SortPro", "pro")
            rkFakturenDetail.Close()
            rkFakturenDetail = Nothing
        Else
Init:       rbDetail.Checked = True
            cbMitFr.Checked = True
            cbRekapMit.Checked = False
            cbProMit.Checked = False
            cbProLst.Checked = False
            cbMitOff.Checked = False
            cbID.Checked = False
            cbStern.Checked = False
            cbRekapMitStd.Checked = False
            cbDetailQuer.Checked = False
            strSortPro = "pro"
        End If


        ' The extra filter field (for example a cost centre or report year, labelled by
        ' gRapportZusatz) is shown only when gRapportJahr is positive; btnOK_Click filters by it
        ' only when the text is non-blank.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If

        ' Default range: start of the business year to today. ErsteLeistungProjektLesen below may
        ' replace the start date.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = System.DateTime.Today
        ' Both populate routines read strSortPro, so they must run after the registry block.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateAbteilungen()


        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ

        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")

        ' Without project numbers the number combos are hidden, moved to the end of the tab order
        ' and strSortPro is forced to "pro", so the code combos drive both the filter and the
        ' sort.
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

        ' Called after the checkbox states are restored, so which options are visible matches the
        ' stored selection.
        AnzeigeAnpassen()

        ' Needs cmbVonPro already filled: it looks up the earliest unbilled report date of the
        ' selected start project.
        ErsteLeistungProjektLesen()

        ' The blue label marks the active pair; btnOK_Click tests lblVonProNr.ForeColor for Blue
        ' to decide between a number range and a code range.
        If strSortPro = "pronr" Then
            lblVonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblVonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes each option under the value name Load reads, so adding an option means changing both
    ''' handlers. Flags are written as 1 or 0, and the list type as 1 to 3.
    ''' </summary>
    Private Sub frmAusFakDetOffeneLeistungen_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim rkFakturenDetail As RegistryKey
        rkFakturenDetail = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenFakturenDetOffeneLeistungen", True)

        ' Exactly one radio button is expected to be checked; if none is, "Liste" keeps its old
        ' value.
        If rbDetail.Checked = True Then
            rkFakturenDetail.SetValue("Liste", 1)
        ElseIf rbProforma.Checked = True Then
            rkFakturenDetail.SetValue("Liste", 2)
        ElseIf rbDetPro.Checked = True Then
            rkFakturenDetail.SetValue("Liste", 3)
        End If
        If cbMitFr.Checked = True Then
            rkFakturenDetail.SetValue("Detail1", 1)
        Else
            rkFakturenDetail.SetValue("Detail1", 0)
        End If
        If cbRekapMit.Checked = True Then
            rkFakturenDetail.SetValue("Detail2", 1)
        Else
            rkFakturenDetail.SetValue("Detail2", 0)
        End If
        If cbProMit.Checked = True Then
            rkFakturenDetail.SetValue("Detail3", 1)
        Else
            rkFakturenDetail.SetValue("Detail3", 0)
        End If
        If cbProLst.Checked = True Then
            rkFakturenDetail.SetValue("Detail4", 1)
        Else
            rkFakturenDetail.SetValue("Detail4", 0)
        End If
        If cbMitOff.Checked = True Then
            rkFakturenDetail.SetValue("Detail5", 1)
        Else
            rkFakturenDetail.SetValue("Detail5", 0)
        End If
        If cbID.Checked = True Then
            rkFakturenDetail.SetValue("Detail6", 1)
        Else
            rkFakturenDetail.SetValue("Detail6", 0)
        End If
        If cbStern.Checked = True Then
            rkFakturenDetail.SetValue("Stern", 1)
        Else
            rkFakturenDetail.SetValue("Stern", 0)
        End If

        If cbRekapMitStd.Checked = True Then
            rkFakturenDetail.SetValue("RekapMitStd", 1)
        Else
            rkFakturenDetail.SetValue("RekapMitStd", 0)
        End If

        If cbDetailQuer.Checked = True Then
            rkFakturenDetail.SetValue("DetailQuer", 1)
        Else
            rkFakturenDetail.SetValue("DetailQuer", 0)
        End If

        ' Saves whichever pair was active when the form closed, including the "pro" forced when
        ' project numbers are off.
        rkFakturenDetail.SetValue("SortPro", strSortPro)

        rkFakturenDetail.Close()
        rkFakturenDetail = Nothing
    End Sub

    ''' <summary>
    ''' Fills the start-of-range combos with the company's projects that have at least one unbilled
    ''' report row. GROUP BY collapses the many report rows to one row per project.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()
        Try
            Dim strSQL As String = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
            strSQL = strSQL & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
            strSQL = strSQL & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
            strSQL = strSQL & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = strSQL
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)
            ' Both combos share one DataSet, so their lists hold the same projects. Only the
            ' display column differs, which lets items be matched by DataValue.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            ' Picks the first item in the driving combo (number or code, depending on strSortPro),
            ' then walks the other combo until an item with the same DataValue is found and
            ' selects it, so both show the same project.
            If cmbVonPro.Items.Count > 0 Then
                Dim intRow As Integer = 0
                Dim i As Integer
                '25.05.06 Weiterer Test
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    i = cmbVonProNr.SelectedItem.DataValue
                    ' The loop ends only when a match is found; it relies on both combos listing
                    ' the same rows.
                    Do While cmbVonPro.Items(intRow).DataValue <> i
                        intRow += 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(intRow)
                Else
                    cmbVonPro.SelectedIndex = 0
                    i = cmbVonPro.SelectedItem.DataValue
                    Do While cmbVonProNr.Items(intRow).DataValue <> i
                        intRow += 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(intRow)
                End If
            End If
        Catch ex As SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' Same query and pairing as PopulateVonProjekteCode, but into its own adapter and DataSet, so
    ''' the end of the range can be selected apart from the start.
    ''' </summary>
    Private Sub PopulateBisProjekteCode()
        Try
            Dim strSQL As String = "SELECT mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId FROM mProjekte "
            strSQL = strSQL & "inner join mRapporte on mRapporte.ProjekteId=mProjekte.ProjekteId "
            strSQL = strSQL & "WHERE mRapporte.FakturenArt='0' and mProjekte.FirmaId= " & gFirma & " "
            strSQL = strSQL & "Group by mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId "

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
                Dim intRow As Integer = 0
                Dim i As Integer
                '25.05.06 weiterer test
                If strSortPro = "pronr" Then
                    cmbBisProNr.SelectedIndex = 0
                    i = cmbBisProNr.SelectedItem.DataValue
                    Do While cmbBisPro.Items(intRow).DataValue <> i
                        intRow += 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(intRow)
                Else
                    cmbBisPro.SelectedIndex = 0
                    i = cmbBisPro.SelectedItem.DataValue
                    Do While cmbBisProNr.Items(intRow).DataValue <> i
                        intRow += 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(intRow)
                End If
            End If
        Catch ex As SqlException
        End Try
    End Sub

    ''' <summary>
    ''' Fills the department filter for the current company. The empty first item stands for "no
    ''' department filter", because btnOK_Click filters only when the text is non-blank.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection
            Dim cmd As New SqlCommand
            Dim sdr As SqlDataReader

            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            con.ConnectionString = myConnectionString
            con.Open()
            Try
                cmd.Connection = con
                cmd.CommandText = sqlString
                sdr = cmd.ExecuteReader()

                cmbAbteilung.Items.Clear()
                cmbAbteilung.Items.Add("")
                While sdr.Read()
                    ' Null names are skipped so that GetString does not fail on them.
                    If Not sdr.IsDBNull(0) Then

                        cmbAbteilung.Items.Add(sdr.GetString(0))
                    End If
                End While
                sdr.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            con.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Sends the current list box contents, encoded as a 40-character string, to the group dialog.
    ''' When the dialog returns OK, its string is read back into the list box.
    ''' </summary>
    Private Sub btnProGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProGru.Click
        Cursor.Current = Cursors.AppStarting
        strProGru = ProjektGruppenZuString()
        Dim frm As New frmProjektGruppen
        frm.strPProGru = strProGru
        Cursor.Current = Cursors.Default
        If frm.ShowDialog(Me) = DialogResult.OK Then
            strProGru = frm.strPProGru
            ProjektGruppenLesen(strProGru)
            lbProjektgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same round trip as btnProGru_Click, for address groups; the dialog's search key is passed in
    ''' empty.
    ''' </summary>
    Private Sub btnAdrGru_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdrGru.Click
        Cursor.Current = Cursors.AppStarting
        strAdrGru = AdressGruppenZuString()
        Dim frm As New frmAdressgruppen
        frm.strPAdrgru = strAdrGru
        frm.strPSuchschluessel = ""
        Cursor.Current = Cursors.Default
        If frm.ShowDialog(Me) = DialogResult.OK Then
            strAdrGru = frm.strPAdrgru
            AdressGruppenLesen(strAdrGru)
            lbAdressgruppen.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Builds the address group line for the report heading. Example: entries
    ''' "05A&lt;tab&gt;Kunden" and "07C&lt;tab&gt;Lieferanten" give "Adressgruppe(n): Kunden /
    ''' Lieferanten".
    ''' </summary>
    Private Function AdressGruppenAnzeige() As String ' mit strAdressGruppen als Verbindung 20.08.04
        Dim k As Integer
        Dim strZeile As String
        AdressGruppenAnzeige = ""
        If lbAdressgruppen.Items.Count > 0 Then
            For k = 0 To lbAdressgruppen.Items.Count() - 1
                strZeile = lbAdressgruppen.Items(k)
                If AdressGruppenAnzeige.Length > 0 Then
                    ' Mid from position 5 drops the three-character code and the tab added by
                    ' AdressGruppenLesen, leaving only the description.
                    AdressGruppenAnzeige = AdressGruppenAnzeige & " / " & Mid(strZeile, 5, strZeile.Length - 4)
                Else
                    AdressGruppenAnzeige = AdressGruppenAnzeige & "Adressgruppe(n): " & Mid(strZeile, 5, strZeile.Length - 4)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Same as AdressGruppenAnzeige, for the project group list and the prefix "Projektgruppe(n):
    ''' ".
    ''' </summary>
    Private Function ProjektGruppenAnzeige() As String ' mit strProjektGruppen als Verbindung 20.08.04
        Dim k As Integer
        Dim strZeile As String
        ProjektGruppenAnzeige = ""
        If lbProjektgruppen.Items.Count > 0 Then
            For k = 0 To lbProjektgruppen.Items.Count() - 1
                strZeile = lbProjektgruppen.Items(k)
                If ProjektGruppenAnzeige.Length > 0 Then
                    ProjektGruppenAnzeige = ProjektGruppenAnzeige & " / " & Mid(strZeile, 5, strZeile.Length - 4)
                Else
                    ProjektGruppenAnzeige = ProjektGruppenAnzeige & "Projektgruppe(n): " & Mid(strZeile, 5, strZeile.Length - 4)
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Turns a 40-character group string into list box lines of the form code, tab, description, in
    ''' code order. AdressGruppenReturn supplies the text placed inside Code In (...).
    ''' </summary>
    Private Sub AdressGruppenLesen(ByVal strAdressGruppen As String) ' mit strAdressGruppen als Verbindung 20.08.04
        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection
            Dim cmd As New SqlCommand
            Dim sdr As SqlDataReader
            Dim strID As String = ""
            Dim strTempString As String

            ' An empty selection becomes the all-dots string, which stands for "no group set",
            ' before the lookup.
            If strAdressGruppen = "" Then
                strAdressGruppen = "........................................"
            End If

            ' Suche AdressenGruppenId mit Code
            If strAdressGruppen <> "" Then
                strID = AdressGruppenReturn(strAdressGruppen.Trim)
            End If

            ' An empty lookup result clears the list box; btnOK_Click then applies no address
            ' group filter.
            If strID <> "" Then
                sqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
                sqlString &= "FirmaID = " & gFirma & " and Code In (" & strID & ") Order By Code"
                con.ConnectionString = myConnectionString
                con.Open()
                Try
                    cmd.Connection = con
                    cmd.CommandText = sqlString
                    sdr = cmd.ExecuteReader()
                    ' The list is cleared only after the reader opens, so a query failure leaves
                    ' the earlier entries in place.
                    lbAdressgruppen.Items.Clear()
                    While sdr.Read()
                        strTempString = sdr.GetString(1)
                        strTempString &= vbTab
                        strTempString &= sdr.GetString(2)
                        lbAdressgruppen.Items.Add(strTempString)
                    End While
                    sdr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                con.Close()
            Else
                lbAdressgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Same as AdressGruppenLesen, for mProjekteGruppen, using ProjektGruppenReturn and
    ''' lbProjektgruppen.
    ''' </summary>
    Private Sub ProjektGruppenLesen(ByVal strProjektGruppen As String) ' mit strProjektGruppen als Verbindung 20.08.04
        If myDatabase = "MSSQL" Then
            Dim con As New SqlConnection
            Dim cmd As New SqlCommand
            Dim sdr As SqlDataReader
            Dim strID As String = ""
            Dim strTempString As String

            If strProjektGruppen = "" Then
                strProjektGruppen = "........................................"
            End If

            ' Suche mProjekteGruppenId mit Code
            If strProjektGruppen <> "" Then
                strID = ProjektGruppenReturn(strProjektGruppen.Trim)
            End If

            If strID <> "" Then
                sqlString = "Select ProjekteGruppenId, Code, Beschreibung From mProjekteGruppen Where "
                sqlString &= "FirmaID = " & gFirma & " and Code In (" & strID & ") Order By Code"
                con.ConnectionString = myConnectionString
                con.Open()
                Try
                    cmd.Connection = con
                    cmd.CommandText = sqlString
                    sdr = cmd.ExecuteReader()
                    lbProjektgruppen.Items.Clear()
                    While sdr.Read()
                        strTempString = sdr.GetString(1)
                        strTempString &= vbTab
                        strTempString &= sdr.GetString(2)
                        lbProjektgruppen.Items.Add(strTempString)
                    End While
                    sdr.Close()
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
                con.Close()
            Else
                lbProjektgruppen.Items.Clear()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Encodes the project group list as 40 characters, one per group position. Each entry's first
    ''' two characters give the 1-based position and the third gives the character written there;
    ''' unset positions stay '.'.
    ''' </summary>
    Private Function ProjektGruppenZuString() As String
        Dim k As Integer
        Dim strGruppen As String = "........................................"
        Dim intAnfang As Integer = 0
        Dim strCode As String = ""
        ' ein String von 40 Hochpunkten wird mithilfe von lbProjektgruppen aufgefüllt
        For k = 0 To lbProjektgruppen.Items.Count() - 1
            ' A blank entry does not reset intAnfang and strCode, so the previous entry's values
            ' are written again. The first two characters must be digits or CInt fails.
            If Not lbProjektgruppen.Items(k) = "" Then
                intAnfang = CInt(Microsoft.VisualBasic.Left(lbProjektgruppen.Items(k), 2))
                strCode = Mid(lbProjektgruppen.Items(k), 3, 1)
            End If
            ' Example: for the entry "05A" plus a tab and text, this builds Left(strGruppen, 4) & "A" &
            ' Right(strGruppen, 35). The result is still 40 characters, with "A" at position 5.
            strGruppen = Microsoft.VisualBasic.Left(strGruppen, intAnfang - 1) & strCode & Microsoft.VisualBasic.Right(strGruppen, 40 - intAnfang)
        Next
        Return strGruppen
    End Function

    ''' <summary>
    ''' Same encoding as ProjektGruppenZuString, built from lbAdressgruppen.
    ''' </summary>
    Private Function AdressGruppenZuString() As String
        Dim k As Integer
        Dim strGruppen As String = "........................................"
        Dim intAnfang As Integer = 0
        Dim strCode As String = ""
        '   ein String von 40 Hochpunkten wird mithilfe von lbAdressgruppen aufgefüllt
        For k = 0 To lbAdressgruppen.Items.Count() - 1
            If Not lbAdressgruppen.Items(k) = "" Then
                intAnfang = CInt(Microsoft.VisualBasic.Left(lbAdressgruppen.Items(k), 2))
                strCode = Mid(lbAdressgruppen.Items(k), 3, 1)
            End If
            ' Position 1 keeps no prefix and position 40 keeps no suffix, so the result is always
            ' 40 characters long.
            strGruppen = Microsoft.VisualBasic.Left(strGruppen, intAnfang - 1) & strCode & Microsoft.VisualBasic.Right(strGruppen, 40 - intAnfang)
        Next
        Return strGruppen
    End Function

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Close()
    End Sub


    ''' <summary>
    ''' Runs the report: project range, department and groups narrow a list of ProjekteId values,
    ''' then one or two queries load report rows for that list. Each filled table is printed or
    ''' shown through frmAusFakDetOffeneLeistungenRpt.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting

        'Anzahl der Zeilen im Bericht
        Dim iAnzahl As Short

        Dim strProList As String = ""
        Dim da As New SqlDataAdapter
        Dim ds As New DataSet
        Dim cn As New SqlConnection
        Dim strKriterien As String = ""
        cn.ConnectionString = myConnectionString
        cn.Open()

        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader
        Dim strSQL1 As String
        Dim strSQL2 As String
        Dim strWhere As String
        Dim strAbtId As String = ""
        Dim intAbtId As Integer
        Dim iRpTyp As Short

        Dim pGruTexte As String

        ' Abteilung herauslesen
        strSQL1 = "SELECT ProjekteId FROM mProjekte "


        'Auswahl von/bis Projekte mit Nr. falls Nr. möglich
        If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue _
           And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then

            'nur wenn ein Von-Bis vorhanden ist
            strSQL1 &= " WHERE ProjekteNummer >= @VonProNr AND "
            strSQL1 &= " ProjekteNummer <= @BisProNr"
            ' The bounds are VarChar parameters, so the range follows text collation order, not
            ' numeric order.
            cmd.Parameters.Add("@VonProNr", SqlDbType.VarChar).Value = cmbVonProNr.Text.Trim
            cmd.Parameters.Add("@BisProNr", SqlDbType.VarChar).Value = cmbBisProNr.Text.Trim

        Else

            strSQL1 &= " WHERE ProjekteCode >= @VonPro AND "
            strSQL1 &= " ProjekteCode <= @BisPro"
            cmd.Parameters.Add("@VonPro", SqlDbType.VarChar).Value = cmbVonPro.Text.Trim
            cmd.Parameters.Add("@BisPro", SqlDbType.VarChar).Value = cmbBisPro.Text.Trim
        End If

        ' AbteilungIdLesen converts the chosen department name to its id. strKriterien is still
        ' empty here, so the criteria text begins with "Auswahl: ".
        If cmbAbteilung.Text.Trim.Length > 0 Then
            intAbtId = AbteilungIdLesen(cmbAbteilung.Text)
            strSQL1 = strSQL1 & " AND AbteilungId =" & intAbtId

            If strKriterien.Length > 0 Then
                strKriterien = ", Abteilung = " & cmbAbteilung.Text
            Else
                strKriterien = "Auswahl: Abteilung = " & cmbAbteilung.Text
            End If
        End If


        Try
            cmd.CommandText = strSQL1
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader
            strProList = ""
            ' Collects the ids as "12,15,"; the trailing comma is then cut to give "12,15", which
            ' is pasted into the IN (...) lists below.
            Do While reader.Read()
                If Not reader.IsDBNull(0) Then
                    strProList &= reader.GetInt32(0) & ","
                End If
            Loop

            ' No matching project ends the run before any report query.
            If strProList.Trim.Length > 0 Then
                strProList = Microsoft.VisualBasic.Left(strProList, strProList.Length - 1)
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
                reader.Close()
                cn.Close()
                Exit Sub
            End If

            cmd.Dispose()
            reader.Close()

        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
            cn.Close()
            Exit Sub
        End Try

        'Wenn keine Gruppen gewählt sind pGruTexte=strProList
        If lbProjektgruppen.Items.Count > 0 Then
            ' neu am 25.10.02 (Überprüfung ProjekteGruppen)
            Dim pAnzahl As Integer
            Dim pID() As Integer
            Dim pGruppe() As String
            strSQL2 = "Select distinct ProjekteId,ProjekteGruppen From mProjekte where ProjekteId in ( " & strProList & ")"
            cmd.CommandText = strSQL2
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader

            ' The arrays grow by one after each row, so they always end with one unused slot;
            ' three rows give a length of 4.
            ReDim Preserve pID(0)
            ReDim Preserve pGruppe(0)
            Do While reader.Read()
                pID(pAnzahl) = CInt(reader("ProjekteId"))
                pGruppe(pAnzahl) = Convert.ToString(reader("ProjekteGruppen"))
                pAnzahl += 1
                ReDim Preserve pID(pAnzahl)
                ReDim Preserve pGruppe(pAnzahl)
            Loop

            cmd.Dispose()
            reader.Close()

            Dim strProGruWahl As String = ProjektGruppenZuString()
            ' GruppenText receives the ids, each project's group string and the selected
            ' 40-character encoding, and its result is used as the narrowed id list.
            If Not pID Is Nothing And Not pGruppe Is Nothing And strProGruWahl <> Nothing Then
                pGruTexte = GruppenText(pID, pGruppe, strProGruWahl)
            Else
                pGruTexte = ""
            End If
        Else
            pGruTexte = strProList
        End If

        ' The address group filter works on the addresses of the projects still in pGruTexte and
        ' is skipped when no address group is chosen.
        If pGruTexte.Trim.Length > 0 And (lbAdressgruppen.Items.Count > 0) Then
            ' neu am 30.08.04 (Überprüfung AdressenGruppen)
            Dim pAnzahl As Integer
            Dim pID() As Integer
            Dim pGruppe() As String
            strSQL2 = "Select distinct mAdressen.AdressenId,mAdressen.AdressenGruppen From mAdressen,mProjekte where mAdressen.AdressenId = mProjekte.AdressenId and mProjekte.ProjekteId in ( " & pGruTexte & ")"
            cmd.CommandText = strSQL2
            cmd.Connection = cn
            cmd.CommandType = CommandType.Text
            reader = cmd.ExecuteReader

            ReDim Preserve pID(0)
            ReDim Preserve pGruppe(0)
            Do While reader.Read()
                pID(pAnzahl) = reader.GetInt32(0)
                pGruppe(pAnzahl) = reader.GetString(1)
                pAnzahl += 1
                ReDim Preserve pID(pAnzahl)
                ReDim Preserve pGruppe(pAnzahl)
            Loop

            cmd.Dispose()
            reader.Close()

            Dim strAdrGruWahl As String = AdressGruppenZuString()
            ' Declared locally, so the form field of the same name is not changed in this block.
            Dim strAdrGru As String = ""
            If Not pID Is Nothing And Not pGruppe Is Nothing And strAdrGruWahl <> Nothing Then
                strAdrGru = GruppenText(pID, pGruppe, strAdrGruWahl)
            End If

            ' Keeps only the projects whose address is in the list GruppenText returns; an empty
            ' list ends the run with a message.
            If strAdrGru.Trim.Length > 0 Then
                Dim strProjekte As String = ""
                strSQL2 = "Select distinct ProjekteId From mProjekte where ProjekteId in ( " & pGruTexte & ")" _
                        & " and AdressenId in (" & strAdrGru & ")"
                cmd.CommandText = strSQL2
                cmd.Connection = cn
                cmd.CommandType = CommandType.Text
                reader = cmd.ExecuteReader
                Do While reader.Read()
                    strProjekte &= reader.GetInt32(0) & ","
                Loop
                strProjekte = Microsoft.VisualBasic.Left(strProjekte, strProjekte.Length - 1)

                cmd.Dispose()
                reader.Close()

                pGruTexte = strProjekte
            Else
                MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Hinweis!")
                cn.Close()
                Exit Sub
            End If


        End If

        ' Falls keine Projekte vorhanden, Prozedur abbrechen
        If pGruTexte.Trim = "" Or IsNothing(pGruTexte) Then
            MsgBox("Keine Daten zu den gewählten Kriterien gefunden!", MsgBoxStyle.Critical, "NORRATIA Hinweis!")
            cn.Close()
            Exit Sub
        End If

        ' The radio buttons set the bounds of the report loop below: detail runs pass 1 only,
        ' proforma pass 2 only, and detail plus proforma runs pass 1 then pass 2.
        Dim iListe As Integer = 0
        Dim iDetVar As Integer = 0
        If rbDetail.Checked = True Then
            iListe = 1
            iDetVar = 1
        End If
        If rbProforma.Checked = True Then
            iListe = 2
            iDetVar = 2
        End If
        If rbDetPro.Checked = True Then
            iListe = 1
            iDetVar = 2
        End If

        ' Zeitbereich
        strSQL2 = " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "

        strWhere = " mRapporte.FakturenArt='0' "

        ' Every report row must be unbilled and belong to a project in the final id list.
        strWhere = strWhere & " and mRapporte.ProjekteId in (" & pGruTexte & ")"

        ' nur markierte Daten
        If cbStern.Checked = True Then
            strWhere = strWhere & " and mRapporte.SternFak = 1 "

            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", nur markierte Daten"
            Else
                strKriterien = "Auswahl: Nur markierte Daten"
            End If
        End If

        ' The extra field is matched against mRapporte.Jahr and named in the criteria text under
        ' the label shown on the form.
        If txtRapZusatz.Text.Trim <> "" Then
            strWhere = strWhere & " and mRapporte.Jahr=@Jahr"

            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            Else
                strKriterien = strKriterien & "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            End If
        End If


        iAnzahl = 0


        ' Arbeit für berechnete Liste (m=1) und Proformaliste (m=2)
        For m As Short = iListe To iDetVar
            iAnzahl += 1

            ' Select-Statement zusammenstellen (Proforma Überprüfung 12.03.04)
            If m = 2 Then
                strSQL1 = " SELECT mLeistungen.LeistungenCode AS LSTCODE, mLeistungen.Einheit AS LSTENIH, "
                strSQL1 = strSQL1 & " mLeistungen.Bezeichnung AS LSTBEZ, mLeistungen.Gruppe AS LSTGRUPPE, mRapporte.Anzahl AS LSTANZAHL, "
                strSQL1 = strSQL1 & " mRapporte.ProAnzahl, mRapporte.Rabatt, "
                strSQL1 = strSQL1 & " mRapporte.LeistungenFaktor AS LSTFAK, mRapporte.AnsatzBetrag, mProjekte.ProjekteCode AS PROCODE, mProjekte.ProjekteNummer AS PRONUMMER, "
                strSQL1 = strSQL1 & " mRapporte.ProjekteId, mAdressen.Anrede, mAdressen.VorName, mAdressen.Name, mAdressen.Zusatz1, mAdressen.Zusatz2, mAdressen.Strasse,  "
                strSQL1 = strSQL1 & " mAdressen.Postfach, mAdressen.Land, mAdressen.PLZ, mAdressen.Ort "
                strSQL1 = strSQL1 & " FROM (mAdressen INNER JOIN mProjekte ON mAdressen.AdressenId=mProjekte.AdressenId) "
                strSQL1 = strSQL1 & " INNER JOIN (mLeistungen INNER JOIN mRapporte ON mLeistungen.LeistungenId=mRapporte.LeistungenId) "
                strSQL1 = strSQL1 & " ON mProjekte.ProjekteId=mRapporte.ProjekteId "
            Else
                strSQL1 = "SELECT mRapporte.RapporteId AS NR, mRapporte.RapporteDatum AS RAPDAT, "
                strSQL1 = strSQL1 & " mMitarbeiter.Kurzzeichen AS MITCODE, mRapporte.RapporteNummer AS RAPCODE, "
                strSQL1 = strSQL1 & " mRapporte.AnsatzNummer AS ANSATZ_NR, mLeistungen.LeistungenCode AS LSTCODE, "
                strSQL1 = strSQL1 & " mLeistungen.Bezeichnung AS LSTBEZ, mRapporte.Jahr AS RAPJAHR, mLeistungen.Einheit AS LSTEINH, "
                strSQL1 = strSQL1 & " mRapporte.Anzahl AS LSTBETRAG, mRapporte.AnsatzBetrag AS ANSATZ_FR, mRapporte.LeistungenFaktor AS LSTFAK, "
                strSQL1 = strSQL1 & " mRapporte.ProAnzahl, mRapporte.Rabatt, "
                strSQL1 = strSQL1 & " mProjekte.ProjekteCode AS PROCODE, mProjekte.ProjekteNummer AS PRONUMMER, mRapporte.ProjekteId, "
                strSQL1 = strSQL1 & " mRapporte.MitarbeiterId, mLeistungen.LeistungenId, mRapporte.Kommentar, "
                ' Per-project sums from MRechnung: Off12 adds FakturenArt 1 and 2, Off3 adds
                ' absolute amounts of type 3, and Off4 adds type 4. They are evaluated for every
                ' report row of the project.
                strSQL1 = strSQL1 & " (Select sum(FakturenBetrag) from MRechnung A where (FakturenArt='1' or FakturenArt='2') and A.ProjekteId = mRapporte.ProjekteId) as Off12, "
                strSQL1 = strSQL1 & " (Select sum(abs(FakturenBetrag)) from MRechnung A where (FakturenArt='3') and A.ProjekteId = mRapporte.ProjekteId) as Off3, "
                strSQL1 = strSQL1 & " (Select sum(FakturenBetrag) from MRechnung A where (FakturenArt='4') and A.ProjekteId = mRapporte.ProjekteId) as Off4, "
                strSQL1 = strSQL1 & " mAdressen.Name, mAdressen.Vorname "
                strSQL1 = strSQL1 & " FROM (mProjekte INNER JOIN (mMitarbeiter INNER JOIN "
                strSQL1 = strSQL1 & " (mLeistungen INNER JOIN mRapporte ON mLeistungen.LeistungenId = mRapporte.LeistungenId) "
                strSQL1 = strSQL1 & " ON mMitarbeiter.MitarbeiterId = mRapporte.MitarbeiterId) "
                strSQL1 = strSQL1 & " ON mProjekte.ProjekteId = mRapporte.ProjekteId) "
                strSQL1 = strSQL1 & " INNER JOIN mAdressen ON mMitarbeiter.AdressenId = mAdressen.AdressenId "
            End If

            strSQL1 = strSQL1 & " where " & strWhere
            strSQL1 = strSQL1 & strSQL2

            ' Sort order follows the active label alone, even when the filter fell back to codes
            ' because a number field was blank.
            If lblVonProNr.ForeColor = Color.Blue Then
                strSQL1 = strSQL1 & " order by mProjekte.ProjekteNummer"
            Else
                strSQL1 = strSQL1 & " order by mProjekte.ProjekteCode"
            End If

            Dim cmd1 As New SqlCommand
            cmd1.CommandText = strSQL1
            cmd1.Connection = cn
            cmd1.CommandType = CommandType.Text
            cmd1.Parameters.Add("@VonDat", SqlDbType.DateTime).Value = dtpVonDat.Value
            cmd1.Parameters.Add("@BisDat", SqlDbType.DateTime).Value = dtpBisDat.Value
            If txtRapZusatz.Text.Trim <> "" Then
                cmd1.Parameters.Add("@Jahr", SqlDbType.VarChar).Value = txtRapZusatz.Text
            End If

            ' SelectCommand von DataAdapter ist cmd1; Daten einlesen
            Try
                ' Each pass fills its own table, "auswertung" or "auswertungpro", so the second
                ' pass does not overwrite the first.
                da.SelectCommand = cmd1
                If m = 2 Then
                    da.Fill(ds, "auswertungpro")
                Else
                    da.Fill(ds, "auswertung")
                End If
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message)
                cn.Close()
                Exit For
            End Try
            ' Closing here does not stop the second pass: Fill opens a closed connection itself
            ' and closes it again afterwards.
            cn.Close()

            'Variablen festlegen
            Dim pFir As String = gFirmaName & strAbtId
            Dim pAktion As String = "Auswertungen-Arbeitsstatistik-Projekte"
            Dim pDatum As String = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value

            Dim strAus As String = "" 'Name der Auswertung
            Dim iMitF As Short = 0 'mit Betrag
            Dim iTotal As Short = 0 'Summe, Rekap. oder Gruppe
            Dim iOffen As Short = 0
            Dim iRapId As Short = 0

            ' Auswahlmöglichkeiten

            ' Detailliste / Proformaliste
            If m = 1 Then
                iRpTyp = 0
                If cbMitFr.Checked = True Then
                    iMitF = 1
                    ' Branch order matters. Example: with cbRekapMitStd and cbProLst ticked, every
                    ' earlier test fails, and the cbProLst plus cbRekapMitStd branch gives iTotal
                    ' 5 and fak_pd2GR2.rpt.
                    If cbRekapMit.Checked = True And cbProMit.Checked = False And cbProLst.Checked = False Then
                        iTotal = 1
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2RQ.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2R.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbRekapMit.Text
                        '30.04.2013: neu: Rekap mit Std.
                    ElseIf cbRekapMitStd.Checked = True And cbProMit.Checked = False And cbProLst.Checked = False Then
                        iTotal = 1
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2R2Q.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2R2.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbRekapMitStd.Text
                    ElseIf cbProMit.Checked = True And cbRekapMit.Checked = False And cbRekapMitStd.Checked = False Then
                        iTotal = 2
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GQ.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2G.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProMit.Text
                    ElseIf cbProMit.Checked = True And cbRekapMit.Checked = True Then
                        iTotal = 4
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GRQ.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2GR.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProMit.Text
                    ElseIf cbProMit.Checked = True And cbRekapMitStd.Checked = True Then

                        iTotal = 4
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GR2Q.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2GR2.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProMit.Text

                    ElseIf cbProLst.Checked = True And cbRekapMit.Checked = False And cbRekapMitStd.Checked = False Then
                        iTotal = 3
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GQ.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2G.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProLst.Text
                    ElseIf cbProLst.Checked = True And cbRekapMit.Checked = True Then
                        iTotal = 5
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GRQ.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2GR.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProLst.Text
                    ElseIf cbProLst.Checked = True And cbRekapMitStd.Checked = True Then
                        iTotal = 5
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2GR2Q.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2GR2.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen - " & cbProLst.Text
                    Else
                        ' No grouping option ticked gives the plain detail list with iTotal 0.
                        iTotal = 0
                        If cbDetailQuer.Checked Then
                            strAus = GetAuswertung("fak_pd2Q.rpt")
                        Else
                            strAus = GetAuswertung("fak_pd2.rpt")
                        End If
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen"
                    End If
                    ' cbMitOff can only be ticked while cbMitFr is, so open invoices are reported
                    ' only with amounts.
                    If cbMitOff.Checked = True Then
                        iOffen = 1
                    End If
                    If cbID.Checked = True Then
                        iRapId = 1
                    End If
                Else
                    ' Without amounts the fak_pd1 files are used, and no landscape variant
                    ' applies.
                    iMitF = 0
                    If cbRekapMit.Checked = True And cbProMit.Checked = False And cbProLst.Checked = False Then
                        iTotal = 1
                        strAus = GetAuswertung("fak_pd1R.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbRekapMit.Text
                    ElseIf cbRekapMitStd.Checked = True And cbProMit.Checked = False And cbProLst.Checked = False Then
                        iTotal = 1
                        strAus = GetAuswertung("fak_pd1R2.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbRekapMitStd.Text
                    ElseIf cbProMit.Checked = True And cbRekapMitStd.Checked = True Then
                        iTotal = 4
                        strAus = GetAuswertung("fak_pd1GR2.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProMit.Text
                    ElseIf cbProMit.Checked = True And cbRekapMit.Checked = True Then
                        iTotal = 4
                        strAus = GetAuswertung("fak_pd1GR.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProMit.Text
                    ElseIf cbProMit.Checked = True And cbRekapMit.Checked = False And cbRekapMitStd.Checked = False Then
                        iTotal = 2
                        strAus = GetAuswertung("fak_pd1G.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProMit.Text
                    ElseIf cbProLst.Checked = True And cbRekapMit.Checked = False And cbRekapMitStd.Checked = False Then
                        iTotal = 3
                        strAus = GetAuswertung("fak_pd1G.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProLst.Text
                    ElseIf cbProLst.Checked = True And cbRekapMitStd.Checked = True Then
                        iTotal = 5
                        strAus = GetAuswertung("fak_pd1GR2.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProLst.Text
                    ElseIf cbProLst.Checked = True And cbRekapMit.Checked = True Then
                        iTotal = 5
                        strAus = GetAuswertung("fak_pd1GR.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen-" & cbProLst.Text
                    Else
                        iTotal = 0
                        strAus = GetAuswertung("fak_pd1.rpt")
                        pAktion = "Auswertungen-Fakturen-Detail offene Leistungen"
                    End If
                    ' AnzeigeAnpassen clears cbMitOff whenever cbMitFr is unticked, so iOffen
                    ' stays 0 in this branch.
                    If cbMitOff.Checked = True Then
                        iOffen = 1
                    End If
                    If cbID.Checked = True Then
                        iRapId = 1
                    End If
                End If
            Else
                'Proformaliste 12.03.04
                iRpTyp = 1
                strAus = GetAuswertung("aus_pro2.rpt")
                pAktion = "Auswertungen-Fakturen-Proformafaktura"
            End If
            'Bericht ausdrucken
            If ds.Tables(If(m = 2, "auswertungpro", "auswertung")).Rows.Count = 0 Then
                MsgBox("Keine Daten vorhanden!")
                Exit Sub
            End If

            ' Gruppen (Adress-, Projektgruppe) 20.08.04
            strProGru = ProjektGruppenAnzeige()
            strAdrGru = AdressGruppenAnzeige()

            ' eigentlicher Bericht
            Dim rapport As New frmAusFakDetOffeneLeistungenRpt
            rapport.Text = "Auswertung: " & strAus
            ' The same DataSet is set on both properties; on pass 2 it holds both tables.
            rapport.DsAuswertung = ds
            rapport.FakturenDS = ds
            rapport.strBericht = strAus
            'Bericht Kopfzeilen
            rapport.strZeile1 = pFir
            rapport.strZeile2 = pAktion
            rapport.strZeile3 = pDatum
            'Bericht Auswahlmöglichkeiten (Variablen)
            rapport.intListe = iRpTyp       'Liste: berechnet=0 / Proforma=1
            rapport.intDetail1 = iMitF      'Detail: mit = 1, ohne = 0
            ' Codes above 2: 3 is the second group option (cbProLst), 4 is the first group option
            ' with a recap, 5 is the second group option with a recap.
            rapport.intDetail2 = iTotal     'Total:liste=0/rekap=1/gruppe=2
            rapport.intDetail3 = iOffen     'Offene Fak. mit=1/ohne=0
            rapport.intDetail4 = iRapId     'Rapporte-ID mit=1/ohne=0

            rapport.strAdressGruppen = strAdrGru     'Gruppen
            rapport.strProjektGruppen = strProGru    'Gruppen
            rapport.strProjekte = pGruTexte 'Projekte 20.08.04

            If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue _
            And cmbVonProNr.Text.Trim.Length > 0 And cmbBisProNr.Text.Trim.Length > 0 Then
                rapport.strSort = "1"
            Else
                rapport.strSort = "0"
            End If
            ' Tells the report which pass this is: 1 for the first, 2 for the proforma pass of a
            ' combined run.
            rapport.iAnzahl = iAnzahl

            ' Known labels get fixed abbreviations; any other label is padded or cut to exactly
            ' five characters, so "Los" becomes "Los  ".
            If gRapportZusatz = "Kostenstelle" Then
                rapport.strZusatz = "KST"
            ElseIf gRapportZusatz = "Rapportjahr" Then
                rapport.strZusatz = "Jahr"
            Else
                rapport.strZusatz = Mid(gRapportZusatz & "     ", 1, 5)
            End If
            If gRapportJahr = 0 Then
                rapport.intZusatz = 0
            Else
                rapport.intZusatz = 1
            End If

            rapport.strKriterien = strKriterien

            'ausdrucken oder zeigen
            If cbDirekt.Checked = True Then
                rapport.bolDirekt = True
                rapport.Drucken()
            Else
                rapport.bolDirekt = False
                rapport.Drucken()
                Cursor.Current = Cursors.Default
                rapport.Show()
            End If

            ' The adapter and connection are reused on the next pass after this cleanup.
            da.Dispose()
            cmd1.Dispose()
            cn.Close()

        Next


    End Sub


    ''' <summary>
    ''' Keeps cbProMit and cbProLst exclusive: ticking one unticks the other.
    ''' </summary>
    Private Sub cbProMit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProMit.CheckedChanged
        If (cbProMit.Checked = True) Then
            cbProLst.Checked = False
        End If
        AnzeigeAnpassen()
    End Sub


    Private Sub cbProLst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbProLst.CheckedChanged
        If (cbProLst.Checked = True) Then
            cbProMit.Checked = False
        End If
        AnzeigeAnpassen()
    End Sub

    ''' <summary>
    ''' Open invoices need amounts, so ticking cbMitOff also ticks cbMitFr.
    ''' </summary>
    Private Sub cbMitOff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMitOff.CheckedChanged
        If (cbMitOff.Checked = True) Then
            cbMitFr.Checked = True
        End If
        AnzeigeAnpassen()
    End Sub

    ''' <summary>
    ''' Unticking amounts also unticks open invoices, the reverse of cbMitOff_CheckedChanged.
    ''' </summary>
    Private Sub cbMitFr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMitFr.CheckedChanged
        If (cbMitFr.Checked = False) Then
            cbMitOff.Checked = False
        End If
        AnzeigeAnpassen()
    End Sub

    ''' <summary>
    ''' Sets the start date to the earliest unbilled report date of the project shown in cmbVonPro.
    ''' If the project has no such row, the business year start set first stays.
    ''' </summary>
    Sub ErsteLeistungProjektLesen()

        dtpVonDat.Value = gBeginnGeschaeftsJahr

        Dim intProId As Integer
        ' ProjekteIdLesen converts the displayed project code to its id.
        intProId = ProjekteIdLesen(cmbVonPro.Text)
        sqlString = "SELECT TOP 1 RapporteDatum FROM mRapporte"
        sqlString = sqlString & " WHERE  FakturenArt = '0' AND ProjekteId =" & intProId & " Order by RapporteDatum Asc"

        If myDatabase = "MSSQL" Then
            Dim cn As New SqlConnection
            Dim cmd As New SqlCommand
            Dim sdr As SqlDataReader

            cn.ConnectionString = myConnectionString
            cn.Open()

            Try
                cmd.Connection = cn
                cmd.CommandText = sqlString
                sdr = cmd.ExecuteReader()
                Do While sdr.Read()
                    ' TOP 1 with ascending order returns at most one row, so the loop body runs
                    ' once or not at all.
                    If sdr.IsDBNull(0) Then
                        dtpVonDat.Value = System.DateTime.Today
                    Else
                        dtpVonDat.Value = sdr.GetDateTime(0)
                    End If
                Loop
                sdr.Close()

            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der höchsten Faktura-Nr.: " & ex.Message)
            End Try
            cn.Close()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Selects the printer held in gDruckerNORRATIA, taking the system default when it is empty. If
    ''' the stored printer is no longer installed, the list is rebuilt around the default printer,
    ''' and the first entry is used if that also fails.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        Dim strInstalledPrinter As String
        Dim pd As New PrintDocument()
        Dim i As Integer
        If gDruckerNORRATIA = "" Then gDruckerNORRATIA = pd.PrinterSettings.PrinterName
        For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
            strInstalledPrinter = PrinterSettings.InstalledPrinters(i)
            ComboInstalledPrinters.Items.Add(strInstalledPrinter)
            If strInstalledPrinter = gDruckerNORRATIA Then
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next
        ' No match means the stored printer is gone, so the global value is reset to the default
        ' before the second pass.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerNORRATIA = pd.PrinterSettings.PrinterName
            ComboInstalledPrinters.Items.Clear()
            For i = 0 To PrinterSettings.InstalledPrinters.Count - 1
                strInstalledPrinter = PrinterSettings.InstalledPrinters(i)
                ComboInstalledPrinters.Items.Add(strInstalledPrinter)
                If strInstalledPrinter = gDruckerNORRATIA Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If

    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.SelectionChanged
        ' gDruckerNORRATIA is shared, so the choice made here also applies outside this form.
        gDruckerNORRATIA = ComboInstalledPrinters.Text.Trim
    End Sub

    Private Sub cmbVonPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.SelectionChanged
        ' The Focused test limits the sync below to the user's own changes; selections set in code
        ' by the sync routines do not set off this handler again.
        If cmbVonPro.Focused = True Then
            setVonProjekteNummerItem()

            ' Copies the new start to the end of the range by index, relying on both DataSets
            ' being filled by the same query in the same order.
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex

            ErsteLeistungProjektLesen()
            ' The start date is shown in red when start and end differ, because the earliest date
            ' then comes from the start project only.
            If (cmbVonPro.Value <> cmbBisPro.Value) Then
                dtpVonDat.Appearance.ForeColor = Color.Red
            Else
                ' New Color is Color.Empty, which brings back the control's default text color.
                dtpVonDat.Appearance.ForeColor = New Color
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as cmbVonPro_SelectionChanged, but starting from the number combo.
    ''' </summary>
    Private Sub cmbVonProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused = True Then
            setVonProjekteCodeItem()

            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex

            ErsteLeistungProjektLesen()
            If (cmbVonPro.Value <> cmbBisPro.Value) Then
                dtpVonDat.Appearance.ForeColor = Color.Red
            Else
                dtpVonDat.Appearance.ForeColor = New Color
            End If
        End If
    End Sub

    ''' <summary>
    ''' A changed end only updates its partner combo and the date color; the start of the range is
    ''' left alone.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused = True Then
            setBisProjekteNummerItem()
            ErsteLeistungProjektLesen()
            If (cmbVonPro.Value <> cmbBisPro.Value) Then
                dtpVonDat.Appearance.ForeColor = Color.Red
            Else
                dtpVonDat.Appearance.ForeColor = New Color
            End If
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused = True Then
            setbisProjekteCodeItem()
            ErsteLeistungProjektLesen()
            If (cmbVonPro.Value <> cmbBisPro.Value) Then
                dtpVonDat.Appearance.ForeColor = Color.Red
            Else
                dtpVonDat.Appearance.ForeColor = New Color
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts only when the label is not already active. It makes the code pair the driving pair and
    ''' moves the number combos to the end of the tab order.
    ''' </summary>
    Private Sub lblVonPro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonPro.Click
        If lblVonPro.ForeColor = System.Drawing.SystemColors.ControlText Then
            lblVonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = System.Drawing.SystemColors.ControlText
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Makes the number pair the driving pair and puts the number combos at tab positions 2 and 3,
    ''' as Load does when project numbers are on.
    ''' </summary>
    Private Sub lblVonProNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = System.Drawing.SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblVonPro.ForeColor = System.Drawing.SystemColors.ControlText
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            strSortPro = "pronr"
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared by several controls; sender is late-bound, so each control must offer SelectionStart,
    ''' SelectionLength and Text. The whole text is selected so that typing replaces it.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles cmbVonPro.AfterEnterEditMode, _
    cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, _
    txtRapZusatz.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode

        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length

    End Sub

    ''' <summary>
    ''' Checks the start project on leaving. Blank text reselects the first project; text not in the
    ''' list keeps the focus here. Matching text is replaced by the item's exact display text.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If Me.cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "NORRATIA")
                cmbVonPro.SelectedIndex = 0
                Me.cmbVonPro.Focus()
            End If
        Else
            If Me.cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                Me.cmbVonPro.Focus()
            Else
                Me.cmbVonPro.Text = Me.cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                Me.cmbVonPro.Refresh()
            End If
        End If

        ' Runs on every path, so the number combo always follows the code combo's current
        ' selection.
        setVonProjekteNummerItem()

        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If Me.cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "NORRATIA")
                ' A blank or unknown end project falls back to the start project's index, which
                ' gives a range of one project.
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                Me.cmbBisPro.Focus()
            End If
        Else
            If Me.cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                Me.cmbBisPro.Focus()
            Else
                Me.cmbBisPro.Text = Me.cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                Me.cmbBisPro.Refresh()
            End If
        End If

        setBisProjekteNummerItem()

        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Like cmbVonPro_Leave, for the start number; a blank entry with no selection falls back to
    ''' the first item.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If Me.cmbVonProNr.Text.Length > 0 Then
            If Me.cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                Me.cmbVonProNr.Focus()
            Else
                Me.cmbVonProNr.Text = Me.cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                Me.cmbVonProNr.Refresh()
            End If
        Else
            If Me.cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If Me.cmbVonProNr.Items.Count > 0 Then
                    Me.cmbVonProNr.SelectedIndex = 0
                End If
                Me.cmbVonProNr.Focus()
            Else
                Me.cmbVonProNr.Text = Me.cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                Me.cmbVonProNr.Refresh()
            End If
        End If

        setVonProjekteCodeItem()

        intLastField = sender.tabindex

    End Sub

    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If Me.cmbBisProNr.Text.Length > 0 Then
            If Me.cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                Me.cmbBisProNr.SelectedIndex = cmbBisProNr.SelectedIndex
                Me.cmbBisProNr.Focus()
            Else
                Me.cmbBisProNr.Text = Me.cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                Me.cmbBisProNr.Refresh()
            End If
        Else
            ' A blank end number with no selection falls back to the last item, so the range then
            ' runs to the end of the list.
            If Me.cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                If Me.cmbBisProNr.Items.Count > 0 Then
                    Me.cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
                Me.cmbBisProNr.Focus()
            Else
                Me.cmbBisProNr.Text = Me.cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                Me.cmbBisProNr.Refresh()
            End If
        End If

        setbisProjekteCodeItem()

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Blank text is allowed and means no department filter; text that matches no department keeps
    ''' the focus here.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        If Me.cmbAbteilung.Text.Trim.Length > 0 Then
            If Me.cmbAbteilung.SelectedIndex < 0 Then
                If Me.cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                    Beep()
                    Me.cmbAbteilung.Focus()
                End If
            Else
                Me.cmbAbteilung.Text = Me.cmbAbteilung.Items(Me.cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub ComboInstalledPrinters_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        ' Clearing the printer field rebuilds the list and selects the stored or default printer
        ' again.
        If Me.ComboInstalledPrinters.Text.Trim.Length = 0 Then
            Me.ComboInstalledPrinters.Items.Clear()
            PopulateInstalledPrintersCombo()
        ElseIf Me.ComboInstalledPrinters.SelectedIndex < 0 Then
            If Me.ComboInstalledPrinters.Items.Count >= 0 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "NORRATIA")
                Beep()
                Me.ComboInstalledPrinters.Focus()
            End If
        Else
            Me.ComboInstalledPrinters.Text = Me.ComboInstalledPrinters.Items(Me.ComboInstalledPrinters.SelectedIndex).DisplayText
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The date text is handled as segments laid out as dd.MM.yyyy: day at position 0, month at 3,
    ''' year at 6 with length 4. Entering the field selects the day.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' An invalid value is replaced by the business year start, and the focus stays here.
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If

        intLastField = sender.tabindex
    End Sub

    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        ' Left arrow at the start jumps to the year segment; Right arrow at the end wraps back to
        ' the day.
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
            ' For other keys: once two day digits are typed, the caret is at 2 and the month is
            ' selected. Example: typing "05" leaves the caret at 2, the first character "0" is
            ' numeric, so position 3 and length 2 are selected.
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
        ' Snaps the selection only when arriving from another field, so later clicks inside the
        ' picker place the caret freely. Position 2 falls in the first branch and selects the day.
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
    Private Sub dtpBisDat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        ' An invalid end date falls back to today, not to the business year start.
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = System.DateTime.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same key navigation as dtpVonDat_KeyUp.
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
    ''' Same click snapping as dtpVonDat_MouseClick.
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
    ''' Records the tab index of the checkboxes and of GroupBox1, so a later click on a date picker
    ''' counts as arriving from another field.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDirekt.Leave, cbStern.Leave, cbID.Leave, cbMitOff.Leave, cbProMit.Leave _
    , cbProLst.Leave, cbRekapMit.Leave, cbMitFr.Leave, GroupBox1.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Keeps the two recap options exclusive, like cbProMit and cbProLst.
    ''' </summary>
    Private Sub cbRekapMitStd_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRekapMitStd.CheckedChanged
        If (cbRekapMitStd.Checked = True) Then
            cbRekapMit.Checked = False
        End If
        AnzeigeAnpassen()
    End Sub

    Private Sub cbRekapMit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRekapMit.CheckedChanged
        If (cbRekapMit.Checked = True) Then
            cbRekapMitStd.Checked = False
        End If
        AnzeigeAnpassen()
    End Sub


    ''' <summary>
    ''' These handlers only refresh which options are visible.
    ''' </summary>
    Private Sub cbID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbID.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    Private Sub cbStern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbStern.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    Private Sub rbDetail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDetail.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    Private Sub rbProforma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbProforma.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    Private Sub rbDetPro_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbDetPro.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    ''' <summary>
    ''' Proforma lists use none of the detail options, so only the marked-rows filter stays visible.
    ''' Landscape is offered only with amounts, and unticking amounts also hides and clears the open
    ''' invoices option.
    ''' </summary>
    Private Sub AnzeigeAnpassen()
        If rbProforma.Checked = True Then
            cbMitFr.Visible = False
            cbRekapMit.Visible = False
            cbRekapMitStd.Visible = False
            cbProMit.Visible = False
            cbProLst.Visible = False
            cbMitOff.Visible = False
            cbID.Visible = False
            cbStern.Visible = True
            cbDetailQuer.Visible = False
        Else
            cbMitFr.Visible = True
            cbRekapMit.Visible = True
            cbRekapMitStd.Visible = True
            cbProMit.Visible = True
            cbProLst.Visible = True
            cbMitOff.Visible = True
            cbID.Visible = True
            cbStern.Visible = True

            If cbMitFr.Checked = True And cbMitFr.Visible = True Then
                cbDetailQuer.Visible = True
            Else
                cbDetailQuer.Visible = False
            End If

            If cbMitFr.Checked = False Then
                cbMitOff.Visible = False
                cbMitOff.Checked = False
            Else
                cbMitOff.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects in cmbVonPro the item whose DataValue matches the number combo. Without a selection
    ''' the focus goes back to the number combo.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            Dim i As Integer = cmbVonProNr.SelectedItem.DataValue
            Dim intRow As Integer = 0
            ' Linear search: the loop ends only on a match, which the shared DataSet provides.
            Do While cmbVonPro.Items(intRow).DataValue <> i
                intRow += 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(intRow)
        Else
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse of setVonProjekteCodeItem: the code combo's selection is copied to the number combo.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim i As Integer = cmbVonPro.SelectedItem.DataValue
            Dim intRow As Integer = 0
            Do While cmbVonProNr.Items(intRow).DataValue <> i
                intRow += 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(intRow)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same search for the end pair, from number to code.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            Dim i As Integer = cmbBisProNr.SelectedItem.DataValue
            Dim intRow As Integer = 0
            Do While cmbBisPro.Items(intRow).DataValue <> i
                intRow += 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(intRow)
        Else
            cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same search for the end pair, from code to number.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim i As Integer = cmbBisPro.SelectedItem.DataValue
            Dim intRow As Integer = 0
            Do While cmbBisProNr.Items(intRow).DataValue <> i
                intRow += 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(intRow)
        Else
            cmbBisPro.Focus()
        End If
    End Sub

End Class
