' Checks and steers input on the invoicing form's entry fields: the invoice-number editor, three
' date editors and the from/to project combos. Leave handlers check each value. When it is missing
' or invalid they show a message or beep, put in a fallback and sometimes send focus back. The
' three date editors share one way of moving the selection between a two-character part at 0, a
' two-character part at 3 and a four-character part at 6. The form field intLastField records
' which field was last left or clicked, and the click handlers read it so that only the first
' click into a field selects a part or the whole text.
Partial Public Class frmFakturenFakturieren
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clicking this label marks it active in blue and moves the number combos to tab indexes 105
    ''' and 106, far back in the tab order. lblVonProNr_Click does the reverse. If the label is
    ''' already blue, nothing changes.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblvonProjekt.Click
        If lblvonProjekt.ForeColor = SystemColors.ControlText Then
            lblvonProjekt.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 105
            cmbBisProNr.TabIndex = 106
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of lblVon Pro_Click: marks the number label active and gives the number combos
    ''' tab indexes 5 and 6, so tabbing reaches them early.
    ''' </summary>
    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblVonProNr.Click
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblvonProjekt.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 5
            cmbBisProNr.TabIndex = 6
        End If
    End Sub

    ''' <summary>
    ''' A zero invoice number is rejected. After the message, the editor takes the value from
    ''' LetzteFakturaLesenNeu and focus returns to it.
    ''' </summary>
    Private Sub uneFakNr_Leave(sender As Object, e As EventArgs) Handles uneFakNr.Leave
        If uneFakNr.Value = 0 Then
            MsgBox("Bitte Faktura-Nr. eingeben!", MsgBoxStyle.Critical, "SIEMI")
            uneFakNr.Value = LetzteFakturaLesenNeu()
            uneFakNr.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Entering the editor selects the first two-character part, so typing overwrites it.
    ''' </summary>
    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' An invalid value is replaced by gBeginnGeschaeftsJahr, focus returns and a beep sounds.
    ''' intLastField is updated in both cases.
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
    ''' Keeps the selection on one part of a text whose separators sit at positions 2 and 5. Left at
    ''' position 0 wraps to the last part at 6. Right at position 10, after the last part, wraps
    ''' back to 0.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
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
                ' Mid is 1-based, so position 4 is the first character of the middle part.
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
    ''' Only a click that arrives from another field snaps the selection to the part under the
    ''' caret: positions 0 to 2 go to the first part, 3 and 4 to the middle part, 5 and above to the
    ''' last part. Storing 4 afterwards lets further clicks place the caret freely until another
    ''' field changes intLastField.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> 4 Then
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
            intLastField = 4
        End If
    End Sub
    ''' <summary>
    ''' Same as dtpVonDat_Enter.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' Same as dtpVonDat_Leave, except that an invalid value falls back to today's date.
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
    ''' Same selection stepping as dtpVonDat_KeyUp.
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
    ''' Same snapping as dtpVonDat_MouseClick, with 5 as the stored marker.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> 5 Then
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
            intLastField = 5
        End If
    End Sub
    ''' <summary>
    ''' Same as dtpVonDat_Enter.
    ''' </summary>
    Private Sub dtpFakDat_Enter(sender As Object, e As EventArgs) Handles dtpFakDat.Enter
        dtpFakDat.SelectionStart = 0
        dtpFakDat.SelectionLength = 2
    End Sub
    ''' <summary>
    ''' Same as dtpVonDat_Leave, except that an invalid value falls back to today's date.
    ''' </summary>
    Private Sub dtpFakDat_Leave(sender As Object, e As EventArgs) Handles dtpFakDat.Leave
        If Not IsDate(dtpFakDat.Value) Then
            dtpFakDat.Value = Date.Today
            dtpFakDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Same selection stepping as dtpVonDat_KeyUp.
    ''' </summary>
    Private Sub dtpFakDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFakDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpFakDat.SelectionStart = 10 Then
                dtpFakDat.SelectionStart = 0
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionLength = 4
            End If
        Else
            If dtpFakDat.SelectionStart = 0 Then
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpFakDat.Text, 1, 1)) Then
                    dtpFakDat.SelectionStart = 3
                    dtpFakDat.SelectionLength = 2
                End If
            ElseIf dtpFakDat.SelectionStart = 3 Then
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpFakDat.Text, 4, 1)) Then
                    dtpFakDat.SelectionStart = 6
                    dtpFakDat.SelectionLength = 4
                End If
            ElseIf dtpFakDat.SelectionStart = 6 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 4
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same snapping as dtpVonDat_MouseClick, with 7 as the stored marker.
    ''' </summary>
    Private Sub dtpFakDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpFakDat.MouseClick
        If intLastField <> 7 Then
            If dtpFakDat.SelectionStart = 0 Or dtpFakDat.SelectionStart = 1 Or dtpFakDat.SelectionStart = 2 Then
                dtpFakDat.SelectionStart = 0
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart = 2 Or dtpFakDat.SelectionStart = 3 Or dtpFakDat.SelectionStart = 4 Then
                dtpFakDat.SelectionStart = 3
                dtpFakDat.SelectionLength = 2
            ElseIf dtpFakDat.SelectionStart >= 5 Then
                dtpFakDat.SelectionStart = 6
                dtpFakDat.SelectionLength = 4
            End If
            intLastField = 7
        End If
    End Sub

    ''' <summary>
    ''' Shared by all listed editors and combos: entering edit mode selects the whole text, so
    ''' typing replaces it. The calls are late-bound through Object, so each sender must expose
    ''' SelectionStart, SelectionLength and Text.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles uneFakNr.AfterEnterEditMode, txtKommRech.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, _
        cmbBisPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, _
        cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length()
    End Sub
    ''' <summary>
    ''' Clicks on the number editors go to TextMarkieren.
    ''' </summary>
    Private Sub onZahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneFakNr.MouseClick, uneFakNrKreisVon.MouseClick, uneFakNrKreisBis.MouseClick
        Call TextMarkieren(sender)
    End Sub
    ''' <summary>
    ''' Selects the full text on the first click into a field. While intLastField already equals
    ''' that field's tab index, later clicks leave the caret where the user put it. Only
    ''' UltraNumericEditor senders get the selection, but intLastField is updated for any sender.
    ''' </summary>
    Private Sub TextMarkieren(sender As Object)
        If intLastField <> sender.tabindex Then
            Dim tmpControl = TryCast(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
            If Not tmpControl Is Nothing Then
                With tmpControl
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            End If
            intLastField = sender.tabindex
        End If
    End Sub
    ''' <summary>
    ''' Leaving this text field only records its tab index, so a following click into a number
    ''' editor with a different tab index selects that editor's whole text.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommRech.Leave
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Empty text with a non-empty list: warn and preselect the first entry. Typed text that
    ''' matches no entry (SelectedIndex -1) only triggers a warning and stays as typed. For a
    ''' matched entry, the text is replaced by the item's DisplayText, so the shown text always
    ''' equals the stored item's wording.
    ''' </summary>
    Private Sub cmbVonPro_Leave(sender As Object, e As EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If (cmbVonPro.SelectedIndex < 0) Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
        ' Set in every branch, so the click handlers see this combo as the last field.
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Unlike the from combo, both the empty case and the unmatched case fall back to cmbVonPro's
    ''' selected index, so the range defaults to start and end on the same entry.
    ''' </summary>
    Private Sub cmbBisPro_Leave(sender As Object, e As EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If (cmbBisPro.SelectedIndex < 0) Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' With text present: warn if it matches no entry, otherwise show the item's DisplayText. With
    ''' empty text: warn and pick the first entry if the list has any. If empty text still has a
    ''' selection, it is treated like a match.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(sender As Object, e As EventArgs) Handles cmbVonProNr.Leave
        If cmbVonProNr.Text.Length > 0 Then
            If (cmbVonProNr.SelectedIndex < 0) Then
                MsgBox("Von " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        Else
            If (cmbVonProNr.SelectedIndex < 0) Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                ' Guarded by Items.Count, because setting index 0 on an empty list has no entry to
                ' select.
                If cmbVonProNr.Items.Count > 0 Then cmbVonProNr.SelectedIndex = 0
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

End Class
