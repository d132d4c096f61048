' Validates and normalizes the form's selection fields as focus leaves them, and keeps the date
' pickers' text selection on one date segment at a time. Each combo's Leave handler accepts a
' known entry and rewrites it to the item's display text. For an unknown or blank entry it shows a
' message and either preselects an item or sends focus back. Every Leave and first-click handler
' stores the control's tab index in intLastField; the mouse-click handlers read it so they only
' auto-select text on the first click into a field. The radio-button handlers route through
' AnzeigeZeitbereich, which shows either the report-number field or the date range.
Partial Public Class frmAusRapMit1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Project number for the lower bound; after validation the matching project entry is
    ''' synchronized through setVonProjekteCodeItem.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave


        ' Typed text with no matching item leaves SelectedIndex at -1, so only the message is
        ' shown and the text is kept.
        If cmbVonProNr.Text.Length > 0 Then
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                ' Replaces whatever was typed with the item's own display text, so partial or
                ' differently cased input is shown in canonical form.
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                ' The guard keeps SelectedIndex from being set on an empty list; with items
                ' present, an empty lower bound falls back to the first entry.
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If

        ' Runs on every exit, whatever the outcome of the validation above, so the project code
        ' combo follows the number combo.
        setVonProjekteCodeItem()

        ' Late-bound access to the sender's tab index; MouseClick and TextMarkieren compare
        ' against this value to recognize a first click into a field.
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Mirror of the lower-bound handler, but failures fall back to the last item so an open upper
    ''' bound covers the whole list.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave

        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                ' For a list of 5 items this selects index 4, the highest project number.
                cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    cmbBisProNr.SelectedIndex = cmbBisProNr.Items.Count - 1
                    cmbBisProNr.Focus()
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If

        ' Called on every exit from the upper-bound combo, after the selection above has been
        ' settled.
        setVonProjekteNummerItem()

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' An empty employee lower bound is only corrected when items exist; otherwise the field stays
    ''' blank with no message.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave

        If cmbVonMit.Text.Trim = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' A blank upper bound is not set to the last employee but copied from the lower bound, giving
    ''' a one-person range by default.
    ''' </summary>
    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave

        If cmbBisMit.Text.Trim = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                ' With cmbVonMit on index 2, a blank upper bound also becomes index 2.
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Service code lower bound follows the same pattern as the employee fields and falls back to
    ''' the first code.
    ''' </summary>
    Private Sub cmbVonLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave

        If cmbVonLst.Text.Trim = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    Private Sub cmbBisLst_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisLst.Leave

        If cmbBisLst.Text.Trim = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                ' A blank upper service code defaults to the last entry, so the range spans all
                ' codes from the chosen start.
                cmbBisLst.SelectedIndex = cmbBisLst.Items.Count - 1
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' A blank department is accepted silently; only text that matches no item is rejected.
    ''' </summary>
    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave

        If cmbAbteilung.Text.Trim.Length > 0 Then
            If cmbAbteilung.SelectedIndex < 0 Then
                If cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
                    Beep()
                    ' Returns focus to the department field so the user must correct the unknown
                    ' entry before moving on.
                    cmbAbteilung.Focus()
                End If
            Else
                cmbAbteilung.Text = cmbAbteilung.Items(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' A blank printer field rebuilds the list instead of showing an error; an unknown name is
    ''' rejected like the department.
    ''' </summary>
    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.Leave

        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
            ' gDruckerSIEMI is saved before Items.Clear and written back afterwards, so
            ' PopulateInstalledPrintersCombo sees the value that was current before the list was
            ' emptied, whatever the clearing triggers.
            Dim strDrucker As String = gDruckerSIEMI
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = strDrucker
            PopulateInstalledPrintersCombo()

        Else
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                If ComboInstalledPrinters.Items.Count >= 0 Then
                    MsgBox("Drucker nicht vorhanden!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "SIEMI")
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
    ''' The date text is laid out as two digits, separator, two digits, separator, four digits;
    ''' positions 0, 3 and 6 start the three segments.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter


        ' Entering the picker always selects the first two-character segment, so typing replaces
        ' it at once.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2

    End Sub

    ''' <summary>
    ''' An invalid start date is reset to gBeginnGeschaeftsJahr and focus is kept in the picker.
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
    ''' Runs after each key so the selection moves segment by segment: positions 0–1, 3–4 and 6–9.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtpVonDat.KeyUp

        ' Left from the first segment wraps to the year segment at position 6.
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right at position 10, the end of the text, wraps back to the first segment.
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
                Exit Sub
            End If
        Else
            ' Any other key, such as a typed digit: the current caret position decides which
            ' segment is selected next.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the first click after arriving from another field snaps the caret to a whole segment;
    ''' later clicks in the same picker leave it alone.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dtpVonDat.MouseClick

        If intLastField <> dtpVonDat.TabIndex Then
            ' Start 2 is caught here first, so the next branch only handles 3 and 4. A click
            ' landing at 4 selects positions 3–4, and one at 7 selects 6–9.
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

            ' Records this picker as the last field, so further clicks inside it skip the snapping
            ' above.
            intLastField = dtpVonDat.TabIndex

            ' Clicking a date switches the report to date-range mode.
            rbZeitbereich.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Same segment behavior as the start date picker.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter

        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2

    End Sub

    ''' <summary>
    ''' An invalid end date is reset to today rather than to the fiscal-year start.
    ''' </summary>
    Private Sub dtpBisDat_Leave(sender As Object, e As EventArgs) Handles dtpBisDat.Leave


        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Same key navigation as dtpVonDat_KeyUp, applied to the end date picker.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dtpBisDat.KeyUp

        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
                Exit Sub
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
                Exit Sub
            End If
        Else
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same first-click segment snapping as dtpVonDat_MouseClick; it also switches to date-range
    ''' mode.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dtpBisDat.MouseClick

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

            rbZeitbereich.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Clicking the report-number field selects its whole contents and switches the report to
    ''' number mode.
    ''' </summary>
    Private Sub onZahl_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles uneRapNr.MouseClick

        TextMarkieren(sender)
        rbRapNr.Checked = True

    End Sub

    ''' <summary>
    ''' Selects all text only on the first click into the field; later clicks place the caret
    ''' normally because intLastField then matches.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)

        If intLastField <> sender.tabindex Then

            ' Only UltraNumericEditor senders get the selection, but intLastField is updated for
            ' any sender type.
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim uneZahlFeld As Infragistics.Win.UltraWinEditors.UltraNumericEditor
                uneZahlFeld = sender
                If Not uneZahlFeld Is Nothing Then
                    uneZahlFeld.Editor.SelectionStart = 0
                    uneZahlFeld.Editor.SelectionLength = uneZahlFeld.Editor.TextLength
                End If
            End If

            intLastField = sender.tabindex
        End If

    End Sub

    ''' <summary>
    ''' The Focused check limits the reaction to user changes; selection changes made by code while
    ''' another control has focus do nothing.
    ''' </summary>
    Private Sub cmbVonMit_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonMit.SelectionChanged

        If cmbVonMit.Focused Then
            ' Keeps the upper employee bound equal to the lower one after every user change of the
            ' lower bound.
            cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            'Return-Datum Visum 1 der gewählten Mitarbeiternummer von...
            dtVisum1Ende = LesenVisum1Ende(cmbVonMit.Text, 0)
            ' LesenVisum1Ende yields the end date for the chosen employee; a year of 1900 or
            ' earlier is treated as no date and gives the plain caption.
            If IsDate(dtVisum1Ende) Then
                If Year(dtVisum1Ende) > 1900 Then
                    cbVisum1.Text = "Rapport abgegeben (bereits abgegeben bis " & dtVisum1Ende & ")"
                Else
                    cbVisum1.Text = "Rapport abgegeben"
                End If
            Else
                cbVisum1.Text = "Rapport abgegeben"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both radio buttons raise CheckedChanged when one is clicked; the Focused test lets only the
    ''' clicked one redraw the layout.
    ''' </summary>
    Private Sub rbRapNr_CheckedChanged(sender As Object, e As EventArgs) Handles rbRapNr.CheckedChanged

        If rbRapNr.Focused Then
            AnzeigeZeitbereich()

        End If
    End Sub

    Private Sub rbZeitbereich_CheckedChanged(sender As Object, e As EventArgs) Handles rbZeitbereich.CheckedChanged

        If rbZeitbereich.Focused Then
            AnzeigeZeitbereich()

        End If
    End Sub

    ''' <summary>
    ''' Recomputes all mode-dependent visibility from the current radio states; it has no input of
    ''' its own, so it can be called after any option change.
    ''' </summary>
    Private Sub AnzeigeZeitbereich()

        ' In report-number mode cbVisum1 is unchecked and disabled, and is visible only when
        ' gVisum1 is set.
        If rbRapNr.Checked Then
            uneRapNr.Visible = True

            dtpVonDat.Visible = False
            dtpBisDat.Visible = False
            lblBis.Visible = False
            rbZeitbereich.Text = "Datum"
            cbVisum1.Checked = False
            If gVisum1 Then
                cbVisum1.Visible = True
                cbVisum1.Enabled = False
            Else
                cbVisum1.Visible = False
                cbVisum1.Enabled = False
            End If

        Else
            uneRapNr.Visible = False

            dtpVonDat.Visible = True
            dtpBisDat.Visible = True
            lblBis.Visible = True
            rbZeitbereich.Text = "Datum von"

            ' In date mode cbVisum1 is only changed when gVisum1 is set; otherwise its visibility
            ' stays as it was.
            If gVisum1 Then
                cbVisum1.Visible = True
                cbVisum1.Enabled = True
            End If
        End If

        ' The comparison of actual times hides GroupBox3; all other report types show it.
        If rbIstzeitenvergleich.Checked Then
            GroupBox3.Visible = False
        Else
            GroupBox3.Visible = True
        End If

        ' cbDetailQuer is offered only for the two report types with amounts.
        If rbMitBetr.Checked Or rbMitBetrProTag.Checked Then
            cbDetailQuer.Visible = True
        Else
            cbDetailQuer.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Every report-type radio button funnels into the same layout refresh.
    ''' </summary>
    Private Sub on_click(ByVal sender As Object, ByVal e As EventArgs) Handles rbTagesübersicht.Click, rbohneBetrProTag.Click, rbMitZeit.Click, rbMitBetrProTag.Click, rbMitBetr.Click, rbOhneBetr.Click, rbIstzeitenvergleich.Click


        AnzeigeZeitbereich()


    End Sub

    ''' <summary>
    ''' Selects in cmbVonPro the entry whose DataValue equals that of the selected project number,
    ''' so both combos name the same project.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()

        If Not IsNothing(cmbVonProNr.SelectedItem) Then

            ' DataValue is read as an Integer key; the search below compares each cmbVonPro item
            ' against it.
            Dim pKey As Integer = cmbVonProNr.SelectedItem.DataValue
            Dim i As Integer = 0

            ' Linear scan from index 0 that stops at the first item with an equal DataValue; key
            ' 42 at index 3 ends with i = 3.
            Do Until cmbVonPro.Items(i).DataValue = pKey
                i = i + 1
            Loop

            cmbVonPro.SelectedItem = cmbVonPro.Items(i)

        Else

            ' With no selected number there is nothing to match, so focus returns to the number
            ' combo.
            cmbVonProNr.Focus()

        End If

    End Sub

End Class
