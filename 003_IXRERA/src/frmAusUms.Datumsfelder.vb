' Date-field caret handling, select-all-on-edit for the combo and text editors, checkbox
' visibility for the report type, and syncing paired project combos for the frmAusUms selection
' form. The three dtpBisDat handlers treat its text as three segments at offsets 0 (two
' characters), 3 (two characters) and 6 (four characters), and select a whole segment on entry, on
' click and after arrow or typing keys. Leave and MouseClick share intLastField, so the click
' snapping runs only on the first click after focus comes from another field. The four set*
' routines copy a selection from one project combo to its partner by matching DataValue.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Partial Public Class frmAusUms
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selecting the first two-character segment on entry lets typing overwrite it at once.
    ''' </summary>
    Private Sub dtpBisDat_Enter(sender As Object, e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid value is reset to today, focus is kept here and a beep signals it; intLastField
    ''' then takes the sender's tab index, which MouseClick compares against.
    ''' </summary>
    Private Sub dtpBisDat_Leave(sender As Object, e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = System.DateTime.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub dtpBisDat_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        ' Left arrow at offset 0 wraps round to the last segment, which starts at offset 6.
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        Else
            ' Right arrow at offset 10, the end of the text, wraps to the first segment; landing
            ' at 3 or 6 widens the selection to that whole segment.
            If e.KeyCode = Keys.Right Then
                If dtpBisDat.SelectionStart = 10 Then
                    dtpBisDat.SelectionStart = 0
                    dtpBisDat.SelectionLength = 2
                ElseIf dtpBisDat.SelectionStart = 3 Then
                    dtpBisDat.SelectionLength = 2
                ElseIf dtpBisDat.SelectionStart = 6 Then
                    dtpBisDat.SelectionLength = 4
                End If

            Else
                ' Any other key is treated as typing: once a segment is filled the caret sits on
                ' its end and moves on. For example, after two digits the caret is at 2, Mid(Text,
                ' 1, 1) is the first character, and if it is numeric offset 3 is selected with
                ' length 2.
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
                    ' Mid is one-based, so position 4 is the character at offset 3, the first one
                    ' of the middle segment.
                    If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                        dtpBisDat.SelectionStart = 6
                        dtpBisDat.SelectionLength = 4
                    End If
                ElseIf dtpBisDat.SelectionStart = 6 Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If

            End If
        End If
    End Sub

    Private Sub dtpBisDat_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        ' Snapping happens only when intLastField points at another field, so only the first click
        ' after arriving here is affected.
        If Not intLastField = dtpBisDat.TabIndex Then
            ' The clicked caret offset is mapped to its segment: 0 to 2 go to the first, 3 and 4
            ' to the middle, 5 and beyond to the four-character one; offset 2 is already taken by
            ' the first test.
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
            ' Recording this field's tab index stops later clicks in the same visit from moving
            ' the selection again.
            intLastField = dtpBisDat.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' The whole text is selected on entering edit mode so typing replaces the old value; sender is
    ''' late-bound, so every listed control must expose SelectionStart, SelectionLength and Text.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As Object, e As System.EventArgs) Handles cmbBisProNr.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, cmbZust.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, cmbAnsatzNr.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, txtProBudget.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' Runs for each radio button whose state changes, including the one being cleared, but reads
    ''' only the current Checked states, so the result does not depend on which event arrives last.
    ''' Only rbBudget and rbAufgaben hide cbAkonto and cbFakDat; every other option shows all eight
    ''' checkboxes.
    ''' </summary>
    Private Sub on_checkedchange(sender As Object, e As System.EventArgs) Handles rbOffene.CheckedChanged, rbFakturierte.CheckedChanged, rbBudget.CheckedChanged, rbAufgaben.CheckedChanged, rbAlle.CheckedChanged
        If rbAlle.Checked Then 'Auswahlkriterien werden eingestellt
            cbmitBudget.Visible = True
            cbAkonto.Visible = True
            cbFakDat.Visible = True
            cbProMit.Visible = True
            cbProMitSeitenumbruch.Visible = True

            cbProAdr.Visible = True
            cbAllePro.Visible = True
            cbnverr.Visible = True

        ElseIf rbOffene.Checked Then
            cbmitBudget.Visible = True
            cbAkonto.Visible = True
            cbFakDat.Visible = True
            cbProMit.Visible = True
            cbProMitSeitenumbruch.Visible = True
            cbProAdr.Visible = True
            cbAllePro.Visible = True
            cbnverr.Visible = True

        ElseIf rbFakturierte.Checked Then
            cbmitBudget.Visible = True
            cbAkonto.Visible = True
            cbFakDat.Visible = True
            cbProMit.Visible = True
            cbProMitSeitenumbruch.Visible = True
            cbProAdr.Visible = True
            cbAllePro.Visible = True
            cbnverr.Visible = True

        ElseIf rbBudget.Checked Or rbAufgaben.Checked Then
            cbmitBudget.Visible = True
            cbAkonto.Visible = False
            cbFakDat.Visible = False
            cbProMit.Visible = True
            cbProMitSeitenumbruch.Visible = True
            cbProAdr.Visible = True
            cbAllePro.Visible = True
            cbnverr.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Finds, by a linear scan from index 0, the cmbVonPro item whose DataValue equals that of the
    ''' selected cmbVonProNr item and selects it; with nothing selected, focus goes back to
    ''' cmbVonProNr.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            Dim intSuche As Integer = (cmbVonProNr.SelectedItem.DataValue)

            Dim i As Integer = 0
            While cmbVonPro.Items(i).DataValue <> intSuche
                i = i + 1
            End While

            cmbVonPro.SelectedItem = cmbVonPro.Items(i)
        Else
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Reverse direction of setVonProjekteCodeItem: the cmbVonPro selection drives cmbVonProNr
    ''' through the same DataValue scan.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim intSuche As Integer = (cmbVonPro.SelectedItem.DataValue)

            Dim i As Integer = 0
            While cmbVonProNr.Items(i).DataValue <> intSuche
                i = i + 1
            End While

            cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same DataValue scan for the "Bis" pair, from cmbBisProNr to cmbBisPro.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            Dim intSuche As Integer = (cmbBisProNr.SelectedItem.DataValue)

            Dim i As Integer = 0
            While cmbBisPro.Items(i).DataValue <> intSuche
                i = i + 1
            End While

            cmbBisPro.SelectedItem = cmbBisPro.Items(i)
        Else
            cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same DataValue scan for the "Bis" pair, from cmbBisPro to cmbBisProNr.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim intSuche As Integer = (cmbBisPro.SelectedItem.DataValue)

            Dim i As Integer = 0
            While cmbBisProNr.Items(i).DataValue <> intSuche
                i = i + 1
            End While

            cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
        Else
            cmbBisPro.Focus()
        End If
    End Sub
End Class
