' Event handlers and helpers for the report-entry form. When the project or service code changes,
' they enable or lock input fields, check the chosen project and reload its services, and
' recalculate totals. They also adjust tab order depending on what has been entered. They share
' state on the form: bolStart and bolChange block reactions while data is being loaded, strMode
' marks whether a new or an existing report is being edited, and intLastField and intLastKey
' record the last field left and the last navigation key. A reload clears bolChange first and sets
' it again afterwards, so that filling the controls from code is not taken for a user edit.
Option Explicit On
Imports System.Data.SqlClient


Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form
    Private Sub AnzeigeWennStdEinAus()
        'Funktion: Abhängigkeit der Anzeige von Einträgen
        Dim intLeistungscode As Integer
        ' The first six characters of the service code are converted implicitly to Integer, and
        ' the ranges below work on that number. For example, "512345 …" gives 512345, which
        ' enables the foreign-currency count and currency and locks and zeroes the time fields. A
        ' code of 300100 enables the time fields, and 950000 enables them too.
        intLeistungscode = Strings.Left(cmbLeistungscode.Text, 6)
        ' The foreign-currency fields are only switched while they are visible; otherwise their
        ' state is left as it is.
        If uneAnzahlFW.Visible = True Then
            If intLeistungscode >= 400000 And intLeistungscode < 700000 Then
                uneAnzahlFW.Enabled = True
                cmbWaehrung.Enabled = True
            Else
                uneAnzahlFW.Enabled = False
                cmbWaehrung.Enabled = False
            End If
        End If
        ' Codes below 400000 or from 900000 upward take time entries. Codes from 400000 to 899999
        ' do not, so their time and rate fields are cleared and locked.
        If intLeistungscode < 400000 Or intLeistungscode >= 900000 Then
            txtZeitVon.Enabled = True
            btnvonZeit.Enabled = True
            txtZeitBis.Enabled = True
            btnBisZeit.Enabled = True
            uneStunden.Enabled = True
            uneMinuten.Enabled = True
            cmbAnsatzNr.Enabled = True
            ' With gEigeneDaten set, a rate number can still be chosen but its amount stays
            ' locked.
            If gEigeneDaten = True Then
                uneAnsatzBetrag.Enabled = False
            Else
                uneAnsatzBetrag.Enabled = True
            End If
        Else
            txtZeitVon.Enabled = False
            btnvonZeit.Enabled = False
            txtZeitBis.Enabled = False
            btnBisZeit.Enabled = False
            ' The hours, minutes and rate amount are reset to zero so that a service without time
            ' entries keeps no leftover time or rate.
            uneStunden.Text = 0
            uneStunden.Enabled = False
            uneMinuten.Text = 0
            uneMinuten.Enabled = False
            cmbAnsatzNr.Enabled = False
            uneAnsatzBetrag.Enabled = False
            uneAnsatzBetrag.Value = 0
        End If
    End Sub

    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        Dim strLeistungscode As String
        ' Nothing happens during start-up, or while a reload has switched bolChange off.
        If bolStart = False And bolChange = True Then
            If cmbProjekteCode.Text.Trim.Length > 0 Then
                Dim iLeistungId As Integer
                ' A result of 0, or a typed text that matches no list entry, counts as an unknown
                ' project.
                iLeistungId = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
                If cmbProjekteCode.SelectedIndex < 0 Or iLeistungId = 0 Then
                    MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                    cmbProjekteCode.Text = ""
                    cmbProjekteCode.SelectedIndex = 0
                    cmbProjekteCode.Focus()
                    ' Exit Sub returns before intLastField is updated, so the rejected field is
                    ' not recorded as left.
                    Exit Sub
                Else
                    ' The service list is rebuilt for the new project. A service code that is
                    ' already entered but is not allowed for this project is rejected, and both
                    ' service combos are reset to their first entry.
                    PopulateLeistungen()
                    strLeistungscode = cmbLeistungscode.Text
                    If strLeistungscode.Trim.Length > 0 Then
                        If Not cmbLeistungscode.IsItemInList(strLeistungscode) Then
                            MsgBox("Leistung <" & strLeistungscode & "> für " & gProjektBezeichnungEZ & " nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                            cmbLeistungscode.SelectedIndex = 0
                            cmbLeistungsbezeichnung.SelectedIndex = 0
                        End If
                    End If
                    ' The menu check decides whether the full or the short project information is
                    ' loaded. Here the recent project services are shown in both cases, unlike in
                    ' the number handler.
                    If mnuProInfoAusEin.Checked Then
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                        End If
                    Else
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                        End If
                    End If
                    LetzteProjektLeistungenAnzeigen(iLeistungId)
                    BerechnenP()
                    If cmbLeistungscode.Text.Trim.Length > 0 Then
                        BerechnenL()
                    End If
                    strProjektwahl = cmbProjekteCode.Text
                    ' The report suffix is filled in automatically only when it is still empty and
                    ' both gRapportJahr = 2 and gRapportJahrPro > 0.
                    If txtRapZusatz.Text.Trim = "" And gRapportJahr = 2 And gRapportJahrPro > 0 Then
                        txtRapZusatz.Text = funkRapJahr(cmbProjekteCode.Text)
                    End If
                End If
            Else
                ' When the code is emptied, the service lists are cleared and the number combo is
                ' brought back in line with the code.
                cmbLeistungscode.Items.Clear()
                cmbLeistungsbezeichnung.Items.Clear()
                setProjekteNummerItem()
            End If
        End If
        ' The tab index of the control just left is read late-bound from sender and kept as the
        ' last field.
        intLastField = sender.tabindex
    End Sub
    Private Sub cmbProjekteCode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        If bolChange = True Then
            ' The Focused check limits this handler to selections made by the user. Syncing done
            ' by setProjekteCodeItem or setProjekteNummerItem while another control has focus does
            ' not reset the rate, quantity and discount.
            If cmbProjekteCode.Focused = True Then
                cmbAnsatzNr.SelectedIndex = 0
                uneProAnzahl.Value = 1
                uneRabatt.Value = ProjekteLeistungsrabattLesen(cmbProjekteCode.Text)
                txtRapZusatz.Text = funkRapJahr(cmbProjekteCode.Text)
                setProjekteNummerItem()
                ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim)
                SeiteGeaendert()
            End If
        End If
    End Sub
    Private Sub cmbProjekteCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Enter
        ' gTabProNr decides whether the project number follows the code in tab order (5) or is
        ' moved far back (105) so that Tab skips it.
        If gTabProNr = True Then
            cmbProjekteNummer.TabIndex = 5
        Else
            cmbProjekteNummer.TabIndex = 105
        End If
    End Sub
    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If bolChange = True Then
            If cmbProjekteNummer.Focused = True Then
                ' The code combo is synced first, because every lookup below reads
                ' cmbProjekteCode.Text rather than the number.
                setProjekteCodeItem()
                cmbAnsatzNr.SelectedIndex = 0
                uneProAnzahl.Value = 1
                uneRabatt.Value = ProjekteLeistungsrabattLesen(cmbProjekteCode.Text)
                txtRapZusatz.Text = funkRapJahr(cmbProjekteCode.Text)
                ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim)
                SeiteGeaendert()
            End If
        End If
    End Sub
    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        Dim strLeistungscode As String
        Dim iLeistungId As Integer = 0
        If bolStart = False And bolChange = True Then
            If cmbProjekteNummer.Text.Trim.Length > 0 Then
                ' The project number is checked through ProjekteCodeOK with an empty code. The
                ' rest mirrors the code handler, except that the recent services are shown only
                ' with full project information.
                If ProjekteCodeOK("", cmbProjekteNummer.Text) = True Then
                    setProjekteCodeItem()
                    PopulateLeistungen()
                    ' The id is read after setProjekteCodeItem, so it belongs to the code matched
                    ' to the entered number.
                    iLeistungId = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
                    strLeistungscode = cmbLeistungscode.Text
                    If strLeistungscode.Trim.Length > 0 Then
                        If Not cmbLeistungscode.IsItemInList(strLeistungscode) Then
                            MsgBox("Leistung <" & strLeistungscode & "> für " & gProjektBezeichnungEZ & " nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                            cmbLeistungscode.SelectedIndex = 0
                            cmbLeistungsbezeichnung.SelectedIndex = 0
                        End If
                    End If
                    If mnuProInfoAusEin.Checked Then
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                            LetzteProjektLeistungenAnzeigen(iLeistungId)
                        End If
                    Else
                        If cmbProjekteCode.Text.Trim.Length > 0 Then
                            ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                        End If
                    End If
                    BerechnenP()
                    If cmbLeistungscode.Text.Trim.Length > 0 Then
                        BerechnenL()
                    End If
                    ' Without gTabProNr, the number is moved back to tab index 105, undoing any
                    ' change made while it was being edited.
                    If gTabProNr = False Then
                        cmbProjekteNummer.TabIndex = 105
                    End If
                Else
                    MsgBox(gProjektBezeichnungEZ & " nicht zugelassen!", MsgBoxStyle.Exclamation, "SIEMI")
                    ' On rejection intLastKey is reset, the number is cleared and selected, and
                    ' focus returns to it.
                    intLastKey = 0
                    cmbProjekteNummer.Text = ""
                    cmbProjekteNummer.SelectAll()
                    cmbProjekteNummer.Focus()
                End If
            Else
                ' An empty number only syncs the code combo; no services are reloaded.
                setProjekteCodeItem()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub cmbProjekteNummer_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Enter
        sender.selectall()
    End Sub
    Private Sub cmbAnsatzNr_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAnsatzNr.Enter
        ' Entering the rate number puts it and the rate amount back at tab indexes 8 and 9.
        cmbAnsatzNr.TabIndex = 8
        uneAnsatzBetrag.TabIndex = 9
    End Sub
    Private Sub cmbLeistungsbezeichnung_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungsbezeichnung.Enter
        cmbLeistungsbezeichnung.TabIndex = 7
    End Sub
    ''' <summary>
    ''' Restores the default tab indexes 12 to 17 for the hours, minutes and from/to time controls.
    ''' </summary>
    Private Sub txtKommentar_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        uneStunden.TabIndex = 12
        uneMinuten.TabIndex = 13
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
    End Sub
    ''' <summary>
    ''' Entering hours or minutes restores their default tab order and selects the whole value, so
    ''' typing replaces it.
    ''' </summary>
    Private Sub uneStunden_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneStunden.Enter, uneMinuten.Enter
        uneStunden.TabIndex = 12
        uneMinuten.TabIndex = 13
        Dim ned As Infragistics.Win.UltraWinEditors.UltraNumericEditor
        ned = CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
        If Not ned Is Nothing Then
            ned.Editor.SelectionStart = 0
            ned.Editor.SelectionLength = ned.Editor.TextLength
        End If
    End Sub
    ''' <summary>
    ''' Each time control puts the from/to group back at tab indexes 14 to 17 when entered. This
    ''' undoes the shift to 214 to 217 made by the quantity handlers, so tabbing continues inside
    ''' the group.
    ''' </summary>
    Private Sub txtZeitVon_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeitVon.Enter
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
        sender.SelectAll()
    End Sub
    Private Sub txtZeitBis_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeitBis.Enter
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
        sender.SelectAll()
    End Sub
    Private Sub btnvonZeit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnvonZeit.Enter
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
    End Sub
    Private Sub btnBisZeit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBisZeit.Enter
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
    End Sub
    Private Sub cmbLeistungscode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungscode.Enter
        cmbLeistungsbezeichnung.TabIndex = 7
        ' A service code that begins with a positive number sends the description combo to tab
        ' index 107 unless gTabLstBez is set. The description is then skipped because it is
        ' already known. For example, "300100 …" gives 300100 > 0, so the index is 107; text such
        ' as "ABC" gives 0, so the index stays at 7.
        If cmbLeistungscode.Text.Trim.Length > 0 Then
            Dim intLstCode As Integer
            If IsNumeric(Strings.Left(cmbLeistungscode.Text, 6)) = True Then
                intLstCode = CInt(Strings.Left(cmbLeistungscode.Text, 6))
            Else
                intLstCode = 0
            End If
            If intLstCode > 0 Then
                If gTabLstBez = False Then
                    cmbLeistungsbezeichnung.TabIndex = 107
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' These three numeric fields only record their tab index when left.
    ''' </summary>
    Private Sub uneAnzahlFW_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahlFW.Leave, uneProAnzahl.Leave, uneRabatt.Leave
        intLastField = sender.tabindex
    End Sub
    Private Sub uneAnzahl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.ValueChanged
        ' Only changes typed by the user reorder tabs. A quantity above 0 moves hours and minutes
        ' to 212/213 when gZeitStdMin is set, and the from/to times to 214–217 when gZeitAusEin is
        ' set, so Tab skips the time fields. Otherwise the default order is restored.
        If uneAnzahl.Focused = True Then
            Try
                Dim dblAnzahl As Double
                dblAnzahl = CDbl(uneAnzahl.Value)
                If dblAnzahl > 0 And gZeitStdMin = True Then
                    uneStunden.TabIndex = 212
                    uneMinuten.TabIndex = 213
                Else
                    uneStunden.TabIndex = 12
                    uneMinuten.TabIndex = 13
                End If
                If dblAnzahl > 0 And gZeitAusEin = True Then
                    txtZeitVon.TabIndex = 214
                    btnvonZeit.TabIndex = 215
                    txtZeitBis.TabIndex = 216
                    btnBisZeit.TabIndex = 217
                Else
                    txtZeitVon.TabIndex = 14
                    btnvonZeit.TabIndex = 15
                    txtZeitBis.TabIndex = 16
                    btnBisZeit.TabIndex = 17
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub
    Private Sub uneAnzahl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Enter
        Try
            Dim dblAnzahl As Double
            dblAnzahl = CDbl(uneAnzahl.Value)
            ' Unlike the ValueChanged handler, each group is reordered here only when its own
            ' setting is on. With a setting off, that group keeps its current indexes.
            If dblAnzahl > 0 And gZeitStdMin = True Then
                uneStunden.TabIndex = 212
                uneMinuten.TabIndex = 213
            ElseIf gZeitStdMin = True Then
                uneStunden.TabIndex = 12
                uneMinuten.TabIndex = 13
            End If
            If dblAnzahl > 0 And gZeitAusEin = True Then
                txtZeitVon.TabIndex = 214
                btnvonZeit.TabIndex = 215
                txtZeitBis.TabIndex = 216
                btnBisZeit.TabIndex = 217
            ElseIf gZeitAusEin = True Then
                txtZeitVon.TabIndex = 14
                btnvonZeit.TabIndex = 15
                txtZeitBis.TabIndex = 16
                btnBisZeit.TabIndex = 17
            End If
        Catch ex As Exception
        End Try
        ' The whole value is selected after any reordering, including when the conversion failed.
        sender.selectall()
    End Sub
    Private Sub RBRapportNr_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBRapportNr.Click
        ' The vacation balance is recalculated only while the second tab page (index 1) is shown.
        If Me.TabControl1.SelectedIndex = 1 Then
            BerechneSaldoFerien()
        End If
    End Sub
    Private Sub RBZeitbereich_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBZeitbereich.Click
        If Me.TabControl1.SelectedIndex = 1 Then
            BerechneSaldoFerien()
        End If
    End Sub

    Private Sub uneRapNr_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.ValueChanged
        ' bolFertig holds the reload back until the form has finished loading. bolChange is off
        ' during the clear and the grid refill so that on_valuechanged does not mark the page as
        ' changed.
        If bolFertig = True Then
            bolChange = False

            DatenAnzeigeLoeschen()
            PopulateDataGrid()
            bolChange = True
        End If
    End Sub
    Private Sub btnDrucken2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDrucken2.Click
        Cursor.Current = Cursors.AppStarting
        ' The print form opens as another MDI child of the same parent. The employee is filled in
        ' after Show, so its controls already exist.
        Dim frm As New frmAusRapArbD()
        frm.MdiParent = Me.MdiParent
        frm.Show()
        frm.cmbVonMit.Text = cmbKurzzeichen.Text
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub txtZeitVon_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeitVon.Leave
        ' Leaving the start time recalculates the duration before the field is recorded as left.
        ZeitBerechnen()
        intLastField = sender.tabindex
    End Sub
    Private Sub btnSuchen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSuchen.Click
        Dim frmSuchen As New IXRERA.frmRapporteSuchen

        ' Only an OK result loads the chosen report. The dialog is disposed in either case.
        If frmSuchen.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            bolChange = False

            DatenAnzeigeLoeschen()
            cmbKurzzeichen.Text = frmSuchen.strKurzzeichen
            uneRapNr.Value = CInt(frmSuchen.strRapNr)
            ' The type chosen in the dialog sets the matching radio button and the pair of type
            ' characters used for loading: "0"/"1", "8"/"8" or "9"/"9".
            If frmSuchen.rbRapport.Checked Then
                rbRapport.Checked = True
                strRapportArt1 = CChar("0")
                strRapportArt2 = CChar("1")
            ElseIf frmSuchen.rbAufgaben.Checked Then
                rbAufgaben.Checked = True
                strRapportArt1 = CChar("8")
                strRapportArt2 = CChar("8")
            Else
                rbBudget.Checked = True
                strRapportArt1 = CChar("9")
                strRapportArt2 = CChar("9")
            End If
            ' The grid is refilled before the global report id is set. The row is then marked and
            ' its data shown, and SeiteFrei returns the page to the idle state with strMode empty.
            PopulateDataGrid()
            gRapporteId = frmSuchen.intRapNr
            intRapporteIdEdit = gRapporteId
            gRapporteNr = uneRapNr.Value
            gRapporteKurzz = cmbKurzzeichen.Text.Trim
            strMode = ""
            ZeileMarkieren(gRapporteId)
            DatenAnzeigen()
            SeiteFrei()
            bolChange = True
        End If
        frmSuchen.Dispose()
    End Sub
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.Leave, cmbKurzzeichen.Leave, PanelBearbeiten.Leave
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Leaving the year or the employee on the overview reads the employee id again and always
    ''' recalculates the vacation balance, whatever tab is shown.
    ''' </summary>
    Private Sub on_leave_kurzz_gjahr(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles cmbGJahr.Leave, cmbKurzzeichen1.Leave
        intLastField = sender.tabindex
        intMitarbeiterId = MitarbeiterIdLesen(cmbKurzzeichen1.Text)
        BerechneSaldoFerien()
    End Sub

    Private Sub SeiteGeaendert()
        ' Only the first change after SeiteFrei acts, because strMode must still be empty. A
        ' disabled save button, as left by btnHeute, means a new report ("Neu"); otherwise an
        ' existing one is being edited ("Edit").
        If bolChange And strMode = "" Then
            If btnNeuSave.Enabled = False Then
                btnNeuSave.Enabled = True
                strMode = "Neu"
            Else
                strMode = "Edit"
            End If
            btnNeuSave.Text = "&Speichern"
            btnQuit.Enabled = True
            ' The overview panel is locked during editing so that no other report can be selected
            ' until the edit is saved or abandoned.
            PanelUebersicht.Enabled = False
            PanelBearbeiten.Enabled = True
            AnzeigeBearbeitenAnpassen()
        End If
    End Sub
    Private Sub SeiteFrei()
        ' Resets to the idle state: strMode is empty, the button is labelled "&Neu", Quit is
        ' disabled and both panels are enabled.
        strMode = ""
        btnNeuSave.Text = "&Neu"
        btnNeuSave.Enabled = True
        btnQuit.Enabled = False
        btnEinstellungen.Enabled = True
        PanelUebersicht.Enabled = True
        PanelBearbeiten.Enabled = True
        AnzeigeBearbeitenAnpassen()
    End Sub
    Private Sub on_valuechanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.ValueChanged, uneRabatt.ValueChanged, uneProAnzahl.ValueChanged, cmbWaehrung.SelectionChanged, uneAnzahl.ValueChanged, uneAnzahlFW.ValueChanged, uneMinuten.ValueChanged, uneStunden.ValueChanged, txtZeitBis.ValueChanged, txtKommentar.TextChanged, txtZeitVon.ValueChanged, uneAnsatzBetrag.ValueChanged, txtRapZusatz.ValueChanged
        ' Focused is read late-bound, so only edits made by the user mark the page as changed;
        ' values set from code do not.
        If bolChange And sender.focused Then
            SeiteGeaendert()
        End If
    End Sub

    Private Sub on_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbLeistungsbezeichnung.KeyDown, dtpRapDat.KeyDown, cmbLeistungscode.KeyDown, cmbProjekteCode.KeyDown
        ' The last key is stored as 9 for Tab and as 25 for Tab pressed after Shift. For example,
        ' Shift sets the Shift flag to 16 and the key to 0, and the following Tab gives 25 and
        ' clears the flag. Any other key resets both to 0.
        If e.KeyCode = Keys.Tab Then
            intLastKey = 9
            If intLastKeyShift = 16 Then intLastKey = 25
            intLastKeyShift = 0
        ElseIf e.KeyCode = Keys.ShiftKey Then
            intLastKeyShift = 16
            intLastKey = 0
        Else
            intLastKey = 0
            intLastKeyShift = 0
        End If
    End Sub
    Private Sub PanelUebersicht_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelUebersicht.EnabledChanged
        ' Enter always triggers save or new. Escape abandons the edit while the overview is locked
        ' and closes the form otherwise.
        If PanelUebersicht.Enabled = False Then
            Me.AcceptButton = btnNeuSave
            Me.CancelButton = btnQuit
        Else
            Me.AcceptButton = btnNeuSave
            Me.CancelButton = btnClose
        End If
    End Sub
    Private Sub on_leave_Ue(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave, dtpBisDat.Leave, uneRapNr1.Leave
        ' Date range and report number fields on the overview recalculate the balance only while
        ' tab page 1 is shown.
        If Me.TabControl1.SelectedIndex = 1 Then
            BerechneSaldoFerien()
        End If
        intLastField = sender.tabindex
    End Sub
    Private Sub btnHeute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeute.Click
        ' Both employee combos are set to the recording employee, and the next report number is
        ' assigned for that employee.
        cmbKurzzeichen.Text = strKurzzRapErf
        cmbKurzzeichen1.Text = strKurzzRapErf
        uneRapNr.Value = RapportNummerSetzen(cmbKurzzeichen.Text)
        DatenAnzeigeLoeschen()
        PopulateDataGrid()
        ' The report id is reset to 0 so that no existing report is treated as the current one.
        gRapporteId = 0
        DatenAnzeigeLoeschen()
        AnzeigeBearbeitenAnpassen()
        ' The save button is disabled so that the next SeiteGeaendert call starts a new report in
        ' "Neu" mode.
        btnNeuSave.Enabled = False
        dtpRapDat.Focus()
    End Sub
    ''' <summary>
    ''' Returns a report suffix built from the project's RapportJahr column. The suffix stays empty
    ''' when gRapportJahr is 0 or below, and also with a Pervasive database, because that branch
    ''' reads nothing.
    ''' </summary>
    Public Function funkRapJahr(ByVal strPro As String) As String
        'Funktion: Ergänzung der Rapportnummer mit einem Rapportjahr
        'aufgrund einer eigenen Proinfo pro Projekt
        Dim strRapJahrPro As String
        strRapJahrPro = ""
        If gRapportJahr > 0 Then
            Dim strSelect As String
            strSelect = "SELECT RapportJahr from mProjekte "
            strSelect = strSelect & " where ProjekteCode= @ProjekteCode"
            ' The project code is passed as a parameter, while the company id is appended to the
            ' SQL text as a number.
            strSelect = strSelect & " and FirmaId = " & gFirma
            If myDatabase = "MSSQL" Then
                Dim myConnection As New SqlConnection
                Dim mySQLCommand As New SqlCommand
                myConnection.ConnectionString = myConnectionString
                myConnection.Open()
                Try
                    mySQLCommand.Connection = myConnection
                    mySQLCommand.CommandText = strSelect
                    mySQLCommand.Parameters.AddWithValue("@ProjekteCode", If(strPro, ""))
                    Dim mySQLReader As SqlDataReader = mySQLCommand.ExecuteReader()
                    ' If several rows match, the last non-null value wins. The column is read as a
                    ' string, so a column of another type ends in the error message and an empty
                    ' result.
                    While mySQLReader.Read()
                        If mySQLReader.IsDBNull(0) = False Then
                            strRapJahrPro = mySQLReader.GetString(0)
                        End If
                    End While
                    mySQLReader.Close()
                    mySQLCommand.Dispose()
                Catch myException As Exception
                    MsgBox("Fehler beim Lesen des Rapportzusatzes: " & myException.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                myConnection.Close()
                myConnection.Dispose()
            ElseIf myDatabase = "Pervasive" Then
            End If
            ' Only in "Rapportjahr" mode is the value read as a year and raised by one. In every
            ' other mode the stored text is returned unchanged.
            If gRapportZusatz = "Rapportjahr" Then
                Dim intRapJahr As Integer = 0

                Try
                    If strRapJahrPro.Trim.Length > 0 Then
                        ' An empty value gives 0, and 0 leads to an empty suffix. Text that CInt
                        ' cannot convert falls back to the last two digits of the current year.
                        intRapJahr = CInt(strRapJahrPro)
                    Else
                        intRapJahr = 0
                    End If
                Catch myException As Exception
                    intRapJahr = CInt(Mid(CStr(DateAndTime.Year(Today)), 3, 2))
                End Try
                If intRapJahr > 0 Then
                    ' Values below 9 are padded to two digits: "5" gives 6, then "06", and "8"
                    ' gives "09". From 9 on the number is used as is, so "9" gives "10" and "24"
                    ' gives "25".
                    If intRapJahr < 9 Then
                        strRapJahrPro = "0" & intRapJahr + 1
                    Else
                        strRapJahrPro = intRapJahr + 1
                    End If
                Else
                    strRapJahrPro = ""
                End If

            End If
        End If
        funkRapJahr = strRapJahrPro
    End Function
    ''' <summary>
    ''' Looks up the text snippet stored under the given code and returns its text, or an empty
    ''' string if the code is blank, nothing is found or the database is Pervasive.
    ''' </summary>
    Public Function funkLstKommentar(ByVal strLstCode As String) As String
        'Funktion: Anzeige des Leistungscodes aufgrund der Eingabe aus der Tabelle
        Dim strKommentar As String
        strKommentar = ""
        If strLstCode.Trim.Length > 0 Then
            Dim strSelect As String
            strSelect = "SELECT TextKonservenId, Code, Text FROM mTextkonserven WHERE "
            strSelect = strSelect & " Code = @Code "
            If myDatabase = "MSSQL" Then
                Dim myConnection As New SqlConnection
                Dim mySQLCommand As New SqlCommand
                myConnection.ConnectionString = myConnectionString
                myConnection.Open()
                Try
                    mySQLCommand.Connection = myConnection
                    mySQLCommand.CommandText = strSelect
                    mySQLCommand.Parameters.AddWithValue("@Code", strLstCode.Trim)
                    Dim mySQLReader As SqlDataReader = mySQLCommand.ExecuteReader()
                    ' If several snippets share the code, the last one read with a non-null text
                    ' wins.
                    While mySQLReader.Read()
                        If mySQLReader.IsDBNull(2) = False Then
                            strKommentar = mySQLReader.GetString(2)
                        End If
                    End While
                    mySQLReader.Close()
                    mySQLCommand.Dispose()
                Catch myException As Exception
                    MsgBox("Fehler beim Lesen des Kommentares aus der Textkonserve: " & myException.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                myConnection.Close()
                myConnection.Dispose()
            ElseIf myDatabase = "Pervasive" Then
            End If
        End If
        ' Every "<Jahr>" placeholder is replaced by the current four-digit year. For example,
        ' "Abrechnung <Jahr>" becomes "Abrechnung " followed by the year. An empty result has no
        ' placeholder and passes through unchanged.
        If InStr(strKommentar, "<Jahr>") > 0 Then
            strKommentar = Replace(strKommentar, "<Jahr>", DateAndTime.Year(Today))
        End If
        funkLstKommentar = strKommentar
    End Function
End Class
