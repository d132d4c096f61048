' Event handlers for the project form's fields keep the entry controls in step with each other and
' flag page one as changed through Seite1Geaendert. The shared field intLastField holds the
' TabIndex of the last field handled; the click handlers compare against it so that a whole
' segment or the whole text is selected only on a click into a different field, and later clicks
' in the same field place the caret normally. Leave handlers normalise a field's value and then
' record its TabIndex, and the staff button rebuilds the project's staff list from a modal dialog.
Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    Private Sub umeDatEnde_Leave(sender As Object, e As EventArgs) Handles umeDatEnde.Leave
        ' Any value that IsDate rejects is cleared rather than kept, so the end date is either a
        ' real date or empty.
        If Not IsDate(umeDatEnde.Value) Then
            umeDatEnde.Value = Nothing
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub btnMitarbeiter_Click(sender As Object, e As EventArgs) Handles btnMitarbeiter.Click
        Dim i As Integer
        ' The busy cursor covers only the construction of the dialog and is reset before it is
        ' shown.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        Dim frm As New frmProjektMitarbeiter
        frm.intProjektId = intProjekteId
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            lbProjektMitarbeiter.Items.Clear()
            ' On OK the list is rebuilt from the dialog's selection, skipping empty entries; on
            ' any other result the existing list is left untouched.
            For i = 0 To frm.lbSelected.Items.Count - 1
                If Not frm.lbSelected.Items.Item(i) = "" Then
                    lbProjektMitarbeiter.Items.Add(frm.lbSelected.Items.Item(i))
                End If
            Next
            lbProjektMitarbeiter.Refresh()
            Seite1Geaendert()
        End If
        ' The dialog is disposed whether or not the user confirmed.
        frm.Dispose()

    End Sub

    Private Sub umeDatEroeffnung_MouseClick(sender As Object, e As MouseEventArgs) Handles umeDatEroeffnung.MouseClick
        If intLastField <> umeDatEroeffnung.TabIndex Then
            ' The caret position picks a segment of offset and length: 0–2 selects (0, 2), 3–4
            ' selects (3, 2), and 5 or more selects (6, 4), so a click at position 4 selects
            ' characters 3 and 4.
            If umeDatEroeffnung.SelectionStart = 0 Or umeDatEroeffnung.SelectionStart = 1 Or umeDatEroeffnung.SelectionStart = 2 Then
                umeDatEroeffnung.SelectionStart = 0
                umeDatEroeffnung.SelectionLength = 2
            ElseIf umeDatEroeffnung.SelectionStart = 2 Or umeDatEroeffnung.SelectionStart = 3 Or umeDatEroeffnung.SelectionStart = 4 Then
                umeDatEroeffnung.SelectionStart = 3
                umeDatEroeffnung.SelectionLength = 2
            ElseIf umeDatEroeffnung.SelectionStart >= 5 Then
                umeDatEroeffnung.SelectionStart = 6
                umeDatEroeffnung.SelectionLength = 4
            End If
            intLastField = umeDatEroeffnung.TabIndex
        End If
    End Sub
    Private Sub umeDatEnde_MouseClick(sender As Object, e As MouseEventArgs) Handles umeDatEnde.MouseClick
        If intLastField <> umeDatEnde.TabIndex Then
            ' Same segment choice as for umeDatEroeffnung; a click at position 7 selects the four
            ' characters from offset 6.
            If umeDatEnde.SelectionStart = 0 Or umeDatEnde.SelectionStart = 1 Or umeDatEnde.SelectionStart = 2 Then
                umeDatEnde.SelectionStart = 0
                umeDatEnde.SelectionLength = 2
            ElseIf umeDatEnde.SelectionStart = 2 Or umeDatEnde.SelectionStart = 3 Or umeDatEnde.SelectionStart = 4 Then
                umeDatEnde.SelectionStart = 3
                umeDatEnde.SelectionLength = 2
            ElseIf umeDatEnde.SelectionStart >= 5 Then
                umeDatEnde.SelectionStart = 6
                umeDatEnde.SelectionLength = 4
            End If
            intLastField = umeDatEnde.TabIndex
        End If
    End Sub

    Private Sub txtProjektNummer_ValueChanged(sender As Object, e As EventArgs) Handles txtProjektNummer.ValueChanged, txtProjektCode.ValueChanged
        ' The grid is refreshed only while txtProjektNummer holds focus, so programmatic value
        ' changes and changes to txtProjektCode alone do nothing here.
        If txtProjektNummer.Focused Then
            PopulateDataGrid()
            Seite1Geaendert()
        End If
    End Sub

    Private Sub cmbAnsatz_ValueChanged(sender As Object, e As EventArgs)
        ' Together with txtAnsatzBetrag_ValueChanged this keeps rate and amount consistent: a
        ' choice below 9 clears the amount, and a nonzero amount sets the choice to 9.
        If cmbAnsatz.SelectedText < 9 Then
            txtAnsatzBetrag.Value = 0
        End If
        Seite1Geaendert()
    End Sub

    Private Sub txtAnsatzBetrag_ValueChanged(sender As Object, e As EventArgs) Handles txtAnsatzBetrag.ValueChanged
        If txtAnsatzBetrag.Value <> 0 Then
            cmbAnsatz.Value = 9
        End If
        Seite1Geaendert()
    End Sub

    Private Sub cbKeineMWST_CheckedChanged(sender As Object, e As EventArgs) Handles cbKeineMWST.CheckedChanged
        Seite1Geaendert()
    End Sub

    Private Sub cbProjektGesperrt_CheckedChanged(sender As Object, e As EventArgs) Handles cbProjektGesperrt.CheckedChanged
        Seite1Geaendert()
        ' A locked project is shown by the checkbox caption and a salmon background on txtProCode;
        ' unlocking restores the system window colour.
        If cbProjektGesperrt.Checked Then
            cbProjektGesperrt.Text = gProjektBezeichnungEZ & " gesperrt"
            txtProCode.BackColor = Color.LightSalmon
        Else
            cbProjektGesperrt.Text = gProjektBezeichnungEZ & " sperren"
            txtProCode.BackColor = Color.FromName("Window")
        End If
    End Sub

    Private Sub cmbWaehrung_Leave(sender As Object, e As EventArgs) Handles cmbWaehrung.Leave
        ' With nothing selected the text is set to gLeitWaehrung, and the next line then reads the
        ' item at SelectedIndex to take its display text.
        If cmbWaehrung.SelectedIndex < 0 Then
            cmbWaehrung.Text = gLeitWaehrung
        End If
        cmbWaehrung.Text = cmbWaehrung.Items.Item(cmbWaehrung.SelectedIndex).DisplayText
        intLastField = sender.TabIndex
    End Sub

    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtProjektNummer.AfterEnterEditMode,
        txtProCode.AfterEnterEditMode,
        umeDatEroeffnung.AfterEnterEditMode,
        umeDatEnde.AfterEnterEditMode,
        txtFibu.AfterEnterEditMode,
        txtPersKonto.AfterEnterEditMode,
        txtProNr.AfterEnterEditMode,
        txtBemerkung4.AfterEnterEditMode,
        txtBemerkung3.AfterEnterEditMode,
        txtBemerkung2.AfterEnterEditMode,
        txtBemerkung1.AfterEnterEditMode,
        txtAnsatzBetrag.AfterEnterEditMode,
        txtLimite.AfterEnterEditMode,
        txtBudget.AfterEnterEditMode,
        txtLimiteStd.AfterEnterEditMode,
        txtBudgetStd.AfterEnterEditMode,
        cmbAbteilung.AfterEnterEditMode,
        cmbMitarbeiter.AfterEnterEditMode,
        cmbWaehrung.AfterEnterEditMode,
        cmbAnsatz.AfterEnterEditMode,
        txtRapZusatz.AfterEnterEditMode,
        txtBemerkung6.AfterEnterEditMode,
        txtBemerkung5.AfterEnterEditMode,
        txtRabattLeistungen.AfterEnterEditMode,
        txtRabattRechnungen.AfterEnterEditMode
        ' sender is late-bound, so this works for every listed editor that exposes SelectionStart,
        ' SelectionLength and Text; it selects the whole text on entering edit mode.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    Private Sub TextMarkieren(sender)
        ' The whole text is selected only on the first click after another field was last handled;
        ' updating intLastField lets later clicks in the same field position the caret.
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim d As Infragistics.Win.UltraWinEditors.UltraNumericEditor = DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                If (d IsNot Nothing) Then
                    d.Editor.SelectionStart = 0
                    d.Editor.SelectionLength = d.Editor.TextLength
                End If
            Else
                ' Any sender that is not a numeric editor is cast as a text editor.
                Dim d As Infragistics.Win.UltraWinEditors.UltraTextEditor = DirectCast(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
                If (d IsNot Nothing) Then
                    d.Editor.SelectionStart = 0
                    d.Editor.SelectionLength = d.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub on_MouseClick(sender As Object, e As MouseEventArgs) Handles txtAnsatzBetrag.MouseClick,
        txtLimite.MouseClick,
        txtBudget.MouseClick,
        txtLimiteStd.MouseClick,
        txtBudgetStd.MouseClick
        ' These amount and budget fields select their whole content on the first click into them.
        TextMarkieren(sender)
    End Sub
End Class
