' Drives the input side of the frmAusUms form: it keeps related check boxes consistent, fills and
' remembers the printer choice, checks combo box entries when focus leaves them and steers text
' selection inside the start-date field. Project name and project number combos come in pairs
' whose item lists share the same order, so each Leave handler copies its SelectedIndex to the
' partner and then calls the matching set…Item routine. The SelectionChanged handlers do the same
' only while the combo has focus. Most Leave handlers write the sender's TabIndex to intLastField,
' which dtpVonDat_MouseClick reads. The printer combo writes its choice to gDruckerSIEMI.
Imports System.Data.SqlClient
Imports GemBox.Document
Imports System.Runtime.InteropServices
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports System.Data.OleDb
Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cbAkonto and cbmitBudget exclude each other. Clearing the partner on the first line fires
    ''' the partner's handler, which re-enables the page-break box and restores its long label. The
    ''' lines after it then disable and relabel that box again, so their order matters: if they ran
    ''' before the partner was cleared, the box would stay enabled.
    ''' </summary>
    Private Sub cbAkonto_CheckedChanged(sender As Object, e As EventArgs) Handles cbAkonto.CheckedChanged
        If cbAkonto.Checked = True Then
            cbmitBudget.Checked = False
            cbProMitSeitenumbruch.Checked = False
            cbProMitSeitenumbruch.Enabled = False
            cbProMitSeitenumbruch.Text = "Umsatzliste pro Mitarbeiter"
        Else
            cbProMitSeitenumbruch.Enabled = True
            cbProMitSeitenumbruch.Text = "Umsatzliste pro Mitarbeiter / mit Seitenumbruch"
        End If
    End Sub

    ''' <summary>
    ''' Mirror of cbAkonto_CheckedChanged with the roles swapped. The same ordering rule applies,
    ''' because clearing cbAkonto triggers its handler before the page-break box is disabled.
    ''' </summary>
    Private Sub cbmitBudget_CheckedChanged(sender As Object, e As EventArgs) Handles cbmitBudget.CheckedChanged
        If cbmitBudget.Checked = True Then
            cbAkonto.Checked = False
            cbProMitSeitenumbruch.Checked = False
            cbProMitSeitenumbruch.Enabled = False
            cbProMitSeitenumbruch.Text = "Umsatzliste pro Mitarbeiter"
        Else
            cbProMitSeitenumbruch.Enabled = True
            cbProMitSeitenumbruch.Text = "Umsatzliste pro Mitarbeiter / mit Seitenumbruch"
        End If
    End Sub

    ''' <summary>
    ''' GroupBox1 is shown only while cbProAdr is unchecked.
    ''' </summary>
    Private Sub cbProAdr_CheckedChanged(sender As Object, e As EventArgs) Handles cbProAdr.CheckedChanged
        If cbProAdr.Checked = True Then
            GroupBox1.Visible = False
        Else
            GroupBox1.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the printer combo and selects a printer: the stored gDruckerSIEMI first, then the
    ''' system default, then the first entry. Items are only added, never removed here, so the combo
    ''' must be empty on entry. Otherwise the loop index i would not match the position of the item
    ''' it selects. ComboInstalledPrinters_Leave clears the list before calling this.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers to combo and select the default printer.
        Dim i As Integer
        Dim s As String
        ' A new PrintDocument starts with the system default printer, so its
        ' PrinterSettings.PrinterName supplies the fallback name.
        Dim myDoc As New System.Drawing.Printing.PrintDocument()
        If gDruckerSIEMI = "" Then gDruckerSIEMI = myDoc.PrinterSettings.PrinterName
        ' Loop through and add each printer to the combobox.
        ' The names are taken from the Printers collection
        For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            s = Printing.PrinterSettings.InstalledPrinters.Item(i)
            ' If the printer name is the default add it to
            ' the combobox and set its Text property.
            ComboInstalledPrinters.Items.Add(s)
            If s = gDruckerSIEMI Then
                ' i is a valid combo position only because items are appended in the same order as
                ' InstalledPrinters, starting from an empty list.
                ComboInstalledPrinters.SelectedIndex = i
            End If
        Next i

        ' No selection at this point means the stored name is not an installed printer. The stored
        ' name is replaced by the default printer and the list, which is already filled, is
        ' searched again without adding items.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            gDruckerSIEMI = myDoc.PrinterSettings.PrinterName
            ' The names are taken from the Printers collection
            For i = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                s = Printing.PrinterSettings.InstalledPrinters.Item(i)
                ' If the printer name is the default select it.
                If s = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = i
                End If
            Next i
            ' Last resort when even the default printer is not in the list: the first installed
            ' printer is selected.
            If ComboInstalledPrinters.SelectedIndex < 0 Then ComboInstalledPrinters.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Switches the project sort to the name combos. It acts only if this label is not already the
    ''' active one, marked in blue. The number combos are moved to tab positions 102 and 103 so that
    ''' tabbing reaches them after the name fields. lblVonProNr_Click moves them back to 2 and 3.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblvonPro.Click
        ' von Projekt sortieren
        If lblvonPro.ForeColor = SystemColors.ControlText Then
            lblvonPro.ForeColor = Color.Blue
            lblvonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 102
            cmbBisProNr.TabIndex = 103
            strSortPro = "pro"
            cmbVonPro.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Counterpart of lblVonPro_Click: sets strSortPro to "pronr", highlights the number label and
    ''' puts the number combos early in the tab order.
    ''' </summary>
    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblvonProNr.Click
        ' von ProjektNr sortieren
        If lblvonProNr.ForeColor = SystemColors.ControlText Then
            lblvonProNr.ForeColor = Color.Blue
            lblvonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 2
            cmbBisProNr.TabIndex = 3
            strSortPro = "pronr"
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The Focused test limits syncing to changes the user makes in this combo. When the partner
    ''' combo sets this one's index from code, no sync runs back, so the two combos do not keep
    ''' updating each other.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            setVonProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            setVonProjekteCodeItem()
        End If
    End Sub

    Private Sub cmbBisPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            setBisProjekteNummerItem()
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            setbisProjekteCodeItem()
        End If
    End Sub


    ''' <summary>
    ''' Each selection change overwrites the shared printer name at once, trimmed of spaces.
    ''' </summary>
    Private Sub ComboInstalledPrinters_SelectionChanged(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.SelectionChanged

        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim

    End Sub

    ''' <summary>
    ''' Shared handler that only records the tab index of the control being left. For cbnverr it is
    ''' wired to Enter instead.
    ''' </summary>
    Private Sub on_leave(sender As Object, e As EventArgs) Handles _
        GroupBox2.Leave, cbFakDat.Leave, cbmitBudget.Leave, cbProMit.Leave, cbProAdr.Leave,
        GroupBox1.Leave, cbAllePro.Leave, cbAkonto.Leave, cbDirekt.Leave, cbnverr.Enter,
        GroupBox3.Leave, txtRapZusatz.Leave
        ' sender is typed Object, so tabindex is resolved late-bound at run time.
        intLastField = sender.tabindex
    End Sub


    ''' <summary>
    ''' Empty text with items available, or text that matches no item, gets a message, a reset to
    ''' the first project and focus back. A valid entry has its text replaced by the item's display
    ''' text, and the number combo gets the same index. This works because both lists hold the
    ''' projects in the same order.
    ''' </summary>
    Private Sub cmbVonPro_Leave(sender As Object, e As EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
                cmbVonPro.Focus()
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
                cmbVonPro.Focus()
            Else
                cmbVonPro.Text = cmbVonPro.Items.Item(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
                cmbVonProNr.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        End If
        ' Runs in every branch, so the dependent number selection is refreshed even after a reset.
        setVonProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Invalid or empty "to" entries fall back to the "from" project's index. Example: from is item
    ''' 5 and the user clears this field, so it becomes item 5 and the range covers that single
    ''' project.
    ''' </summary>
    Private Sub cmbBisPro_Leave(sender As Object, e As EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                cmbBisPro.Focus()
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
                cmbBisPro.Focus()
            Else
                cmbBisPro.Text = cmbBisPro.Items.Item(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
                cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
            End If
        End If
        setBisProjekteNummerItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Entered text without a matching item only produces a message and focus back; the selection
    ''' is not reset. An empty field with no selection falls back to the first item, but only when
    ''' the list has items.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(sender As Object, e As EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonProNr.Focus()
            Else
                cmbVonProNr.Text = cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
                cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbVonProNr.Items.Count > 0 Then cmbVonProNr.SelectedIndex = 0
                cmbVonProNr.Focus()
            Else
                cmbVonProNr.Text = cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
                cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
            End If
        End If
        setVonProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Mirror of cmbVonProNr_Leave with two differences. Unmatched text falls back to the "from"
    ''' number's index. An empty field falls back to the last item, so the range reaches the end of
    ''' the list.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(sender As Object, e As EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
                cmbBisProNr.Focus()
            Else
                cmbBisProNr.Text = cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
                cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                cmbBisProNr.Focus()
            Else
                cmbBisProNr.Text = cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
                cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
            End If
        End If

        setbisProjekteCodeItem()
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Unlike the project combos, an unmatched employee name only shows a message. The selection is
    ''' not reset and focus is not returned. An empty field with items becomes the first employee.
    ''' </summary>
    Private Sub cmbVonMit_Leave(sender As Object, e As EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items.Item(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty "to" employee takes the "from" employee's index, which gives a one-person range by
    ''' default.
    ''' </summary>
    Private Sub cmbBisMit_Leave(sender As Object, e As EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items.Item(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' An empty "from" service code becomes the first item. cmbBisLst_Leave turns an empty "to"
    ''' into the last item, so clearing both fields selects the whole list.
    ''' </summary>
    Private Sub cmbVonLst_Leave(sender As Object, e As EventArgs) Handles cmbVonLst.Leave
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonLst.Text = cmbVonLst.Items.Item(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisLst_Leave(sender As Object, e As EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items.Item(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub


    ''' <summary>
    ''' Department is optional: blank or whitespace-only text passes without a check. Unmatched text
    ''' shows a message, beeps and keeps focus. A match is normalised to the item's display text.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(sender As Object, e As EventArgs) Handles cmbAbteilung.Leave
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
    End Sub

    ''' <summary>
    ''' Blank printer text rebuilds the list and reselects the stored or default printer. Clearing
    ''' first keeps the precondition of PopulateInstalledPrintersCombo that the list starts empty.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.Leave
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            'Dafür führt er beim ersten Start immer die PopulateInstalledPrinters Routine aus!!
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
    End Sub

    ''' <summary>
    ''' Trimming first makes whitespace-only input count as empty, so it is accepted as "no
    ''' responsible person" instead of failing the lookup.
    ''' </summary>
    Private Sub cmbZust_Leave(sender As Object, e As EventArgs) Handles cmbZust.Leave
        cmbZust.Text = cmbZust.Text.Trim
        If cmbZust.Text.Length > 0 Then
            If cmbZust.SelectedIndex < 0 Then
                If cmbZust.Items.Count >= 0 Then
                    MsgBox("Zuständige(r) Mitarbeiter(in) nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbZust.Focus()
                End If
            Else
                cmbZust.Text = cmbZust.Items.Item(cmbZust.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same pattern as cmbZust_Leave: trimmed text, then an exact item match. Unmatched text is
    ''' reported, and focus stays until the text is cleared or matches.
    ''' </summary>
    Private Sub cmbAnsatzNr_Leave(sender As Object, e As EventArgs) Handles cmbAnsatzNr.Leave
        cmbAnsatzNr.Text = cmbAnsatzNr.Text.Trim
        If cmbAnsatzNr.Text.Length > 0 Then
            If cmbAnsatzNr.SelectedIndex < 0 Then
                If cmbAnsatzNr.Items.Count >= 0 Then
                    MsgBox("Ansatz-Nr. nicht zugelassen!", MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    cmbAnsatzNr.Focus()
                End If
            Else
                cmbAnsatzNr.Text = cmbAnsatzNr.Items.Item(cmbAnsatzNr.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The selection code below uses text segments at positions 0–1, 3–4 and 6–9, which is two, two
    ''' and four characters with one separator between each. On entry the first segment is selected.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' A value that is not a date is replaced by gBeginnGeschaeftsJahr, and focus goes back to the
    ''' field.
    ''' </summary>
    Private Sub dtpVonDat_Leave(sender As Object, e As EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the selection over the three segments. Left from the start jumps to the last segment,
    ''' and Right from position 10 wraps back to the first. Any other key, typically typing,
    ''' advances once a segment is full. Example: typing "1" and "5" leaves the caret at 2.
    ''' Mid(Text, 1, 1) = "1" is numeric, so positions 3–4 are selected.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpVonDat.KeyUp
        If (e.KeyCode = Keys.Left) Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf (e.KeyCode = Keys.Right) Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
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
                ' Mid is 1-based, so character 4 is the first character of the middle segment. The
                ' jump to the four-character segment at 6 happens only if that character is a
                ' digit.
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
    ''' Snaps the selection to the segment under the click only when the previous field was
    ''' different. Further clicks inside the field then place the caret freely. Position 2 is caught
    ''' by the first branch because it is tested first. Example: a click at 4 selects 3–4, and a
    ''' click at 7 selects 6–9.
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
            ' Recording this field's own tab index makes intLastField equal its TabIndex, so the
            ' next click skips the snapping until another field's handler changes intLastField.
            intLastField = dtpVonDat.TabIndex
        End If
    End Sub
End Class
