Imports Microsoft.Win32
Imports System.Data.SqlClient

Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Load runs in a fixed order: printers and captions first, then the saved options or the
    ''' defaults, then the department scope, then the lookup lists, and last the label visibility,
    ''' colour and focus.
    ''' </summary>
    Private Sub frmAusRapMit1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopulateInstalledPrintersCombo()

        rbOhneBetr.Text = "Rapporte ohne " & gLeitWaehrung
        rbohneBetrProTag.Text = "Rapporte ohne " & gLeitWaehrung & " pro Tag"
        rbMitBetr.Text = "Rapporte mit " & gLeitWaehrung
        rbMitBetrProTag.Text = "Rapporte mit " & gLeitWaehrung & "/Tag"

        ' The date window is not saved in the registry, so every load starts again at
        ' gBeginnGeschaeftsJahr and ends today.
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        ' The key is read only when funcRegistry returns True. Otherwise the Else branch applies
        ' the same defaults that the error handler uses.
        If funcRegistry("CurrentUser", "AuswertungenRapporteMitarbeiter", "Liste", "IXRERA") = True Then
            Dim SubKey As RegistryKey
            Dim iVal As Short

            ' If OpenSubKey returns Nothing, the first GetValue below raises an error, and On
            ' Error sends control to L0.
            SubKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteMitarbeiter", True)
            ' Fehlerhafte oder fehlende Einträge: alle Vorgaben (L0)
            On Error GoTo L0

            ' Die Codes entsprechen denen in frmAusRapMit1_Closing
            iVal = SubKey.GetValue("Liste")
            ' A missing value converts to 0, and so does any code outside 1 to 7. Neither matches
            ' a case, so this group keeps whatever check state it already had.
            Select Case iVal
                Case 1
                    rbOhneBetr.Checked = True
                Case 2
                    rbohneBetrProTag.Checked = True
                Case 3
                    rbMitBetr.Checked = True
                Case 4
                    rbMitBetrProTag.Checked = True
                Case 5
                    rbMitZeit.Checked = True
                Case 6
                    rbTagesübersicht.Checked = True
                Case 7
                    rbIstzeitenvergleich.Checked = True
            End Select

            ' The codes 1 to 5 are the iVal1 values written in the Closing handler.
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

            ' The codes 1 and 2 are the iVal2 values written in the Closing handler.
            iVal = SubKey.GetValue("Zeitbereich")
            Select Case iVal
                Case 1
                    rbRapNr.Checked = True
                Case 2
                    rbZeitbereich.Checked = True
            End Select

            ' The codes 1 and 2 are the iVal3 values written in the Closing handler.
            iVal = SubKey.GetValue("Sortierung")
            Select Case iVal
                Case 1
                    rbRapDat.Checked = True
                Case 2
                    rbErfassung.Checked = True
            End Select

            ' Only a stored 1 checks a box. A 0 or a missing value leaves it unchecked.
            cbDetailQuer.Checked = (SubKey.GetValue("DetailQuer") = 1)
            cbNurNichtAbgegeben.Checked = (SubKey.GetValue("NurNichtAbgegeben") = 1)

            ' Without a stored value, "pro" is used. The only other value this form compares
            ' against is "pronr".
            strSortPro = SubKey.GetValue("SortPro", "pro")

            SubKey = Nothing
        Else
' Control reaches this label from the Else branch or from any error while reading the key. In the
' error case every group is reset to its default, including groups that were already read.
L0:
            rbOhneBetr.Checked = True
            rbAlle.Checked = True
            rbRapNr.Checked = True
            rbRapDat.Checked = True
            cbDetailQuer.Checked = False
            cbNurNichtAbgegeben.Checked = False
            strSortPro = "pro"
        End If

        ' Benutzer mit Status 4 sehen nur ihre Abteilung
        If gStatus = 4 Then
            intAbteilungId = AbteilungIdLesenMitarbeiter(gUserId)
        Else
            intAbteilungId = 0
        End If

        ' strSortPro muss vor den Projektlisten gelesen sein
        PopulateVonProjekteCode()
        ' Both project lists, and the employee, service and department lists, are filled after
        ' strSortPro and intAbteilungId are set.
        PopulateBisProjekteCode()
        PopulateMitarbeiter()
        PopulateLeistungen()
        PopulateAbteilungen()

        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblBisPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."

        ' When project numbers are off, the number combos are hidden and get tab indexes 102 and
        ' 103. strSortPro is forced to "pro", which changes the label colour below and the value
        ' saved on close. The project lists above were already filled with the earlier value.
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

        ' Die blaue Beschriftung bestimmt in btnOK, ob nach Nummer oder Code selektiert wird
        If strSortPro = "pronr" Then
            lblVonProNr.ForeColor = System.Drawing.Color.Blue
        Else
            lblVonPro.ForeColor = System.Drawing.Color.Blue
        End If

        AnzeigeZeitbereich()

        cmbVonMit.Focus()

    End Sub

    ''' <summary>
    ''' Each group is stored as the number of its checked button. If no button in a group is
    ''' checked, the stored value stays 0, which Load matches no case for.
    ''' </summary>
    Private Sub frmAusRapMit1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim iVal As Integer
        Dim iVal1 As Integer
        Dim iVal2 As Integer
        Dim iVal3 As Integer

        If rbOhneBetr.Checked = True Then
            iVal = 1
        ElseIf rbohneBetrProTag.Checked = True Then
            iVal = 2
        ElseIf rbMitBetr.Checked = True Then
            iVal = 3
        ElseIf rbMitBetrProTag.Checked = True Then
            iVal = 4
        ElseIf rbMitZeit.Checked = True Then
            iVal = 5
        ElseIf rbTagesübersicht.Checked = True Then
            iVal = 6
        ElseIf rbIstzeitenvergleich.Checked = True Then
            iVal = 7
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

        If rbRapNr.Checked = True Then
            iVal2 = 1
        ElseIf rbZeitbereich.Checked = True Then
            iVal2 = 2
        End If

        If rbRapDat.Checked = True Then
            iVal3 = 1
        ElseIf rbErfassung.Checked = True Then
            iVal3 = 2
        End If

        Dim SubKey As RegistryKey
        ' CreateSubKey opens the key or creates it, so saving also works on the first run. The
        ' Integer values are read back into a Short in Load.
        SubKey = Registry.CurrentUser.CreateSubKey("Software\IXRERA\AuswertungenRapporteMitarbeiter")
        SubKey.SetValue("Liste", iVal)
        SubKey.SetValue("Leistungen", iVal1)
        SubKey.SetValue("Zeitbereich", iVal2)
        SubKey.SetValue("Sortierung", iVal3)
        SubKey.SetValue("DetailQuer", If(cbDetailQuer.Checked, 1, 0))
        SubKey.SetValue("NurNichtAbgegeben", If(cbNurNichtAbgegeben.Checked, 1, 0))
        ' If strSortPro is Nothing, "pro" is stored instead.
        SubKey.SetValue("SortPro", If(strSortPro, "pro"))
        SubKey = Nothing

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Closing the form raises the Closing event, so the options are saved on Quit too.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Alle Projekte der Firma in DsVonProjekt1; cmbVonPro (Code) und cmbVonProNr (Nummer) zeigen
    ''' dasselbe Projekt, gefunden über ProjekteId.
    ''' </summary>
    Private Sub PopulateVonProjekteCode()
        ' Both combos of the start range bind DsVonProjekt1 and show the same project rows.
        Try
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE FirmaId = @FirmaId"
            SqlDataAdapter1.SelectCommand.Parameters.Clear()
            SqlDataAdapter1.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            DsVonProjekt1.Clear()
            ' Fill opens the select command's connection when it is closed and closes it again
            ' afterwards. Closing it first leaves Fill in charge of the connection.
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)

            ' The set…Item helpers search one combo for the ProjekteId of the other with no end
            ' check. They depend on both combos holding the same rows, which the shared data
            ' source gives them.
            cmbVonPro.DataSource = DsVonProjekt1
            cmbVonProNr.DataSource = DsVonProjekt1

            ' The combo that matches the sort mode is set first and the other is synced to it. For
            ' example, with "pronr" the number combo selects index 0 and setVonProjekteCodeItem
            ' then selects the same project in the code combo. An empty result selects nothing.
            If cmbVonPro.Items.Count > 0 Then
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    setVonProjekteCodeItem()
                Else
                    cmbVonPro.SelectedIndex = 0
                    setVonProjekteNummerItem()
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    Private Sub PopulateBisProjekteCode()
        Try
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE FirmaId = @FirmaId"
            SqlDataAdapter2.SelectCommand.Parameters.Clear()
            SqlDataAdapter2.SelectCommand.Parameters.AddWithValue("@FirmaId", gFirma)
            ' A second adapter and dataset keep the end-of-range combos separate from the
            ' start-of-range combos.
            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)

            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1

            ' Bis-Bereich: letzter Eintrag, damit ohne Eingabe alle Projekte gelten
            If cmbBisPro.Items.Count > 0 Then
                If strSortPro = "pronr" Then
                    ' The last index is the end of the full range. setbisProjekteCodeItem then
                    ' moves the code combo to the same ProjekteId.
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    setbisProjekteCodeItem()
                Else
                    cmbBisPro.SelectedIndex = cmbBisPro.Items.Count - 1
                    setBisProjekteNummerItem()
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End Try
    End Sub

    ''' <summary>
    ''' The lists are filled only for MSSQL. For any other myDatabase value, both service lists stay
    ''' as they were.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim LeistungenCode As String
        Dim sqlConn As New SqlConnection
        Dim sqlCmd As New SqlCommand
        Dim sqlRead As SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlConn.ConnectionString = myConnectionString
            ' Open is outside the Try, so a connection failure is not caught here and passes up to
            ' the Load handler.
            sqlConn.Open()
            Try
                sqlCmd.Connection = sqlConn
                sqlCmd.CommandText = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = @FirmaId ORDER BY LeistungenCode asc"
                sqlCmd.Parameters.AddWithValue("@FirmaId", gFirma)
                sqlRead = sqlCmd.ExecuteReader
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()
                While sqlRead.Read
                    If sqlRead.IsDBNull(0) Then
                        ' Each entry is code, " - ", description. For example, code 100000 with
                        ' "Beratung" gives "100000 - Beratung". A null code shows as "000000".
                        LeistungenCode = "000000" & " - "
                    Else
                        LeistungenCode = sqlRead.GetInt32(0) & " - "
                    End If
                    If Not sqlRead.IsDBNull(1) Then
                        LeistungenCode = LeistungenCode & sqlRead.GetString(1)
                    End If
                    cmbVonLst.Items.Add(LeistungenCode)
                    cmbBisLst.Items.Add(LeistungenCode)
                End While
                sqlRead.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            ' Close runs after the Try, so the connection is closed whether or not the read
            ' succeeded.
            sqlConn.Close()
            ' The default selection is the full range: first entry for von, last entry for bis.
            If cmbVonLst.Items.Count > 0 Then
                cmbVonLst.SelectedIndex = 0
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        End If
    End Sub

    Private Sub PopulateAbteilungen()
        Dim sqlConn As New SqlConnection
        Dim sqlCmd As New SqlCommand
        Dim sqlRead As SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()
            Try
                sqlCmd.Connection = sqlConn
                sqlCmd.CommandText = "SELECT AbteilungName from mAbteilung where FirmaId = @FirmaId ORDER BY AbteilungName asc"
                sqlCmd.Parameters.AddWithValue("@FirmaId", gFirma)
                sqlRead = sqlCmd.ExecuteReader
                cmbAbteilung.Items.Clear()
                ' The blank first entry stands for no department and is selected by default below.
                cmbAbteilung.Items.Add("")
                While sqlRead.Read
                    If Not sqlRead.IsDBNull(0) Then cmbAbteilung.Items.Add(sqlRead.GetString(0))
                End While
                sqlRead.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConn.Close()
        End If

        ' This check sits outside the MSSQL branch, so index 0 is also chosen when the items came
        ' from elsewhere.
        If cmbAbteilung.Items.Count > 0 Then
            cmbAbteilung.SelectedIndex = 0
        End If
    End Sub

    Private Sub PopulateMitarbeiter()
        Dim sqlConn As New SqlConnection
        Dim sqlCmd As New SqlCommand
        Dim sqlRead As SqlDataReader

        If myDatabase = "MSSQL" Then
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()
            Try
                sqlCmd.Connection = sqlConn
                ' Rows are ordered by Kurzzeichen, so index 0 and the last index span every listed
                ' employee.
                sqlCmd.CommandText = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId ORDER BY Kurzzeichen"
                sqlCmd.Parameters.AddWithValue("@FirmaId", gFirma)
                sqlRead = sqlCmd.ExecuteReader
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                While sqlRead.Read
                    If Not sqlRead.IsDBNull(0) Then
                        ' Mit "eigene Daten" nur der angemeldete Mitarbeiter
                        If gEigeneDaten = False OrElse sqlRead.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(sqlRead.GetString(0))
                            cmbBisMit.Items.Add(sqlRead.GetString(0))
                        End If
                    End If
                End While
                sqlRead.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConn.Close()
        End If

        ' Ganzer Bereich als Vorgabe
        If cmbVonMit.Items.Count > 0 Then
            cmbVonMit.SelectedIndex = 0
            cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
        End If
    End Sub

End Class
