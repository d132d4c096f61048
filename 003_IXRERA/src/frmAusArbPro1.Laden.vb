' Sets up the project work-statistics form. On load it restores the user's last choices from a
' per-user registry key, fills the project, employee, service and department combo boxes for firm
' gFirma from SQL Server, and relabels controls with the configured project terms. On closing, the
' same choices are written back under the same key and value names, so the codes written in
' Closing must match those read in Load. The sort key strSortPro is shared between the load step
' and the project fills. It decides which combo of each pair is selected first, which one is
' matched to it, and which one gets focus.
Option Explicit On
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports System.ComponentModel

Partial Public Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the setup in a fixed order: printers, saved settings, the optional extra field, the
    ''' start date, project lists, employees, services and departments. It then sets the captions
    ''' and the visibility of the number combos, which may still override strSortPro before focus is
    ''' set.
    ''' </summary>
    Private Sub frmAusArbPro1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Verfügbare Drucker auslesen
        PopulateInstalledPrintersCombo()

        ' Hole Werte aus der Registry
        If funcRegistry("CurrentUser", "AuswertungenArbeitsstatistikProjekte", "Leistungen", "IXRERA") Then
            Dim rkSubKeyForApp As RegistryKey
            Dim PadWert As Short

            ' The key is opened only after funcRegistry returns True for this key and value name,
            ' and the handle is closed again at the end of this success path.
            rkSubKeyForApp = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikProjekte", True) 'True für writable
            ' Sprungpunkt bei Fehler
            On Error GoTo EndRegSub

            ' From here on, any runtime error jumps to EndRegSub in the Else branch, so a failed
            ' read falls back to the same defaults as a False result from funcRegistry. A missing
            ' value converts to 0, which matches no Case and leaves the radio buttons unchanged.
            PadWert = CType(rkSubKeyForApp.GetValue("Leistungen"), Short)
            Select Case PadWert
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

            ' Flags are stored as 1 or 0, and any value other than 1, including a missing one,
            ' leaves the box unchecked.
            If rkSubKeyForApp.GetValue("NachFakturaDatum") = 1 Then
                cbFakDat.Checked = True
            Else
                cbFakDat.Checked = False
            End If

            If rkSubKeyForApp.GetValue("MitGruppen") = 1 Then
                cbmitGruppen.Checked = True
            Else
                cbmitGruppen.Checked = False
            End If

            ' Defaults to "pro" when the value is absent. "pronr" makes the number combos lead in
            ' the project fills and in the focus choice below.
            strSortPro = rkSubKeyForApp.GetValue("SortPro", "pro")

            If rkSubKeyForApp.GetValue("komprimiert") = 1 Then
                cbkomprimiert.Checked = True
            Else
                cbkomprimiert.Checked = False
            End If

            rkSubKeyForApp.Close()
            rkSubKeyForApp = Nothing
        Else
EndRegSub:
            ' Defaults used both when funcRegistry returns False and when an error jumps here from
            ' the reads above: rbAlle selected, the three boxes unchecked and sort key "pro".
            rbAlle.Checked = True
            cbFakDat.Checked = False
            cbmitGruppen.Checked = False
            strSortPro = "pro"
            cbkomprimiert.Checked = False
        End If
        ' Switches the error jump off again, so later errors in the setup are not sent to
        ' EndRegSub.
        On Error GoTo 0

        ' The extra field and its label appear only when gRapportJahr is positive, and the label
        ' text comes from gRapportZusatz.
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If

        ' The start date is set to gBeginnGeschaeftsJahr on every load and is not part of the
        ' saved settings.
        dtpVonDat.Value = gBeginnGeschaeftsJahr

        ' Von- und Bis-Projekte einlesen
        PopulateVonProjekteCode()
        ' Both project fills run after strSortPro has been read or defaulted above, because they
        ' use it to choose which combo of each pair leads.
        PopulateBisProjekteCode()

        ' Mitarbeiterliste befüllen
        PopulateMitarbeiter()

        ' Erfasste Leistungen auflisten
        PopulateLeistungen()

        ' Abteilungen cmbo
        PopulateAbteilungen()

        ' The captions combine fixed German words with the configured project terms, so the labels
        ' follow whatever singular, plural and prefix forms are set globally.
        Me.Text = "Auswertungen - Arbeitsstatistik - " & gProjektBezeichnungMZ
        lblvonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblvonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        ToolTip1.SetToolTip(btnProGru, gProjektBezeichnungEW & "gruppe hinzufügen")
        lblAbteilung.Text = "Abteilung " & gProjektBezeichnungMZ

        ' Without project numbers, the number combos are hidden and moved to tab positions 102 and
        ' 103 so they come after the visible fields. strSortPro is forced back to "pro" so that
        ' focus never lands on a hidden combo.
        If gProjektNrAktiv Then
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
        ' Focus auf Feld vonProNr
        If strSortPro = "pronr" Then
            lblvonProNr.ForeColor = Color.Blue
            cmbVonProNr.Focus()
        Else
            lblvonPro.ForeColor = Color.Blue
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Writes the current choices back under the key read in Load, using the same value names. The
    ''' radio buttons map to 1 through 5 in the same order as the Select Case in Load. If none is
    ''' checked, PadWert keeps its initial 0, which Load matches to no Case.
    ''' </summary>
    Private Sub frmAusArbPro1_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim rkSubKeyForApp As RegistryKey
        Dim PadWert As Integer

        If rbAlle.Checked Then
            PadWert = 1
        ElseIf rbOffene.Checked Then
            PadWert = 2
        ElseIf rbFakturierte.Checked Then
            PadWert = 3
        ElseIf rbAufgaben.Checked Then
            PadWert = 4
        ElseIf rbBudget.Checked Then
            PadWert = 5
        End If
        rkSubKeyForApp = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenArbeitsstatistikProjekte", True) 'True für writable
        rkSubKeyForApp.SetValue("Leistungen", PadWert)

        ' Check boxes are stored as 1 or 0, matching the = 1 tests in Load.
        If cbFakDat.Checked Then
            rkSubKeyForApp.SetValue("NachFakturaDatum", 1)
        Else
            rkSubKeyForApp.SetValue("NachFakturaDatum", 0)
        End If

        If cbmitGruppen.Checked Then
            rkSubKeyForApp.SetValue("MitGruppen", 1)
        Else
            rkSubKeyForApp.SetValue("MitGruppen", 0)
        End If

        ' strSortPro is saved as it stands at closing, including a value forced to "pro" during
        ' Load.
        rkSubKeyForApp.SetValue("SortPro", strSortPro)

        If cbkomprimiert.Checked Then
            rkSubKeyForApp.SetValue("komprimiert", 1)
        Else
            rkSubKeyForApp.SetValue("komprimiert", 0)
        End If
        rkSubKeyForApp.Close()
        rkSubKeyForApp = Nothing
    End Sub

    ''' <summary>
    ''' Loads all projects of firm gFirma into DsVonProjekt1 and binds both From combos to it, then
    ''' pairs their selections. The combo picked by strSortPro selects its first item, and the other
    ''' combo is searched linearly for the item with the same DataValue. Example: if cmbVonProNr's
    ''' first item has DataValue 42 and cmbVonPro lists that row third, the loop stops at i = 2 and
    ''' selects it.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()
        Try
            Dim SelectCmd As String ' Wird für SQL-String benötigt
            SelectCmd = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE" ' Firmenfilter eingebaut
            SelectCmd = SelectCmd & " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            SqlDataAdapter1.SelectCommand.CommandText = SelectCmd
            SqlDataAdapter1.SelectCommand.ExecuteReader()
            ' The dataset is cleared before filling, so rows from an earlier call are not kept
            ' alongside the new ones.
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            Dim i As Integer ' Schleifenzähler
            ' Pairing is skipped when the query returned no rows.
            If cmbVonPro.Items.Count > 0 Then
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    Dim VarProjektNrVon As Integer ' Nummer als Solche
                    i = 0
                    VarProjektNrVon = cmbVonProNr.SelectedItem.DataValue

                    Do While cmbVonPro.Items(i).DataValue <> VarProjektNrVon
                        i += 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(i)
                Else
                    cmbVonPro.SelectedIndex = 0
                    Dim VarProjektNrVon As Integer ' Nummer als Solche
                    i = 0
                    VarProjektNrVon = cmbVonPro.SelectedItem.DataValue

                    Do While cmbVonProNr.Items(i).DataValue <> VarProjektNrVon
                        i += 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
                End If
            End If
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        Finally
            ' The Finally block closes the shared SqlConnection1 on every path, including after an
            ' SqlException has been shown.
            SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same steps as the From fill but with SqlDataAdapter2 and DsBisProjekt1, so the
    ''' To pair has its own data and selection. It also starts at the first item, not the last.
    ''' </summary>
    Public Sub PopulateBisProjekteCode()
        Try
            Dim SelectCmd As String ' Wird für SQL-String benötigt
            SelectCmd = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE" ' Firmenfilter eingebaut
            SelectCmd = SelectCmd & " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = SelectCmd
            SqlDataAdapter2.SelectCommand.ExecuteReader()
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()

            SqlDataAdapter2.Fill(DsBisProjekt1)
            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            Dim i As Integer ' Schleifenzähler
            If cmbBisPro.Items.Count > 0 Then
                i = 0
                If strSortPro = "pronr" Then
                    Dim VarProjektNrBis As Integer ' Nummer als solche
                    cmbBisProNr.SelectedIndex = 0
                    VarProjektNrBis = cmbBisProNr.SelectedItem.DataValue
                    Do While cmbBisPro.Items(i).DataValue <> VarProjektNrBis
                        i += 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(i)
                Else
                    Dim VarProjektNrBis As Integer ' Nummer als solche
                    cmbBisPro.SelectedIndex = 0
                    VarProjektNrBis = cmbBisPro.SelectedItem.DataValue
                    Do While cmbBisProNr.Items(i).DataValue <> VarProjektNrBis
                        i += 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
                End If
            End If
        Catch ex As SqlClient.SqlException
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "NORRATIA Fehlermeldung!")
        Finally
            SqlConnection1.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the services of firm gFirma, ordered by code, as "code - name" entries in both service
    ''' combos. It then preselects the first entry in From and the last in To, so the range covers
    ''' every listed service by default. Example: five entries put To at index 4.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim sLei As String
        Dim LeistungenRemaining As Integer = 0

        ' Falls Datenbank
        If myDatabase = "MSSQL" Then

            Dim VerbindungMSSQL As New SqlClient.SqlConnection
            Dim cmd As New SqlClient.SqlCommand
            Dim cmd1 As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader

            VerbindungMSSQL.ConnectionString = myConnectionString
            VerbindungMSSQL.Open()
            cmd.Connection = VerbindungMSSQL
            cmd.CommandText = sqlString
            ' sqlString is a shared field and is rebuilt here before cmd1 uses it.
            sqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
            sqlString &= " order by LeistungenCode ASC "
            Try
                cmd1.Connection = VerbindungMSSQL
                cmd1.CommandText = sqlString
                reader = cmd1.ExecuteReader()
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()
                Do While reader.Read()
                    ' A null code is shown as "0000", so the entry still begins with a code part.
                    If reader.IsDBNull(0) Then
                        sLei = "0000" & " - "
                    Else
                        ' The code column is read as an integer and becomes text through the
                        ' concatenation, e.g. 120 gives "120 - ".
                        sLei = reader.GetInt32(0) & " - "
                    End If
                    If Not reader.IsDBNull(1) Then
                        sLei &= reader.GetString(1) ' Bezeichnung der Leistung anfügen
                    End If
                    If sLei.Trim.Length > 0 Then
                        cmbVonLst.Items.Add(sLei)
                        cmbBisLst.Items.Add(sLei)
                        LeistungenRemaining += 1
                    End If
                Loop
                reader.Close()
            Catch exp As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & exp.Message)
            End Try
            VerbindungMSSQL.Close()
            ' LeistungenRemaining counts the entries added, so LeistungenRemaining - 1 is the
            ' index of the last one. With no entries, the selections are left untouched.
            If LeistungenRemaining > 0 Then
                cmbVonLst.SelectedIndex = 0
                cmbBisLst.SelectedIndex = LeistungenRemaining - 1
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Fills cmbAbteilung with the department names of firm gFirma after an empty first entry,
    ''' skipping rows with a null name. Errors are shown in a message box, and the connection is
    ''' closed afterwards.
    ''' </summary>
    Private Sub PopulateAbteilungen()
        ' Falls Datenbank
        If myDatabase = "MSSQL" Then

            Dim VerbindungMSSQL As New SqlClient.SqlConnection
            Dim cmd1 As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader
            sqlString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma
            VerbindungMSSQL.ConnectionString = myConnectionString
            VerbindungMSSQL.Open()
            Try
                cmd1.Connection = VerbindungMSSQL
                cmd1.CommandText = sqlString
                reader = cmd1.ExecuteReader()
                cmbAbteilung.Items.Clear()

                cmbAbteilung.Items.Add("")
                Do While reader.Read()
                    If Not reader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(reader.GetString(0))
                    End If
                Loop
                reader.Close()
            Catch exp As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & exp.Message)
            End Try
            VerbindungMSSQL.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Fills both employee combos with the short codes of firm gFirma in sorted order. When
    ''' gEigeneDaten is set, only rows whose trimmed code equals gKurzz are added, so the lists hold
    ''' just the user's own code.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        ' Anpassungen aufgrund von Revision 12, 01.08.06

        ' Falls Datenbank
        If myDatabase = "MSSQL" Then

            Dim VerbindungMSSQL As New SqlClient.SqlConnection
            Dim cmd1 As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader

            '********************************************************************
            ' Ab 15.11.2006
            ' Aufgrund der Lizenzvereinbarungen muss der Mitarbeiter gefiltert werden.

            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma

            sqlString &= " ORDER BY Kurzzeichen"

            VerbindungMSSQL.ConnectionString = myConnectionString
            VerbindungMSSQL.Open()
            Try
                cmd1.Connection = VerbindungMSSQL
                cmd1.CommandText = sqlString
                reader = cmd1.ExecuteReader()
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                Do While reader.Read()
                    If gEigeneDaten Then
                        If reader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(reader.GetString(0))
                            cmbBisMit.Items.Add(reader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(reader.GetString(0))
                        cmbBisMit.Items.Add(reader.GetString(0))
                    End If
                Loop
                reader.Close()
            Catch exp As Exception
                MsgBox(exp.Message)
            End Try
            VerbindungMSSQL.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If
        ' From starts at the first employee and To at the last. For an empty To list, Count - 1
        ' gives -1.
        If cmbVonMit.Items.Count > 0 Then cmbVonMit.SelectedIndex = 0
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Closing the form raises the Closing event, so quitting here also saves the current settings
    ''' to the registry.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

End Class
