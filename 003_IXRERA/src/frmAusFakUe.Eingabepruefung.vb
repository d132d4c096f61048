' Validates and adjusts the input controls of the invoice-list form: radio-button choices decide
' which filter, bank, sorting and cutoff-date controls are shown, and the printer combo is filled
' from the installed printers. The Leave handlers check each project, department and printer combo
' against its item list, then call the helpers that keep the from/to pairs in step. Date editors
' move the selection from one date part to the next. The handlers share intLastField, the tab
' index of the field last left or clicked, so that a selection is only forced on the first click
' into a field.
#Region " Imports "

Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Printing

#End Region ' Imports

Partial Public Class frmAusFakUe
    Inherits System.Windows.Forms.Form

#Region " Anzeigeanpassung "

    ''' <summary>
    ''' Sets visibility from the checked radio buttons, so it must run again after every change of
    ''' selection. The two tax-list options show the tax-list checkbox instead of the sort group.
    ''' The four payment-status options show the project grouping and amount range. Bank selection
    ''' appears for the options that involve payments or tax. Example: rbZahlungen shows the amount
    ''' range and banks but hides cbohneSpZa.
    ''' </summary>
    Private Sub AnzeigeAnpassen()

        If rbVereinnahmt.Checked Or rbVereinbart.Checked Then
            cbMWSTLst.Visible = True
            gbSort.Visible = False
        Else
            cbMWSTLst.Visible = False
            gbSort.Visible = True
        End If

        If rbOffen.Checked Or rbBezahlt.Checked Or rbAlle.Checked Or rbZahlungen.Checked Then
            cbGruProjekte.Visible = True
            lbBetragVon.Visible = True
            lbBetragBis.Visible = True
            uneVonBetrag.Visible = True
            uneBisBetrag.Visible = True
            If rbZahlungen.Checked Then
                cbohneSpZa.Visible = False
            Else
                cbohneSpZa.Visible = True
            End If
        Else
            ' Outside the payment-status options, cbohneSpZa is hidden first and shown again only
            ' for the due-date option, so it cannot stay visible from an earlier choice.
            cbGruProjekte.Visible = False
            lbBetragVon.Visible = False
            lbBetragBis.Visible = False
            uneVonBetrag.Visible = False
            uneBisBetrag.Visible = False
            cbohneSpZa.Visible = False
            If rbFaellig.Checked Then
                cbohneSpZa.Visible = True
            Else
                cbohneSpZa.Visible = False
            End If
        End If

        If rbBezahlt.Checked Or rbZahlungen.Checked Or rbVereinbart.Checked Or rbVereinnahmt.Checked Then
            cmbBanken.Visible = True
            lbBanken.Visible = True
        Else
            cmbBanken.Visible = False
            lbBanken.Visible = False
        End If

        ' Project-number sorting and the number-only filter are offered only when project numbers
        ' are active and the from-number label is coloured blue. Otherwise the filter is also
        ' unchecked, so a hidden checkbox cannot keep filtering.
        If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue Then
            rbSortPro.Text = gProjektBezeichnungEZ & "-Nr."
            cbNurProNr.Visible = True
        Else
            rbSortPro.Text = gProjektBezeichnungEZ
            cbNurProNr.Visible = False
            cbNurProNr.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Handles Click for five of the radio buttons, while rbZahlungen reacts to CheckedChanged.
    ''' Both paths end in the same visibility update.
    ''' </summary>
    Private Sub rbAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    rbVereinbart.Click, rbVereinnahmt.Click, rbOffen.Click, rbAlle.Click, rbBezahlt.Click
        AnzeigeAnpassen()
    End Sub

    Private Sub rbZahlungen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbZahlungen.CheckedChanged
        AnzeigeAnpassen()
    End Sub

    ''' <summary>
    ''' Only the cutoff-date label and editor depend on the due-date option here. The rest of the
    ''' layout for that option comes from AnzeigeAnpassen.
    ''' </summary>
    Private Sub rbFaellig_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFaellig.CheckedChanged
        If rbFaellig.Checked Then
            lblStichDatum.Visible = True
            dtpStichDatum.Visible = True
        Else
            lblStichDatum.Visible = False
            dtpStichDatum.Visible = False
        End If
    End Sub

#End Region ' Anzeigeanpassung

#Region " ComboInstalledPrinters "

    ''' <summary>
    ''' Fills the printer list in up to two passes. The first pass looks for the stored printer
    ''' name, taking the system default when none is stored. If that name is not installed, the list
    ''' is rebuilt with the default printer as the target, and the first entry is used if even that
    ''' fails. Example: the stored name is missing and the default is the third installed printer,
    ''' so the second pass selects index 2 and stores that name.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()

        Dim n As Integer
        Dim Drucker As String
        Dim DruckerDefault As Printing.PrintDocument = New Printing.PrintDocument

        ComboInstalledPrinters.Items.Clear()
        If gDruckerSIEMI = "" Then
            gDruckerSIEMI = DruckerDefault.PrinterSettings.PrinterName
        End If

        For n = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
            Drucker = Printing.PrinterSettings.InstalledPrinters.Item(n)
            ComboInstalledPrinters.Items.Add(Drucker)
            If Drucker = gDruckerSIEMI Then
                ComboInstalledPrinters.SelectedIndex = n
            End If
        Next

        ' SelectedIndex is still -1 only when no installed printer matched the stored name.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ' Clears the list so the second pass adds each printer once.
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = DruckerDefault.PrinterSettings.PrinterName
            For n = 0 To Printing.PrinterSettings.InstalledPrinters.Count - 1
                Drucker = Printing.PrinterSettings.InstalledPrinters.Item(n)
                ComboInstalledPrinters.Items.Add(Drucker)
                If Drucker = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = n
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If

    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the global printer name in step with the visible choice. Trimming avoids a
        ' mismatch when the name is compared on the next fill.
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim
    End Sub

#End Region ' Drucker

#Region " Eingabeprüfung "

    Private Sub Betrag_MouseClick(ByVal sender As System.Object,
                                  ByVal e As System.Windows.Forms.MouseEventArgs) _
                                  Handles uneVonBetrag.MouseClick, uneBisBetrag.MouseClick

        TextMarkieren(sender)

    End Sub

    ''' <summary>
    ''' Selects all the text only when the click comes from a field other than intLastField. A
    ''' second click in the same field therefore places the caret normally instead of reselecting.
    ''' The tab index is read late-bound from sender.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)

        If intLastField <> sender.tabindex Then
            ' Only numeric editors get the selection. For any other sender, only intLastField is
            ' updated.
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim objTextBox As Infragistics.Win.UltraWinEditors.UltraNumericEditor =
                    DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                If Not objTextBox Is Nothing Then
                    objTextBox.Editor.SelectionStart = 0
                    objTextBox.Editor.SelectionLength = objTextBox.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If

    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneVonBetrag.Enter, uneBisBetrag.Enter
        ' Late-bound call, so any control wired here must expose SelectAll.
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Empty text is replaced by the first project after a message. Text that matches no item is
    ''' reported but left as typed. A valid choice has its text reset to the item's display text.
    ''' The to-range is then updated in every case.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As System.Object,
                                   ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        ElseIf cmbVonPro.SelectedIndex < 0 Then
            MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
        Else
            cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
            cmbVonPro.Refresh()
        End If

        setBisProjekteNummerItem()
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An empty or unknown to-project falls back to the same index as the from-project, which gives
    ''' a one-project range.
    ''' </summary>
    Private Sub cmbBisPro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        ElseIf cmbBisPro.SelectedIndex < 0 Then
            MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
        Else
            cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
            cmbBisPro.Refresh()
        End If

        setBisProjekteNummerItem()
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Non-empty text that matches no item is reported as an unknown number and left as typed.
    ''' Empty text without a selection falls back to the first item. The from-project code is then
    ''' brought in line with the number.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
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
                If cmbVonProNr.Items.Count > 0 Then cmbVonProNr.SelectedIndex = 0
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If

        setVonProjekteCodeItem()
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An unknown to-number falls back to the from-number's index. An empty field without a
    ''' selection takes the last item, so the range stays open at the top end.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If

        setbisProjekteCodeItem()
        intLastField = sender.tabindex

    End Sub

    Private Sub cmbAbteilung_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        ' Empty text is accepted without a message. Unknown text is reported and focus goes back
        ' to the combo, so the user has to correct it before moving on.
        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count > -1 Then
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

    Private Sub ComboInstalledPrinters_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboInstalledPrinters.Leave
        ' Clearing the printer field restores the stored or default printer by rebuilding the
        ' list, not by raising an error.
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            PopulateInstalledPrintersCombo()
        ElseIf ComboInstalledPrinters.SelectedIndex < 0 Then
            If ComboInstalledPrinters.Items.Count > -1 Then
                MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Beep()
                ComboInstalledPrinters.Focus()
            End If
        Else
            ComboInstalledPrinters.Text = ComboInstalledPrinters.Items(ComboInstalledPrinters.SelectedIndex).DisplayText
        End If

        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Entering the field selects the first two characters, so typing replaces the first date part.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter

        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2

    End Sub

    Private Sub dtpVonDat_Leave(sender As Object, e As EventArgs) Handles dtpVonDat.Leave
        ' An invalid value is reset to the start of the business year and focus stays in the
        ' field.
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The selection offsets treat the text as segments of two, two and four characters starting at
    ''' positions 0, 3 and 6. Separators sit at positions 2 and 5. Left at the start wraps to the
    ''' last segment, and Right at position 10 wraps to the first.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpVonDat.KeyUp

        If e.KeyCode = Windows.Forms.Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            ' For other keys the next segment is selected once typing reaches a separator.
            ' Example: typing two digits at position 0 leaves the caret at 2. The first character
            ' is numeric, so positions 3–4 are selected.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid$(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid$(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If

    End Sub

    Private Sub dtpVonDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpVonDat.MouseClick


        ' Snaps the selection to the segment that was clicked, but only on the first click after
        ' coming from another field. Positions 0–2 select the first segment, 3–4 the second, and 5
        ' or more the four-character year. Position 2 is already caught by the first branch.
        If intLastField <> dtpVonDat.TabIndex Then
            If dtpVonDat.SelectionStart = 0 Or
               dtpVonDat.SelectionStart = 1 Or
               dtpVonDat.SelectionStart = 2 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Or
               dtpVonDat.SelectionStart = 3 Or
               dtpVonDat.SelectionStart = 4 Then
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
    ''' Same segment-selection scheme as the from-date editor.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(sender As Object, e As EventArgs) Handles dtpBisDat.Leave
        ' An invalid to-date falls back to today rather than the start of the business year.
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same keyboard navigation between the 0/3/6 segments as the from-date editor, with the same
    ''' wrap at the ends.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Windows.Forms.Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Right Then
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
                If IsNumeric(Mid$(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid$(dtpBisDat.Text, 4, 1)) Then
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
    ''' Same first-click segment snapping as the from-date editor, also guarded by intLastField.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> dtpBisDat.TabIndex Then
            If dtpBisDat.SelectionStart = 0 Or
               dtpBisDat.SelectionStart = 1 Or
               dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or
               dtpBisDat.SelectionStart = 3 Or
               dtpBisDat.SelectionStart = 4 Then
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
    ''' The cutoff date also starts with its first two characters selected.
    ''' </summary>
    Private Sub dtpStichDatum_Enter(sender As Object, e As EventArgs) Handles dtpStichDatum.Enter

        dtpStichDatum.SelectionStart = 0
        dtpStichDatum.SelectionLength = 2

    End Sub

    Private Sub dtpStichDatum_Leave(sender As Object, e As EventArgs) Handles dtpStichDatum.Leave
        ' An invalid cutoff date is reset to today and focus returns to the field with a beep.
        If IsDate(dtpStichDatum.Value) = False Then
            dtpStichDatum.Value = Date.Today
            dtpStichDatum.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

#End Region


End Class
