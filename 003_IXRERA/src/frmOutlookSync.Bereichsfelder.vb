' Validates the selection fields of the Outlook sync form as the user leaves each one, and fills
' the subfolder list from the default Outlook contacts folder. Project name and project number are
' two combo boxes that share one SelectedIndex, so their item lists must stay in the same order.
' Each Leave handler stores the sender's TabIndex in intLastField, and dtpVonDat_MouseClick reads
' it to tell a first click into the date field from later clicks. The date fields move their
' selection between fixed positions: day at 0 (length 2), month at 3 (length 2) and year at 6
' (length 4). The start date falls back to gBeginnGeschaeftsJahr and the end date to today.
Partial Public Class frmOutlookSync
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Uses late-bound Outlook automation, so Outlook must be installed and every call on these
    ''' Object variables is resolved at run time.
    ''' </summary>
    Private Sub UnterOrdner()
        Dim NamespaceObject As Object
        Dim FolderObject As Object
        Dim I As Integer

        NamespaceObject = CreateObject("Outlook.Application").GetNamespace("MAPI")
        FolderObject = NamespaceObject.GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderContacts)
        FolderObject.Folders.GetFirst()
        Me.cmbSubfolder.Items.Clear()
        ' Outlook collections are 1-based, so the loop runs from 1 to Count and adds each
        ' subfolder name, trimmed.
        For I = 1 To FolderObject.Folders.Count.ToString()
            Me.cmbSubfolder.Items.Add(FolderObject.Folders.Item(I).Name.Trim())
            FolderObject.Folders.GetNext()
        Next
        ' This fallback entry is always added after the subfolders, so its index equals the
        ' subfolder count, for example 0 when there are none.
        Me.cmbSubfolder.Items.Add("Kein Unterordner")
        ' With subfolders present, the combo shows the folder name kept in txtOrdner, or the
        ' fallback entry when that name is empty.
        If FolderObject.Folders.Count.ToString() >= 1 Then
            If txtOrdner.Text = "" Then
                cmbSubfolder.Text = "Kein Unterordner"
            Else
                cmbSubfolder.Text = Me.txtOrdner.Text
            End If
        Else
            ' Without subfolders the fallback entry is the only item, so index 0 selects it.
            cmbSubfolder.SelectedIndex = 0
        End If
        ' Ends the MAPI session opened by GetNamespace.
        NamespaceObject.Logoff()
        NamespaceObject = Nothing
    End Sub

    ''' <summary>
    ''' Empty text with items present warns and resets both the name and number combos to the first
    ''' entry. Typed text that matches no item warns and refocuses but keeps the text. A valid
    ''' choice is normalised to its DisplayText and copied by index into cmbVonProNr.
    ''' </summary>
    Private Sub cmbVonPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonPro.Leave
        If Me.cmbVonPro.Text = "" Then
            If Me.cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " + gProjektBezeichnungEZ + " wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                Me.cmbVonPro.SelectedIndex = 0
                Me.cmbVonProNr.SelectedIndex = 0
                Me.cmbVonPro.Focus()
            End If
        ElseIf Me.cmbVonPro.SelectedIndex < 0 Then
            MsgBox("Von " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            Me.cmbVonPro.Focus()
        Else
            Me.cmbVonPro.Text = Me.cmbVonPro.Items.Item(cmbVonPro.SelectedIndex).DisplayText
            Me.cmbVonPro.Refresh()
            ' Index mirroring: choosing item 3 here selects item 3 in the number list, which is
            ' only correct while both lists hold the same projects in the same order.
            Me.cmbVonProNr.SelectedIndex = cmbVonPro.SelectedIndex
        End If
        ' Records the field just left; dtpVonDat_MouseClick compares against this value.
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisPro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisPro.Leave
        If Me.cmbBisPro.Text = "" Then
            If Me.cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " + gProjektBezeichnungEZ + " wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                ' Defaults the end of the range to the start project, so an empty "bis" yields a
                ' one-project range.
                Me.cmbBisPro.SelectedIndex = Me.cmbVonPro.SelectedIndex
                Me.cmbBisProNr.SelectedIndex = Me.cmbBisPro.SelectedIndex
                Me.cmbBisPro.Focus()
            End If
        ElseIf Me.cmbBisPro.SelectedIndex < 0 Then
            MsgBox("Bis " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            ' Unlike the "von" handler, an unmatched entry here is also replaced by the start
            ' project before refocusing.
            Me.cmbBisPro.SelectedIndex = Me.cmbVonPro.SelectedIndex
            Me.cmbBisProNr.SelectedIndex = Me.cmbBisPro.SelectedIndex
            Me.cmbBisPro.Focus()
        Else
            Me.cmbBisPro.Text = Me.cmbBisPro.Items.Item(cmbBisPro.SelectedIndex).DisplayText
            Me.cmbBisPro.Refresh()
            Me.cmbBisProNr.SelectedIndex = cmbBisPro.SelectedIndex
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Counterpart of cmbVonPro_Leave for the number list. A valid number selects the same index in
    ''' cmbVonPro, which keeps both combos on the same project.
    ''' </summary>
    Private Sub cmbVonProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonProNr.Leave
        If Me.cmbVonProNr.Text.Length > 0 Then
            If Me.cmbVonProNr.SelectedIndex < 0 Then
                MsgBox("Von " + gProjektBezeichnungEZ + "-Nr. nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                ' Focus goes to the name combo, not to the number field that failed.
                Me.cmbVonPro.Focus()
            Else
                Me.cmbVonProNr.Text = Me.cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
                Me.cmbVonProNr.Refresh()
                Me.cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
            End If
        ElseIf Me.cmbVonProNr.SelectedIndex < 0 Then
            MsgBox("Von " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            If Me.cmbVonProNr.Items.Count > 0 Then
                ' Resets both combos to the first project, the open start of the range.
                Me.cmbVonProNr.SelectedIndex = 0
                Me.cmbVonPro.SelectedIndex = 0
                Me.cmbVonProNr.Focus()
            End If
        Else
            Me.cmbVonProNr.Text = Me.cmbVonProNr.Items.Item(cmbVonProNr.SelectedIndex).DisplayText
            Me.cmbVonProNr.Refresh()
            Me.cmbVonPro.SelectedIndex = cmbVonProNr.SelectedIndex
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Mirrors cmbVonProNr_Leave, but an empty entry defaults to the last item, so an open end
    ''' covers all projects.
    ''' </summary>
    Private Sub cmbBisProNr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisProNr.Leave
        If Me.cmbBisProNr.Text.Length > 0 Then
            If Me.cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " + gProjektBezeichnungEZ + "-Nr. nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                ' An unmatched number is replaced by the first entry, not the last, and the name
                ' combo is left unchanged.
                Me.cmbBisProNr.SelectedIndex = 0
                Me.cmbBisProNr.Focus()
            Else
                Me.cmbBisProNr.Text = Me.cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
                Me.cmbBisProNr.Refresh()
                Me.cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
            End If
        ElseIf Me.cmbBisProNr.SelectedIndex < 0 Then
            MsgBox("Bis " + gProjektBezeichnungEZ + " nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            If Me.cmbBisProNr.Items.Count > 0 Then
                ' With 5 items this selects index 4, the last project, in both the number and name
                ' combos.
                Me.cmbBisProNr.SelectedIndex = Me.cmbBisProNr.Items.Count - 1
                Me.cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
                Me.cmbBisProNr.Focus()
            End If
        Else
            Me.cmbBisProNr.Text = Me.cmbBisProNr.Items.Item(cmbBisProNr.SelectedIndex).DisplayText
            Me.cmbBisProNr.Refresh()
            Me.cmbBisPro.SelectedIndex = cmbBisProNr.SelectedIndex
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Employee range start: an empty entry defaults to the first employee, an unmatched one only
    ''' warns and refocuses. There is no paired number combo here.
    ''' </summary>
    Private Sub cmbVonMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonMit.Leave
        If Me.cmbVonMit.Text = "" Then
            If Me.cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                Me.cmbVonMit.SelectedIndex = 0
                Me.cmbVonMit.Focus()
            End If
        ElseIf Me.cmbVonMit.SelectedIndex < 0 Then
            MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            Me.cmbVonMit.Focus()
        Else
            Me.cmbVonMit.Text = Me.cmbVonMit.Items.Item(cmbVonMit.SelectedIndex).DisplayText
            Me.cmbVonMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisMit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisMit.Leave
        If Me.cmbBisMit.Text = "" Then
            If Me.cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                ' An empty end employee defaults to the start employee's index, giving a
                ' single-employee range.
                Me.cmbBisMit.SelectedIndex = Me.cmbVonMit.SelectedIndex
                Me.cmbBisMit.Focus()
            End If
        ElseIf Me.cmbBisMit.SelectedIndex < 0 Then
            MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            Me.cmbBisMit.Focus()
        Else
            Me.cmbBisMit.Text = Me.cmbBisMit.Items.Item(cmbBisMit.SelectedIndex).DisplayText
            Me.cmbBisMit.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbAbteilung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAbteilung.Leave
        ' Department is optional: empty or blank text passes without a message. Only typed text
        ' that matches no item warns, beeps and refocuses.
        If Me.cmbAbteilung.Text.Trim().Length > 0 Then
            If Me.cmbAbteilung.SelectedIndex < 0 Then
                If Me.cmbAbteilung.Items.Count >= 0 Then
                    MsgBox("Abteilung nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                    Beep()
                    Me.cmbAbteilung.Focus()
                End If
            Else
                ' Replaces the typed text with the matched item's DisplayText so the spelling is
                ' normalised.
                Me.cmbAbteilung.Text = Me.cmbAbteilung.Items.Item(cmbAbteilung.SelectedIndex).DisplayText
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Address range: an empty entry only warns and refocuses, with no default selection, unlike
    ''' the project and employee fields.
    ''' </summary>
    Private Sub cmbVonAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonAdr.Leave
        If Me.cmbVonAdr.Text = "" Then
            If Me.cmbVonAdr.Items.Count > 0 Then
                MsgBox("Bitte von Adresse wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                Me.cmbVonAdr.Focus()
            End If
        ElseIf Me.cmbVonAdr.SelectedIndex < 0 Then
            MsgBox("Von Adresse nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            Me.cmbVonAdr.Focus()
        Else
            Me.cmbVonAdr.Text = Me.cmbVonAdr.Items.Item(cmbVonAdr.SelectedIndex).DisplayText
            Me.cmbVonAdr.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisAdr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBisAdr.Leave
        If Me.cmbBisAdr.Text = "" Then
            If Me.cmbBisAdr.Items.Count > 0 Then
                MsgBox("Bitte bis Adresse wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                Me.cmbBisAdr.Focus()
            End If
        ElseIf Me.cmbBisAdr.SelectedIndex < 0 Then
            MsgBox("Bis Adresse nicht vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            Me.cmbBisAdr.Focus()
        Else
            Me.cmbBisAdr.Text = Me.cmbBisAdr.Items.Item(cmbBisAdr.SelectedIndex).DisplayText
            Me.cmbBisAdr.Refresh()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Selects the day segment (positions 0-1) whenever the field gains focus.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        Me.dtpVonDat.SelectionStart = 0
        Me.dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(Me.dtpVonDat.Value) Then
            ' Falls back to the start of the business year, the default lower bound of the range.
            Me.dtpVonDat.Value = gBeginnGeschaeftsJahr
            Me.dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the selection between the day, month and year segments. Left on the day segment jumps
    ''' to the year, and Right at position 10 (after the year) wraps back to the day.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If (e.KeyCode = Keys.Left) Then
            If (Me.dtpVonDat.SelectionStart = 0) Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 10
            End If
        ElseIf (e.KeyCode = Keys.Right) Then
            If (Me.dtpVonDat.SelectionStart = 10) Then
                Me.dtpVonDat.SelectionStart = 0
                Me.dtpVonDat.SelectionLength = 2
            ElseIf (Me.dtpVonDat.SelectionStart = 3) Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf (Me.dtpVonDat.SelectionStart = 6) Then
                Me.dtpVonDat.SelectionLength = 4
            End If
        Else
            If (Me.dtpVonDat.SelectionStart = 0) Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf (Me.dtpVonDat.SelectionStart = 2) Then
                If (IsNumeric(Mid$(Me.dtpVonDat.Text, 1, 1))) Then
                    Me.dtpVonDat.SelectionStart = 3
                    Me.dtpVonDat.SelectionLength = 2
                End If
            ElseIf (Me.dtpVonDat.SelectionStart = 3) Then
                Me.dtpVonDat.SelectionLength = 2
            ElseIf (Me.dtpVonDat.SelectionStart = 5) Then
                ' Mid$ is 1-based, so character 4 is the first month digit at position 3. Once it
                ' is a digit, the selection moves on to the year at position 6.
                If (IsNumeric(Mid$(Me.dtpVonDat.Text, 4, 1))) Then
                    Me.dtpVonDat.SelectionStart = 6
                    Me.dtpVonDat.SelectionLength = 4
                End If
            ElseIf (Me.dtpVonDat.SelectionStart = 6) Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps the selection to a whole segment only on the first click after arriving from another
    ''' field. Setting intLastField afterwards lets later clicks place the caret freely.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField <> Me.dtpVonDat.TabIndex Then
            ' Click positions 0-2 select the day. Position 2 is caught here before the month
            ' branch, so the month branch only sees 3 and 4, and 5 or more selects the year.
            If Me.dtpVonDat.SelectionStart = 0 Or Me.dtpVonDat.SelectionStart = 1 Or Me.dtpVonDat.SelectionStart = 2 Then
                Me.dtpVonDat.SelectionStart = 0
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart = 2 Or Me.dtpVonDat.SelectionStart = 3 Or Me.dtpVonDat.SelectionStart = 4 Then
                Me.dtpVonDat.SelectionStart = 3
                Me.dtpVonDat.SelectionLength = 2
            ElseIf Me.dtpVonDat.SelectionStart >= 5 Then
                Me.dtpVonDat.SelectionStart = 6
                Me.dtpVonDat.SelectionLength = 4
            End If
            intLastField = Me.dtpVonDat.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Like dtpVonDat, the end date starts with its day segment selected on entry.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        Me.dtpBisDat.SelectionStart = 0
        Me.dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(Me.dtpBisDat.Value) Then
            ' An invalid end date falls back to today, the default upper bound of the range.
            Me.dtpBisDat.Value = Date.Today
            Me.dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

End Class
