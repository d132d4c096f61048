' Handles keyboard and mouse navigation in the two date fields dtpVonDat and dtpBisDat. Their text
' is treated as a day at positions 0–1, a month at 3–4 and a year at 6–9, and one segment is kept
' selected so that typing replaces it. The field intLastField is written by dtpBisDat_Leave and by
' both MouseClick handlers, and it lets a click pick a segment only on the first click after
' another field. The remaining handlers select all text on entering edit mode and mirror the
' selection between the paired combos by DataValue. They also tie the visibility and state of
' cbFakDat to rbFakturierte.
Imports System.Data.Odbc
Imports Infragistics.Win
Partial Public Class frmAusArbPro1
    Inherits System.Windows.Forms.Form

#Region " === Datum Keyboard Suchfelder === "

    ''' <summary>
    ''' Runs after the key is released, so SelectionStart already reflects the caret move or the
    ''' typed character. Left at position 0 wraps round to the year, and Right at position 10, the
    ''' end of the ten-character date, wraps back to the day.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp


        If e.KeyCode = Keys.Left Then
            '--- Pfeiltaste nach Links ---------------------------
            If dtpVonDat.SelectionStart = 0 Then
                ' A selection starting at 6 with a length reaching past the end of the text covers
                ' the whole year.
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            '--- Pfeiltaste nach Rechts --------------------------
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                ' When Right lands on the start of a segment, the selection spreads over that
                ' segment: two characters for the month and four for the year.
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            ' Any other key, typically a digit. When the caret reaches a separator at 2 or 5, the
            ' next segment is selected. For example, typing 1 then 5 from the start leaves the
            ' caret at 2, character 1 is numeric, and the month (3, length 2) is selected. The
            ' check at 5 tests character 4, the first digit of the month.
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) = True Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) = True Then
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
    ''' The click position picks a segment: 0–2 the day, 3–4 the month, and 5 or beyond the year.
    ''' This happens only when intLastField holds another TabIndex, so later clicks in the same
    ''' field keep the normal caret placement.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick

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
            ' Recording this field makes further clicks here skip segment selection until another
            ' TabIndex is stored.
            intLastField = dtpVonDat.TabIndex
        End If

    End Sub

    ''' <summary>
    ''' Entering the field always starts on the day segment.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' If IsDate fails on the Value, the field is reset to today, focus is taken back and a beep
    ''' warns the user.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave

        ' --- Prüfen, ob Eingabe in Datumsfeld ein gültiges Datum ist
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        ' sender is used late-bound here. Storing the TabIndex of the field being left means a
        ' later click back into dtpBisDat skips segment selection, while a click in dtpVonDat
        ' still gets it.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to dtpBisDat.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp

        If e.KeyCode = Keys.Left Then
            '--- Pfeiltaste nach Links ---------------------------
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            '--- Pfeiltaste nach Rechts --------------------------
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
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) = True Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) = True Then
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
    ''' Same click-to-segment mapping as dtpVonDat_MouseClick, guarded by intLastField against this
    ''' field's TabIndex.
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

#End Region
#Region "Event EnterEditMode"
    ''' <summary>
    ''' sender is used late-bound, so each listed editor must expose SelectionStart, SelectionLength
    ''' and Text. Selecting the whole text on entering edit mode lets the first keystroke replace
    ''' the old value.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.AfterEnterEditMode, _
                    cmbBisMit.AfterEnterEditMode, cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode, _
                    cmbAbteilung.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisProNr.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, _
                    cmbBisPro.AfterEnterEditMode, ComboInstalledPrinters.AfterEnterEditMode
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

#End Region


    ''' <summary>
    ''' Scans cmbVonPro for the item whose DataValue equals that of the item selected in
    ''' cmbVonProNr, then selects it so both combos show the same entry. The scan relies on each
    ''' DataValue of one list being present in the other. With nothing selected, focus goes back to
    ''' cmbVonProNr instead.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        Dim intDataValue As Integer
        Dim intListindex As Integer
        Dim intCounter As Integer

        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            intDataValue = cmbVonProNr.SelectedItem.DataValue
            intCounter = 0
            Do While cmbVonPro.Items(intCounter).DataValue <> intDataValue
                intCounter += 1
            Loop
            intListindex = intCounter
            cmbVonPro.SelectedItem = cmbVonPro.Items(intListindex)

        Else
            cmbVonProNr.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Reverse direction of setVonProjekteCodeItem: copies the selection from cmbVonPro into
    ''' cmbVonProNr, or refocuses cmbVonPro when nothing is selected.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        Dim intDataValue As Integer
        Dim intListindex As Integer
        Dim intCounter As Integer
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            intDataValue = cmbVonPro.SelectedItem.DataValue
            intCounter = 0
            Do While cmbVonProNr.Items(intCounter).DataValue <> intDataValue
                intCounter += 1
            Loop
            intListindex = intCounter
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(intListindex)
        Else
            cmbVonPro.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same mirroring for the Bis pair, from cmbBisProNr into cmbBisPro.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        Dim intDataValue As Integer
        Dim intListindex As Integer
        Dim intCounter As Integer

        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            intDataValue = cmbBisProNr.SelectedItem.DataValue
            intCounter = 0
            Do While cmbBisPro.Items(intCounter).DataValue <> intDataValue
                intCounter += 1
            Loop
            intListindex = intCounter
            cmbBisPro.SelectedItem = cmbBisPro.Items(intListindex)

        Else
            cmbBisProNr.Focus()
        End If

    End Sub
	''' <summary>
	''' Every radio change reruns AnzeigeAnpassen, including the event raised when a button is
	''' switched off.
	''' </summary>
	Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbOffene.CheckedChanged, _
		rbFakturierte.CheckedChanged, rbAufgaben.CheckedChanged, rbBudget.CheckedChanged, rbAlle.CheckedChanged
		AnzeigeAnpassen()
	End Sub
	''' <summary>
	''' cbFakDat is shown only while rbFakturierte is checked. Hiding it also unchecks it, so a
	''' hidden checkbox never stays checked.
	''' </summary>
	Private Sub AnzeigeAnpassen()
		If rbFakturierte.Checked Then
			cbFakDat.Visible = True
		Else
			cbFakDat.Visible = False
			cbFakDat.Checked = False
		End If
	End Sub
	''' <summary>
	''' Checking cbFakDat forces rbFakturierte on, which through rb_CheckedChanged keeps the
	''' checkbox visible. Unchecking it leaves the radio buttons unchanged.
	''' </summary>
	Private Sub cbFakDat_CheckedChanged(sender As Object, e As EventArgs) Handles cbFakDat.CheckedChanged
		If cbFakDat.Checked = True Then
			rbFakturierte.Checked = True
		End If
	End Sub
	''' <summary>
	''' Copies the selection from cmbBisPro into cmbBisProNr by DataValue, and refocuses cmbBisPro
	''' when nothing is selected.
	''' </summary>
	Private Sub setBisProjekteNummerItem()
		Dim intDataValue As Integer
		Dim intListindex As Integer
		Dim intCounter As Integer

		If Not IsNothing(cmbBisPro.SelectedItem) Then
			intDataValue = cmbBisPro.SelectedItem.DataValue
			intCounter = 0
			Do While cmbBisProNr.Items(intCounter).DataValue <> intDataValue
				intCounter += 1
			Loop
			intListindex = intCounter
			cmbBisProNr.SelectedItem = cmbBisProNr.Items(intListindex)
		Else
			cmbBisPro.Focus()
		End If
	End Sub
End Class
