' Keyboard, mouse and focus handlers for the sync form's filter fields, all sharing the form field
' intLastField. Each Leave handler stores the departing control's TabIndex there, so the date
' editor can tell a first click after entering from a later click. The project-name and
' project-number combos copy their SelectedIndex to each other, and two labels choose which pair
' is reachable early in the tab order. PopulateZeit fills the reminder-time list that
' cmbErinnerungsZeit_Leave later checks input against.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the selection between the segments of a dd.mm.yyyy text: day at 0–1, month at 3–4,
    ''' year at 6–9. Left from position 0 jumps back to the year, and Right from position 10 wraps
    ''' around to the day.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6 'Jahr
                dtpBisDat.SelectionLength = 10 'Gesamten Inhalt
                Exit Sub
            End If

        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0 'Tage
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
            'Positionierung innerhalb Datum
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub

            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3 'Monat
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                End If

            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
                Exit Sub

            ElseIf dtpBisDat.SelectionStart = 5 Then
                ' Mid is 1-based, so position 4 is the first month digit at index 3. After typing
                ' "05" the caret is at 5 and the year 6–9 gets selected.
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6 'Jahr
                    dtpBisDat.SelectionLength = 4
                    Exit Sub
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
                Exit Sub
            End If
        End If

    End Sub

    ''' <summary>
    ''' Snaps the caret to a whole segment only on the first click after arriving from another
    ''' field. Setting intLastField to this control's TabIndex lets later clicks place the caret
    ''' freely, until a Leave handler overwrites it.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        If Me.intLastField = dtpBisDat.TabIndex Then
            Exit Sub
        Else
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0 'Tage
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3 'Monat
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6 'Jahr
                dtpBisDat.SelectionLength = 4
            End If
            Me.intLastField = dtpBisDat.TabIndex
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtOrdner.AfterEnterEditMode, cmbSubfolder.AfterEnterEditMode, _
        cmbBisProNr.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, cmbVonPro.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, _
        cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, txtJahr.AfterEnterEditMode, cmbBisAdr.AfterEnterEditMode, cmbVonAdr.AfterEnterEditMode


        ' Late-bound call on sender: every listed control must expose a SelectAll method at
        ' runtime, or this throws.
        sender.selectall()

    End Sub


    ''' <summary>
    ''' Blank text with items present forces the first item and keeps focus. Text that matches no
    ''' item (SelectedIndex below 0) is rejected the same way. A valid entry is rewritten to the
    ''' item's exact DisplayText.
    ''' </summary>
    Private Sub cmbSubfolder_Leave(sender As Object, e As EventArgs) Handles cmbSubfolder.Leave
        If cmbSubfolder.Text = "" Then
            If cmbSubfolder.Items.Count > 0 Then
                MsgBox("Bitte Unterordner für Export wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbSubfolder.SelectedIndex = 0
                cmbSubfolder.Focus()
            End If
        Else
            If cmbSubfolder.SelectedIndex < 0 Then
                MsgBox("Unterordner für Export nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbSubfolder.Items.Count > 0 Then cmbSubfolder.SelectedIndex = 0
                cmbSubfolder.Focus()
            Else
                cmbSubfolder.Text = cmbSubfolder.Items.Item(cmbSubfolder.SelectedIndex).DisplayText
                cmbSubfolder.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub on_leave(sender As Object, e As EventArgs) Handles txtJahr.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The Focused check limits syncing to user changes. Assignments made here land on unfocused
    ''' combos, so their own handlers do nothing and no loop starts. All four combos are assumed to
    ''' list the projects at the same indices.
    ''' </summary>
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        If cmbVonPro.Focused Then
            cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            cmbVonProNr.SelectedIndex = cmbVonPro.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonPro.SelectedIndex
        End If
    End Sub

    Private Sub cmbVonProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonProNr.SelectionChanged
        If cmbVonProNr.Focused Then
            cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
            cmbBisPro.SelectedIndex = cmbVonProNr.SelectedIndex
            cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' A change in the "to" pair syncs only its partner and leaves the "from" selection alone.
    ''' </summary>
    Private Sub cmbBisPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisPro.SelectionChanged
        If cmbBisPro.Focused Then
            cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
        End If
    End Sub

    Private Sub cmbBisProNr_SelectionChanged(sender As Object, e As EventArgs) Handles cmbBisProNr.SelectionChanged
        If cmbBisProNr.Focused Then
            cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' The blue label marks the active lookup mode. Choosing project names pushes the number combos
    ''' to TabIndex 106/107, after the other fields. Clicking the label that is already blue changes
    ''' nothing.
    ''' </summary>
    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblVonProjekt.Click
        If lblVonProjekt.ForeColor = SystemColors.ControlText Then
            lblVonProjekt.ForeColor = Color.Blue
            lblvonpronr.ForeColor = SystemColors.ControlText
            Me.cmbVonProNr.TabIndex = 106
            Me.cmbBisProNr.TabIndex = 107
        End If
    End Sub

    ''' <summary>
    ''' Choosing project numbers moves the number combos back to TabIndex 6/7 in the main tab
    ''' sequence.
    ''' </summary>
    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblvonpronr.Click
        If lblvonpronr.ForeColor = SystemColors.ControlText Then
            lblvonpronr.ForeColor = Color.Blue
            lblVonProjekt.ForeColor = SystemColors.ControlText
            Me.cmbVonProNr.TabIndex = 6
            Me.cmbBisProNr.TabIndex = 7
        End If
    End Sub

    ''' <summary>
    ''' Builds 48 half-hour entries from "00:00" to "23:30". Hours below 10 get a leading zero, so i
    ''' = 9 yields "09:00" and "09:30", and i = 14 yields "14:00".
    ''' </summary>
    Private Sub PopulateZeit()
        Dim strTmp As String

        cmbErinnerungsZeit.Items.Clear()

        For i = 0 To 23
            If i < 10 Then
                strTmp = "0" & i
            Else
                strTmp = i
            End If
            cmbErinnerungsZeit.Items.Add(strTmp & ":00")
            cmbErinnerungsZeit.Items.Add(strTmp & ":30")
        Next i
    End Sub

    ''' <summary>
    ''' Only times from the PopulateZeit list are accepted. Free text like "9:15" leaves
    ''' SelectedIndex at -1 and resets the combo to "00:00".
    ''' </summary>
    Private Sub cmbErinnerungsZeit_Leave(sender As Object, e As EventArgs) Handles cmbErinnerungsZeit.Leave

        If cmbErinnerungsZeit.Text = "" Then
            If cmbErinnerungsZeit.Items.Count > 0 Then
                MsgBox("Bitte Erinnerungszeit wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbErinnerungsZeit.SelectedIndex = 0
                cmbErinnerungsZeit.Focus()
            End If
        Else
            If cmbErinnerungsZeit.SelectedIndex < 0 Then
                MsgBox("Erinnerungszeit nicht erlaubt!", MsgBoxStyle.Critical, "SIEMI")
                cmbErinnerungsZeit.SelectedIndex = 0
                cmbErinnerungsZeit.Focus()
            Else
                cmbErinnerungsZeit.Text = cmbErinnerungsZeit.Items.Item(cmbErinnerungsZeit.SelectedIndex).DisplayText
                cmbErinnerungsZeit.Refresh()
            End If
        End If

        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Selecting all on click as well as on Enter lets a typed value replace the whole number.
    ''' </summary>
    Private Sub uneErrMinuten_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uneErrMinuten.MouseClick
        sender.selectall()
    End Sub

    Private Sub uneErrMinuten_Enter(sender As Object, e As EventArgs) Handles uneErrMinuten.Enter
        sender.selectall()
    End Sub

    Private Sub uneErrMinuten_Leave(sender As Object, e As EventArgs) Handles uneErrMinuten.Leave
        intLastField = sender.tabindex
    End Sub

End Class
