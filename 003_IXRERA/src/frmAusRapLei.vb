' Collects the criteria for a listing of report entries (mRapporte): project, staff and
' service-code ranges, a date range, an optional department and extra field, a report variant and
' a printer. On OK it turns each range into a comma list of IDs with its own query on one shared
' connection. It then builds one joined query, fills a DataSet and hands the data to
' frmAusRapLeiRpt to print or preview. Load fills the combos from the database and restores the
' previous choices from the registry, and Closing writes them back. Paired project combos share a
' DataSet and are kept in step by matching DataValue, and strSortPro decides which of the pair
' leads.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
Imports Microsoft.VisualBasic.FileIO

Public Class frmAusRapLei
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Form-level SQL text. VB names are case-insensitive, so the SQLString used in the Populate
    ''' methods is this field; btnOK_Click declares its own local sqlstring, which hides it there.
    ''' </summary>
    Dim sqlString As String
    ''' <summary>
    ''' Tab index of the control the user last left. Every Leave handler sets it. The date
    ''' MouseClick handlers compare against it so that segment snapping happens only on the click
    ''' that brings focus into the picker.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Either "pro" or "pronr". It decides which project combo is filled first, which label is
    ''' shown blue, and, through that colour, whether btnOK filters on ProjekteCode or
    ''' ProjekteNumber. Closing saves it to the registry.
    ''' </summary>
    Dim strSortPro As String
#Region " Von Bis Combo Box "
    Private Sub cmbVonLst_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Makes the upper service-code bound follow the lower one, so a new lower choice starts as
        ' a single-code range.
        cmbBisLst.SelectedIndex = cmbVonLst.SelectedIndex
    End Sub
#End Region

#Region "Printer install"
    ''' <summary>
    ''' Lists installed printers and tries to select the one named in gDruckerSIEMI. If that name is
    ''' empty or no longer installed, it falls back to the default printer reported by a fresh
    ''' PrintDocument, and then to the first entry. Example: a stored printer that was since removed
    ''' matches nothing in the first pass, so the second pass selects the system default.
    ''' </summary>
    Private Sub PopulateInstalledPrintersCombo()
        ' Add list of installed printers found to the combo box.
        ' The pkInstalledPrinters string will be used to provide the display string.
        Dim objPrinters As New System.Drawing.Printing.PrintDocument
        ' Clearing the list can raise SelectionChanged, and that handler copies the combo text
        ' into gDruckerSIEMI. The name is saved here and restored after Clear so the stored
        ' printer can still be matched below.
        Dim strGespeichert As String = gDruckerSIEMI
        ComboInstalledPrinters.Items.Clear()
        gDruckerSIEMI = strGespeichert
        ' An empty stored name means nothing has been chosen yet, so the default printer's name
        ' becomes the one to match.
        If gDruckerSIEMI = "" Then 'creating DruckerSIEMI location in registry
            gDruckerSIEMI = objPrinters.PrinterSettings.PrinterName
        End If
        Dim intJ As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
        For intI As Integer = 0 To intJ
            Dim sPrinter As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(intI)
            ComboInstalledPrinters.Items.Add(sPrinter)
            If sPrinter = gDruckerSIEMI Then
                ' Setting SelectedIndex fires the SelectionChanged handler, which writes the same
                ' name back into gDruckerSIEMI.
                ComboInstalledPrinters.SelectedIndex = intI
            End If
        Next

        ' A negative index after the loop means no installed printer carried the wanted name, so
        ' the list is rebuilt against the default printer.
        If ComboInstalledPrinters.SelectedIndex < 0 Then
            ComboInstalledPrinters.Items.Clear()
            gDruckerSIEMI = objPrinters.PrinterSettings.PrinterName
            Dim intK As Integer = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
            For intI As Integer = 0 To intK
                Dim sPrinter As String = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(intI)
                ComboInstalledPrinters.Items.Add(sPrinter)
                If sPrinter = gDruckerSIEMI Then
                    ComboInstalledPrinters.SelectedIndex = intI
                End If
            Next
            If ComboInstalledPrinters.SelectedIndex < 0 Then
                ' Last fallback when even the default printer is not among the installed ones.
                ComboInstalledPrinters.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub ComboInstalledPrinters_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles ComboInstalledPrinters.SelectionChanged
        ' Every selection change, whether made by the user or in code, stores the trimmed combo
        ' text as the global printer name.
        gDruckerSIEMI = ComboInstalledPrinters.Text.Trim()
    End Sub
#End Region

#Region " Auswahl Berichtskriterien "
    Private Sub cmbVonPro_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonPro.SelectionChanged
        ' Only user-driven changes (the combo has focus) update the partner combo. Selections set
        ' in code by the sync methods or the Populate methods therefore do not bounce back and
        ' forth.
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

    Private Sub on_leave(sender As Object, e As EventArgs) _
        Handles dtpVonDat.Leave, txtRapZusatz.Leave, dtpBisDat.Leave
        ' sender is typed Object, so TabIndex is read by late binding.
        intLastField = sender.TabIndex
    End Sub

    Private Sub lblVonPro_Click(sender As Object, e As EventArgs) Handles lblVonPro.Click
        ' Makes project code the leading field: its label turns blue, and that colour is what
        ' btnOK and Load test. The number combos get tab indexes 107/108, which puts them late in
        ' the tab order. Nothing happens if this label is already selected.
        If lblVonPro.ForeColor = SystemColors.ControlText Then
            lblVonPro.ForeColor = Color.Blue
            lblVonProNr.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 107
            cmbBisProNr.TabIndex = 108
            strSortPro = "pro"
        End If
    End Sub

    Private Sub lblVonProNr_Click(sender As Object, e As EventArgs) Handles lblVonProNr.Click
        ' Makes project number the leading field. The number combos get tab indexes 7/8 so they
        ' come early in the tab order, and the code label goes back to the normal colour.
        If lblVonProNr.ForeColor = SystemColors.ControlText Then
            lblVonProNr.ForeColor = Color.Blue
            lblVonPro.ForeColor = SystemColors.ControlText
            cmbVonProNr.TabIndex = 7
            cmbBisProNr.TabIndex = 8
            strSortPro = "pronr"
        End If
    End Sub

    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) _
        Handles cmbVonPro.AfterEnterEditMode, cmbVonProNr.AfterEnterEditMode, cmbBisPro.AfterEnterEditMode, _
            cmbBisProNr.AfterEnterEditMode, cmbVonMit.AfterEnterEditMode, cmbBisMit.AfterEnterEditMode, _
            cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, cmbAbteilung.AfterEnterEditMode, _
            ComboInstalledPrinters.AfterEnterEditMode, txtRapZusatz.AfterEnterEditMode
        ' Selects the whole text whenever an editor enters edit mode, so typing replaces the value
        ' instead of appending to it. Works through late binding on sender.
        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length
    End Sub

    ''' <summary>
    ''' Validation pattern shared by most Leave handlers. Empty text with items present gives a
    ''' message and a reset to a default item. Text that matches no item (SelectedIndex &lt; 0)
    ''' gives a message but is left as typed. A match has its text replaced by the item's
    ''' DisplayText so that the spelling is exact.
    ''' </summary>
    Private Sub cmbVonPro_Leave(sender As Object, e As EventArgs) Handles cmbVonPro.Leave
        If cmbVonPro.Text = "" Then
            If cmbVonPro.Items.Count > 0 Then
                MsgBox("Bitte von " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonPro.SelectedIndex = 0
            End If
        Else
            If cmbVonPro.SelectedIndex < 0 Then
                MsgBox("Von " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonPro.Text = cmbVonPro.Items(cmbVonPro.SelectedIndex).DisplayText
                cmbVonPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisPro_Leave(sender As Object, e As EventArgs) Handles cmbBisPro.Leave
        If cmbBisPro.Text = "" Then
            If cmbBisPro.Items.Count > 0 Then
                MsgBox("Bitte bis " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty upper bound takes the lower bound's index, collapsing the range to a
                ' single project rather than leaving it open.
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            End If
        Else
            If cmbBisPro.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                ' Unknown text in the upper bound is also replaced by the lower bound's selection,
                ' unlike cmbVonPro_Leave, which keeps unknown text.
                cmbBisPro.SelectedIndex = cmbVonPro.SelectedIndex
            Else
                cmbBisPro.Text = cmbBisPro.Items(cmbBisPro.SelectedIndex).DisplayText
                cmbBisPro.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbVonProNr_Leave(sender As Object, e As EventArgs) Handles cmbVonProNr.Leave
        ' Number combo: non-empty text that matches no item only gives a message. Empty text with
        ' no selection gives a message and falls back to the first item.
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
                If cmbVonProNr.Items.Count > 0 Then
                    cmbVonProNr.SelectedIndex = 0
                End If
            Else
                cmbVonProNr.Text = cmbVonProNr.Items(cmbVonProNr.SelectedIndex).DisplayText
                cmbVonProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisProNr_Leave(sender As Object, e As EventArgs) Handles cmbBisProNr.Leave
        If cmbBisProNr.Text.Length > 0 Then
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                ' An unknown upper project number takes the lower number's index, so the range
                ' becomes that single number.
                cmbBisProNr.SelectedIndex = cmbVonProNr.SelectedIndex
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        Else
            If cmbBisProNr.SelectedIndex < 0 Then
                MsgBox("Bis " & gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                If cmbBisProNr.Items.Count > 0 Then
                    ' An empty upper number defaults to the last item, which makes the range open
                    ' to the top.
                    cmbBisProNr.SelectedIndex = (cmbBisProNr.Items.Count - 1)
                End If
            Else
                cmbBisProNr.Text = cmbBisProNr.Items(cmbBisProNr.SelectedIndex).DisplayText
                cmbBisProNr.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbVonMit_Leave(sender As Object, e As EventArgs) Handles cmbVonMit.Leave
        If cmbVonMit.Text = "" Then
            If cmbVonMit.Items.Count > 0 Then
                MsgBox("Bitte von Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty lower staff bound falls back to the first short code in the list.
                cmbVonMit.SelectedIndex = 0
            End If
        Else
            If cmbVonMit.SelectedIndex < 0 Then
                MsgBox("Von Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonMit.Text = cmbVonMit.Items(cmbVonMit.SelectedIndex).DisplayText
                cmbVonMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisMit_Leave(sender As Object, e As EventArgs) Handles cmbBisMit.Leave
        If cmbBisMit.Text = "" Then
            If cmbBisMit.Items.Count > 0 Then
                MsgBox("Bitte bis Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty upper staff bound copies the lower selection, so only that one staff
                ' member is included.
                cmbBisMit.SelectedIndex = cmbVonMit.SelectedIndex
            End If
        Else
            If cmbBisMit.SelectedIndex < 0 Then
                MsgBox("Bis Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisMit.Text = cmbBisMit.Items(cmbBisMit.SelectedIndex).DisplayText
                cmbBisMit.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbVonLst_Leave(sender As Object, e As EventArgs) Handles cmbVonLst.Leave
        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty lower service code falls back to the first code, which is the lowest
                ' because PopulateLeistungen sorts ascending.
                cmbVonLst.SelectedIndex = 0
            End If
        Else
            If cmbVonLst.SelectedIndex < 0 Then
                MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText
                cmbVonLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbBisLst_Leave(sender As Object, e As EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                ' An empty upper service code falls back to the last and therefore highest code,
                ' so the range reaches the end of the list.
                cmbBisLst.SelectedIndex = (cmbBisLst.Items.Count - 1)
            End If
        Else
            If cmbBisLst.SelectedIndex < 0 Then
                MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Else
                cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText
                cmbBisLst.Refresh()
            End If
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbAbteilung_Leave(sender As Object, e As EventArgs) Handles cmbAbteilung.Leave
        ' The department is optional. Empty text is accepted and means no department filter in
        ' btnOK. A name not in the list gives a message, a beep and focus back on the field.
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

    Private Sub ComboInstalledPrinters_Leave(sender As Object, e As EventArgs) Handles ComboInstalledPrinters.Leave
        ' Clearing the printer field restores the stored or default printer by rebuilding the list
        ' rather than leaving it blank.
        If ComboInstalledPrinters.Text.Trim.Length = 0 Then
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

    Private Sub dtpVonDat_Enter(sender As Object, e As EventArgs) Handles dtpVonDat.Enter
        ' Entering the picker selects the first two-character segment so the user can overtype it
        ' at once.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(sender As Object, e As EventArgs) Handles dtpVonDat.Leave
        ' A value that is not a date is reset to the same start date that Load sets, and focus
        ' returns to the picker.
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Moves the selection between fixed text segments at offsets 0, 3 and 6 (lengths 2, 2 and 4).
    ''' Left at offset 0 wraps to the last segment, and Right at offset 10 wraps to the first. Other
    ''' keys move on once a segment is full: after two digits are typed at offset 0, the caret sits
    ''' at 2; if the first character is numeric, the selection jumps to offsets 3–4.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpVonDat.KeyUp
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
                ' Same advance for the middle segment: caret at 5 with a numeric character at text
                ' position 4 moves the selection to the four-character segment at offset 6.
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

    Private Sub dtpVonDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpVonDat.MouseClick
        ' Snaps only when focus arrives from another field. Clicks made after that leave the caret
        ' where the user put it, because intLastField is then set to this picker's tab index.
        ' Example: a first click landing at offset 7 selects offsets 6 to 9.
        If intLastField <> dtpVonDat.TabIndex Then
            If (dtpVonDat.SelectionStart = 0) Or (dtpVonDat.SelectionStart = 1) Or (dtpVonDat.SelectionStart = 2) Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf (dtpVonDat.SelectionStart = 2) Or (dtpVonDat.SelectionStart = 3) Or (dtpVonDat.SelectionStart = 4) Then
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart >= 5 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
            intLastField = dtpVonDat.TabIndex
        End If
    End Sub

    Private Sub dtpBisDat_Enter(sender As Object, e As EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(sender As Object, e As EventArgs) Handles dtpBisDat.Leave
        ' The upper date is reset to today, matching its Load default.
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the upper date.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(sender As Object, e As KeyEventArgs) Handles dtpBisDat.KeyUp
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

    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        ' Same first-click snapping as dtpVonDat_MouseClick, applied to the upper date.
        If intLastField <> dtpBisDat.TabIndex Then
            If (dtpBisDat.SelectionStart = 0) Or (dtpBisDat.SelectionStart = 1) Or (dtpBisDat.SelectionStart = 2) Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf (dtpBisDat.SelectionStart = 2) Or (dtpBisDat.SelectionStart = 3) Or (dtpBisDat.SelectionStart = 4) Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
            intLastField = dtpBisDat.TabIndex
        End If
    End Sub

    Private Sub cmbVonLst_SelectionChanged(sender As Object, e As EventArgs) Handles cmbVonLst.SelectionChanged
        ' A user choice of the lower service code also sets the upper one, starting a single-code
        ' range that the user can then widen.
        If cmbVonLst.Focused Then
            cmbBisLst.SelectedIndex = cmbVonLst.SelectedIndex
        End If
    End Sub

    Private Sub rbOhneBetr_CheckedChanged(sender As Object, e As EventArgs) Handles rbOhneBetr.CheckedChanged
        ' Runs when rbOhneBetr becomes checked or unchecked. cbDetailQuer matters only for the
        ' variant with amounts, where btnOK uses it to pick rap_ld2Q.rpt.
        AnzeigeAnpassen()
    End Sub

    Private Sub AnzeigeAnpassen()
        If rbmitBetr.Checked Then
            cbDetailQuer.Visible = True
        Else
            cbDetailQuer.Visible = False
        End If
    End Sub

#Region " set combobox items befor leaving "
    ''' <summary>
    ''' Finds the item in cmbVonPro whose DataValue equals that of the selected number item,
    ''' searching linearly from index 0. The two combos are matched by value rather than by index.
    ''' With no number selected, focus goes back to the number combo.
    ''' </summary>
    Private Sub setVonProjekteCodeItem()
        If Not IsNothing(cmbVonProNr.SelectedItem) Then
            Dim datavalue As Integer = cmbVonProNr.SelectedItem.DataValue
            Dim index As Integer = 0
            Do Until cmbVonPro.Items(index).DataValue = datavalue
                index += 1
            Loop
            cmbVonPro.SelectedItem = cmbVonPro.Items(index)
        Else
            cmbVonProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opposite direction: takes the selected code item's DataValue and selects the matching
    ''' cmbVonProNr item.
    ''' </summary>
    Private Sub setVonProjekteNummerItem()
        If Not IsNothing(cmbVonPro.SelectedItem) Then
            Dim datavalue As Integer = cmbVonPro.SelectedItem.DataValue
            Dim index As Integer = 0
            Do Until cmbVonProNr.Items(index).DataValue = datavalue
                index += 1
            Loop
            cmbVonProNr.SelectedItem = cmbVonProNr.Items(index)
        Else
            cmbVonPro.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Upper-bound version: copies the selected number's DataValue to the matching cmbBisPro item.
    ''' </summary>
    Private Sub setbisProjekteCodeItem()
        If Not IsNothing(cmbBisProNr.SelectedItem) Then
            Dim datavalue As Integer = cmbBisProNr.SelectedItem.DataValue
            Dim index As Integer = 0
            Do Until cmbBisPro.Items(index).DataValue = datavalue
                index += 1
            Loop
            cmbBisPro.SelectedItem = cmbBisPro.Items(index)
        Else
            cmbBisProNr.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Upper-bound version: copies the selected code's DataValue to the matching cmbBisProNr item.
    ''' </summary>
    Private Sub setBisProjekteNummerItem()
        If Not IsNothing(cmbBisPro.SelectedItem) Then
            Dim datavalue As Integer = cmbBisPro.SelectedItem.DataValue
            Dim index As Integer = 0
            Do Until cmbBisProNr.Items(index).DataValue = datavalue
                index += 1
            Loop
            cmbBisProNr.SelectedItem = cmbBisProNr.Items(index)
        Else
            cmbBisPro.Focus()
        End If
    End Sub
#End Region

#End Region

#Region " Form Load "
    ''' <summary>
    ''' Order matters here. Registry values, strSortPro among them, are restored before the Populate
    ''' calls, because the project populate methods use strSortPro to choose which combo of each
    ''' pair leads.
    ''' </summary>
    Private Sub frmAusRapLei_Load(sender As Object, e As EventArgs) Handles MyBase.Load

#Region " selections for the auswertung "
        PopulateInstalledPrintersCombo()
        ' Both report-variant labels show the currency in gLeitWaehrung.
        rbOhneBetr.Text = "Rapport ohne " & gLeitWaehrung
        rbmitBetr.Text = "Rapport mit " & gLeitWaehrung
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = Date.Today

        Dim intListe As Short
        Dim intLeistungen As Short
        'Registry for the default Selection
        If funcRegistry("CurrentUser", "AuswertungenRapporteLeistungen", "Liste", "IXRERA") Then
            Dim regLeistungen As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                "Software\IXRERA\AuswertungenRapporteLeistungen", True)
            ' Any runtime error from here on, for example a missing key that leaves regLeistungen
            ' as Nothing, jumps to L0 and applies the defaults. The handler stays armed for the
            ' rest of Load.
            On Error GoTo L0
            ' A missing value comes back as Nothing and converts to 0. No Case then matches, and
            ' the radio keeps its designer state.
            intListe = regLeistungen.GetValue("Liste")
            Select Case intListe
                Case 1
                    rbOhneBetr.Checked = True
                Case 2
                    rbmitBetr.Checked = True
            End Select
            ' Codes 1 to 5 match the numbers Closing writes for the five filter radios.
            intLeistungen = regLeistungen.GetValue("Leistungen")
            Select Case intLeistungen
                Case 1
                    rbAlle.Checked = True
                Case 2
                    rbOffene.Checked = True
                Case 3
                    rbFakturierte.Checked = True
                Case 4
                    rbAufgaben.Checked = True
                Case 5
                    rbBudget.Checked = True
            End Select

            ' Flags are stored as 0/1 integers, and anything other than 1 means unchecked.
            If regLeistungen.GetValue("ohneBarauslagen") = 1 Then
                cbohneBar.Checked = True
            Else
                cbohneBar.Checked = False
            End If

            If regLeistungen.GetValue("ohneNV") = 1 Then
                cbohneNV.Checked = True
            Else
                cbohneNV.Checked = False
            End If

            Dim intDetailQuer As Short
            intDetailQuer = regLeistungen.GetValue("DetailQuer")
            If intDetailQuer = 1 Then
                cbDetailQuer.Checked = True
            Else
                cbDetailQuer.Checked = False
            End If

            ' Falls back to "pro" when the SortPro value has never been written.
            strSortPro = regLeistungen.GetValue("SortPro", "pro")
            regLeistungen.Close()
        Else
' Reached from the Else branch or by the error jump. Defaults: variant with amounts, all entries,
' neither exclusion checkbox, project code leading.
L0:
            rbmitBetr.Checked = True
            rbAlle.Checked = True
            cbohneBar.Checked = False
            cbohneNV.Checked = False
            strSortPro = "pro"
        End If
        'if there are no rapportjahr created the rapport jahr field will not be visible
        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
        Else
            lblRapZusatz.Visible = False
            txtRapZusatz.Visible = False
        End If
#End Region

        ' Each Populate call opens its own connection and preselects default items. The lower
        ' bounds start at the first item and the upper bounds at the last, except the service
        ' codes, which both start at the first code.
        PopulateVonProjekteCode()
        PopulateBisProjekteCode()
        PopulateMitarbeiter()
        PopulateLeistungen()
        PopulateAbteilungen()

#Region " labels according to mProjekteInit "
        lblVonPro.Text = "von " & gProjektBezeichnungEZ
        lblbPro.Text = "bis " & gProjektBezeichnungEZ
        lblVonProNr.Text = "von " & gProjektBezeichnungEW & "-Nr."
        lblBisProNr.Text = "bis " & gProjektBezeichnungEW & "-Nr."
#End Region

#Region " if Projektnummerfield is activate then change tabindex and initial value "
        ' With project numbers active, the number combos are shown at tab indexes 9/10. Otherwise
        ' they are hidden and moved out of the tab order, and sorting is forced to code because
        ' the number label can no longer be clicked.
        If gProjektNrAktiv Then
            cmbVonProNr.TabIndex = 9
            cmbBisProNr.TabIndex = 10
            lblVonProNr.Visible = True
            cmbVonProNr.Visible = True
            lblBisProNr.Visible = True
            cmbBisProNr.Visible = True

        Else
            cmbVonProNr.TabIndex = 109
            cmbBisProNr.TabIndex = 110
            lblVonProNr.Visible = False
            cmbVonProNr.Visible = False
            lblBisProNr.Visible = False
            cmbBisProNr.Visible = False
            strSortPro = "pro"
        End If
        ' The blue label marks the leading field. btnOK later tests lblVonProNr's colour to decide
        ' which project column to filter on.
        If strSortPro = "pronr" Then
            lblVonProNr.ForeColor = Color.Blue
        Else
            lblVonPro.ForeColor = Color.Blue
        End If
#End Region

        cmbVonLst.Focus()

    End Sub
#End Region

#Region "Form_Closeing"
    ''' <summary>
    ''' Writes the current selections to the registry key Load reads, using the same codes: Liste
    ''' 1/2, Leistungen 1–5, flags 0/1 and SortPro. A value left at 0 because no radio is checked
    ''' matches no Case in Load, so the designer default returns.
    ''' </summary>
    Private Sub frmAusRapLei_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim intKopf As Integer
        Dim intLeistungen As Integer

        If Me.rbOhneBetr.Checked = True Then
            intKopf = 1
        ElseIf Me.rbmitBetr.Checked = True Then
            intKopf = 2
        End If

        If Me.rbAlle.Checked = True Then
            intLeistungen = 1
        ElseIf Me.rbOffene.Checked = True Then
            intLeistungen = 2
        ElseIf Me.rbFakturierte.Checked = True Then
            intLeistungen = 3
        ElseIf Me.rbAufgaben.Checked = True Then
            intLeistungen = 4
        ElseIf Me.rbBudget.Checked = True Then
            intLeistungen = 5
        End If
        'Registry for the default Selection
        Dim regLeistungen As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\AuswertungenRapporteLeistungen", True)
        regLeistungen.SetValue("Liste", intKopf)
        regLeistungen.SetValue("Leistungen", intLeistungen)

        If Me.cbohneBar.Checked = True Then
            regLeistungen.SetValue("ohneBarauslagen", 1)
        Else
            regLeistungen.SetValue("ohneBarauslagen", 0)
        End If

        If Me.cbohneNV.Checked = True Then
            regLeistungen.SetValue("ohneNV", 1)
        Else
            regLeistungen.SetValue("ohneNV", 0)
        End If

        If Me.cbDetailQuer.Checked = True Then
            regLeistungen.SetValue("DetailQuer", 1)
        Else
            regLeistungen.SetValue("DetailQuer", 0)
        End If

        regLeistungen.SetValue("SortPro", strSortPro)
        regLeistungen.Close()

    End Sub
#End Region

#Region " Populate with values thats are in the database"
    ''' <summary>
    ''' Loads all projects of gFirma into DsVonProjekt1 with the designer's SqlDataAdapter1 and
    ''' binds both lower-bound combos to it. The first item of the leading combo, chosen by
    ''' strSortPro, is then selected, and the partner is set to the item with the same DataValue.
    ''' </summary>
    Sub PopulateVonProjekteCode()
        Try
            Dim displaySql As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            displaySql = displaySql & " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = IXRERA.myConnectionString
            ' The connection is opened for ExecuteReader and closed again before Fill. Fill opens
            ' and closes a closed connection by itself, so closing here keeps the reader from the
            ' previous call from blocking it.
            SqlConnection1.Open()
            SqlDataAdapter1.SelectCommand.CommandText = displaySql
            SqlDataAdapter1.SelectCommand.ExecuteReader()

            ' Clearing first keeps a repeated load from appending duplicate rows.
            DsVonProjekt1.Clear()
            SqlDataAdapter1.SelectCommand.Connection.Close()
            SqlDataAdapter1.Fill(DsVonProjekt1)

            'populate the dropdowns
            cmbVonPro.DataSource = DsVonProjekt1
            ' Both combos use the same DataSet, and the code links their items by DataValue rather
            ' than by position.
            cmbVonProNr.DataSource = DsVonProjekt1

            If cmbVonPro.Items.Count > 0 Then
                Dim intProId As Integer
                Dim i As Integer = 0

                ' Example: with "pronr", the first number item is selected. If its DataValue is
                ' 42, cmbVonPro is scanned until it reaches the item whose DataValue is 42, and
                ' that item is selected.
                If strSortPro = "pronr" Then
                    cmbVonProNr.SelectedIndex = 0
                    intProId = cmbVonProNr.SelectedItem.DataValue
                    Do Until cmbVonPro.Items(i).DataValue = intProId
                        i += 1
                    Loop
                    cmbVonPro.SelectedItem = cmbVonPro.Items(i)
                Else
                    cmbVonPro.SelectedIndex = 0
                    intProId = cmbVonPro.SelectedItem.DataValue
                    Do Until cmbVonProNr.Items(i).DataValue = intProId
                        i += 1
                    Loop
                    cmbVonProNr.SelectedItem = cmbVonProNr.Items(i)
                End If

            End If

        Catch ex As SqlException
            ' On a database error the shared connection is closed and the message is shown. The
            ' combos stay unbound.
            SqlConnection1.Close()
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors PopulateVonProjekteCode with SqlDataAdapter2 and DsBisProjekt1 but preselects the
    ''' last item, so the default project range covers every project. A SqlException just closes the
    ''' connection, without a message.
    ''' </summary>
    Sub PopulateBisProjekteCode()
        Try
            'Get all the data that will be showed to the user
            Dim displaySql As String = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
            displaySql = displaySql & " FirmaId= " & gFirma
            SqlConnection1.ConnectionString = IXRERA.myConnectionString
            SqlConnection1.Open()
            SqlDataAdapter2.SelectCommand.CommandText = displaySql
            SqlDataAdapter2.SelectCommand.ExecuteReader()

            DsBisProjekt1.Clear()
            SqlDataAdapter2.SelectCommand.Connection.Close()
            SqlDataAdapter2.Fill(DsBisProjekt1)

            'populate the dropdown
            cmbBisPro.DataSource = DsBisProjekt1
            cmbBisProNr.DataSource = DsBisProjekt1
            If cmbBisPro.Items.Count > 0 Then
                Dim intProId As Integer
                Dim i As Integer = 0
                If strSortPro = "pronr" Then
                    ' The leading upper combo starts at its last entry, and the partner is found
                    ' by DataValue as in the lower-bound version.
                    cmbBisProNr.SelectedIndex = (cmbBisProNr.Items.Count - 1)
                    intProId = cmbBisProNr.SelectedItem.DataValue
                    Do Until cmbBisPro.Items(i).DataValue = intProId
                        i += 1
                    Loop
                    cmbBisPro.SelectedItem = cmbBisPro.Items(i)
                Else
                    cmbBisPro.SelectedIndex = (cmbBisPro.Items.Count - 1)
                    intProId = cmbBisPro.SelectedItem.DataValue
                    Do Until cmbBisProNr.Items(i).DataValue = intProId
                        i += 1
                    Loop
                    cmbBisProNr.SelectedItem = cmbBisProNr.Items(i)
                End If
            End If
        Catch ex As SqlException
            SqlConnection1.Close()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Fills both service-code lists with "code - Bezeichnung" in ascending code order. btnOK_Click
    ''' reads the code back from the text before the separator.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim strItem As String
        Dim intCount As Integer = 0
        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlConnection
            Dim SelectCommand As New SqlCommand
            Dim myCommand As New SqlCommand

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            SelectCommand.Connection = myConnection
            SelectCommand.CommandText = SQLString
            ' The firm id is joined into the SQL text. Ascending code order is what lets the Leave
            ' handlers treat the first and last items as the lowest and highest codes.
            SQLString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
            SQLString = SQLString & " ORDER BY LeistungenCode asc"

            Dim myreader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = SQLString
                myreader = myCommand.ExecuteReader()

                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()
                While myreader.Read
                    If myreader.IsDBNull(0) = True Then
                        ' A NULL code is shown as "0000". btnOK reads it back as 0.
                        strItem = "0000" & " - "
                    Else
                        ' Example: code 1200 with text X gives "1200 - X". Split on spaces yields
                        ' "1200", which btnOK converts to the integer bound.
                        strItem = myreader.GetInt32(0) & " - "
                    End If
                    If Not myreader.IsDBNull(1) Then
                        strItem = strItem & myreader.GetString(1)
                    End If
                    If Not strItem.Trim.Length <= 0 Then
                        cmbVonLst.Items.Add(strItem)
                        cmbBisLst.Items.Add(strItem)
                        intCount += 1
                    End If
                End While
                myreader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try
            myConnection.Close()
            ' Both lists start on the first code, so the default service range is that single code
            ' until the user widens it.
            cmbVonLst.SelectedIndex = 0
            cmbBisLst.SelectedIndex = 0
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
    Private Sub PopulateAbteilungen()
        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand

            SQLString = "SELECT AbteilungName from mAbteilung where FirmaId = " & gFirma

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Dim myreader As SqlDataReader
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = SQLString
                myreader = myCommand.ExecuteReader()

                cmbAbteilung.Items.Clear()
                ' The leading empty entry lets the user choose no department. btnOK treats empty
                ' text as intAbteilung = 0 and adds no filter.
                cmbAbteilung.Items.Add("")
                While myreader.Read
                    If Not myreader.IsDBNull(0) Then
                        cmbAbteilung.Items.Add(myreader.GetString(0))
                    End If
                End While
                myreader.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Einlesen der Abteilungen :" & ex.Message)
            End Try
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub
#End Region

#Region " Fill Mitarbeiter Controls "
    ''' <summary>
    ''' Fills both staff combos with short codes in sorted order. When gEigeneDaten is set, only the
    ''' code equal to gKurzz (after trimming) is added, so both bounds can only be the user's own
    ''' code.
    ''' </summary>
    Private Sub PopulateMitarbeiter()
        If myDatabase = "MSSQL" Then

            Dim myConnection As New SqlConnection
            Dim myCommand As New SqlCommand
            Dim myreader As SqlDataReader

            SQLString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            SQLString = SQLString & " ORDER BY Kurzzeichen"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = SQLString
                myreader = myCommand.ExecuteReader()
                cmbVonMit.Items.Clear()
                cmbBisMit.Items.Clear()
                While myreader.Read()
                    'Only show the current user's data
                    If gEigeneDaten Then
                        If myreader.GetString(0).Trim = gKurzz Then
                            cmbVonMit.Items.Add(myreader.GetString(0))
                            cmbBisMit.Items.Add(myreader.GetString(0))
                        End If
                    Else
                        cmbVonMit.Items.Add(myreader.GetString(0))
                        cmbBisMit.Items.Add(myreader.GetString(0))
                    End If
                End While
                myreader.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            myConnection.Close()
        ElseIf myDatabase = "Pervasive" Then

        End If
        If cmbVonMit.Items.Count > 0 Then
            ' The lower staff bound starts on the first code.
            cmbVonMit.SelectedIndex = 0
        End If
        ' The upper bound starts on the last code; Count − 1 is −1 when the list is empty.
        cmbBisMit.SelectedIndex = cmbBisMit.Items.Count - 1
    End Sub
#End Region

#Region "Button OK & QUIT"
    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        ' Closing raises the Closing event, which saves the current selections.
        Close()
    End Sub

    ''' <summary>
    ''' Resolves each chosen range into a comma list of IDs on one open connection: staff, then
    ''' projects, then service codes. If any list is empty it stops with a message. Otherwise it
    ''' builds the main query, fills a DataSet, picks a report file and passes everything to
    ''' frmAusRapLeiRpt. strKriterien collects readable notes on every restriction for the report
    ''' header.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSqlBisPro As String
        Dim strTitel As String
        Dim strBericht As String
        Dim strKriterien As String
        Dim intBis As Integer
        Dim intVon As Integer
        Dim strKopf As String
        Dim intAbteilung As Integer
        Dim da As New SqlDataAdapter
        Dim ds As New DataSet
        Dim cnSelect As New SqlConnection
        cnSelect.ConnectionString = myConnectionString
        cnSelect.Open() 'open the connection for filter selections
        strKriterien = ""
        '----------------select the MitarbeiterIds for the intervall selected
        Dim sqlstring As String
        ' Both staff bounds are inclusive string comparisons on Kurzzeichen, passed as parameters.
        ' Example: AB to CD includes BX.
        sqlstring = "SELECT MitarbeiterId FROM mMitarbeiter "
        sqlstring = sqlstring & " WHERE Kurzzeichen >= @VonMit AND "
        sqlstring = sqlstring & " Kurzzeichen <= @BisMit"
        sqlstring = sqlstring & " AND FirmaId = @FirmaId"
        Dim selectCmd As New SqlCommand
        Dim reader As SqlDataReader
        Dim strGefMitId As String
        Try
            selectCmd.CommandText = sqlstring
            selectCmd.Connection = cnSelect
            selectCmd.CommandType = System.Data.CommandType.Text
            selectCmd.Parameters.AddWithValue("@VonMit", cmbVonMit.Text.Trim)
            selectCmd.Parameters.AddWithValue("@BisMit", cmbBisMit.Text.Trim)
            selectCmd.Parameters.AddWithValue("@FirmaId", gFirma)
            reader = selectCmd.ExecuteReader
            strGefMitId = ""
            Do While reader.Read()
                If Not reader.IsDBNull(0) Then
                    ' Each ID is followed by a comma, giving for example "3,7,12,".
                    strGefMitId = strGefMitId & reader.GetValue(0) & ","
                End If
            Loop
            ' Drops the trailing comma, so "3,7,12," becomes "3,7,12", ready for an IN list.
            If strGefMitId.Length > 0 Then strGefMitId = Microsoft.VisualBasic.Left(strGefMitId, strGefMitId.Length - 1)
            selectCmd.Dispose()
            reader.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Mitarbeiter: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            cnSelect.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        ' A note is added when the staff range is not the full default, meaning the first item as
        ' lower bound and the last as upper bound.
        If cmbVonMit.SelectedIndex <> 0 Or cmbBisMit.SelectedIndex <> cmbBisMit.Items.Count - 1 Then
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", Mitarbeiterauswahl eingeschränkt"
            Else
                strKriterien = strKriterien & "Auswahl: Mitarbeiterauswahl eingeschränkt"
            End If
        End If
        '------------------select all production-orders intervall selected-------------------
        Dim selectCmdProd As New SqlCommand
        Dim readerProd As SqlDataReader
        Dim strGefProId As String
        sqlstring = "SELECT ProjekteId FROM mProjekte "
        ' Filters on ProjekteNummer only when numbers are active, the number label is the blue
        ' (leading) one, and both number fields have text. In every other case it uses the
        ' ProjekteCode range from the code combos. Because the pairs are kept in step, both
        ' describe the same boundary projects.
        If gProjektNrAktiv = True And lblVonProNr.ForeColor = Color.Blue And cmbVonProNr.Text.Trim.Length > 0 _
        And cmbBisProNr.Text.Trim.Length > 0 Then

            sqlstring = sqlstring & " WHERE ProjekteNummer >= @VonPro AND "
            sqlstring = sqlstring & " ProjekteNummer <= @BisPro"
            selectCmdProd.Parameters.AddWithValue("@VonPro", cmbVonProNr.Text.Trim)
            selectCmdProd.Parameters.AddWithValue("@BisPro", cmbBisProNr.Text.Trim)
        Else
            sqlstring = sqlstring & " WHERE ProjekteCode >= @VonPro AND "
            sqlstring = sqlstring & " ProjekteCode <= @BisPro"
            selectCmdProd.Parameters.AddWithValue("@VonPro", cmbVonPro.Text.Trim)
            selectCmdProd.Parameters.AddWithValue("@BisPro", cmbBisPro.Text.Trim)
        End If
        sqlstring = sqlstring & " AND FirmaId = @FirmaId"
        selectCmdProd.Parameters.AddWithValue("@FirmaId", gFirma)
        Try
            selectCmdProd.CommandText = sqlstring
            selectCmdProd.Connection = cnSelect
            selectCmdProd.CommandType = System.Data.CommandType.Text
            readerProd = selectCmdProd.ExecuteReader
            strGefProId = ""
            Do While readerProd.Read()
                If Not readerProd.IsDBNull(0) Then
                    strGefProId = strGefProId & readerProd.GetInt32(0) & ","
                End If
            Loop
            If strGefProId.Length > 0 Then strGefProId = Microsoft.VisualBasic.Left(strGefProId, strGefProId.Length - 1)
            selectCmdProd.Dispose()
            readerProd.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Projekte: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            cnSelect.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        ' The note is based on the code combos' positions, even when the filter itself used
        ' project numbers.
        If cmbVonPro.SelectedIndex <> 0 Or cmbBisPro.SelectedIndex <> cmbBisPro.Items.Count - 1 Then
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", Projektauswahl eingeschränkt"
            Else
                strKriterien = strKriterien & "Auswahl: Projektauswahl eingeschränkt"
            End If
        End If
        '-------------------------select the LeistungenIds for the intervall selected--------------------------
        intVon = Microsoft.VisualBasic.Split(cmbVonLst.Text.Trim, " ")(0)
        intBis = Microsoft.VisualBasic.Split(cmbBisLst.Text.Trim, " ")(0)

        Dim readerLst As SqlDataReader
        Dim strGefLstId As String
        sqlstring = "SELECT LeistungenId FROM mLeistungen "
        ' The bounds are integers at this point, so they are written straight into the SQL text.
        ' The range is inclusive.
        sqlstring = sqlstring & " WHERE LeistungenCode >= " & intVon & " AND "
        sqlstring = sqlstring & " LeistungenCode <= " & intBis
        sqlstring = sqlstring & " AND FirmaId = " & gFirma
        Try
            selectCmd.CommandText = sqlstring
            selectCmd.Connection = cnSelect
            selectCmd.CommandType = System.Data.CommandType.Text
            readerLst = selectCmd.ExecuteReader
            strGefLstId = ""
            Do While readerLst.Read()
                If Not readerLst.IsDBNull(0) Then
                    strGefLstId = strGefLstId & readerLst.GetInt32(0) & ","
                End If
            Loop
            If strGefLstId.Length > 0 Then strGefLstId = Microsoft.VisualBasic.Left(strGefLstId, strGefLstId.Length - 1)
            selectCmd.Dispose()
            readerLst.Close()
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            cnSelect.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        '---------------------------------------------------------------------------------
        If cmbAbteilung.Text.Trim.Length > 0 Then
            ' AbteilungIdLesen maps the department name to a number. A positive result adds an
            ' AbteilungId filter to the main query.
            intAbteilung = AbteilungIdLesen(cmbAbteilung.Text.Trim)
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", Abteilung = " & cmbAbteilung.Text.Trim
            Else
                strKriterien = strKriterien & "Auswahl: Abteilung = " & cmbAbteilung.Text.Trim
            End If
        Else
            intAbteilung = 0
        End If
        ' If any ID list is empty, no report row can match, and an empty IN () would not be valid
        ' SQL, so the method stops here.
        If strGefMitId.Length = 0 Or strGefProId.Length = 0 Or strGefLstId.Length = 0 Then
            MsgBox("Keine Daten zu diesen Kriterien vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
            cnSelect.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Dim strSqlStr As String
        'select data to be showed in the reports
        strSqlStr = "SELECT mLeistungen.Bezeichnung, mLeistungen.LeistungenCode, mLeistungen.Einheit, " & _
            "mRapporte.RapporteNummer, mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.AnsatzBetrag, " & _
            "mRapporte.Jahr, mRapporte.Anzahl, mRapporte.Kommentar, mRapporte.FixSpesen, mRapporte.FakturenArt, " & _
            "mRapporte.WaehrungFaktor, mRapporte.LeistungenFaktor, mRapporte.ZeitIn, mRapporte.ZeitOut, " & _
            "mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.Limite, mProjekte.LimiteStd, " & _
            "mAdressen.Name, mAdressen.VorName, mMitarbeiter.Kurzzeichen, mRapporte.RapporteId, " & _
            "mRapporte.MitarbeiterId, "
        strSqlStr = strSqlStr & " mRapporte.ProAnzahl, mRapporte.Rabatt "
        strSqlStr = strSqlStr & "FROM  (((mRapporte INNER JOIN mMitarbeiter ON " & _
            "mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId) "
        strSqlStr = strSqlStr & "INNER JOIN mLeistungen ON mRapporte.LeistungenId = " & _
            "mLeistungen.LeistungenId) "
        strSqlStr = strSqlStr & "INNER JOIN mProjekte ON mRapporte.ProjekteId = " & _
            "mProjekte.ProjekteId) "
        strSqlStr = strSqlStr & "INNER JOIN mAdressen ON mMitarbeiter.AdressenId = " & _
            "mAdressen.AdressenId "
        'add selections
        strSqlStr = strSqlStr & "AND mRapporte.MitarbeiterId in (" & strGefMitId & ") "
        strSqlStr = strSqlStr & "AND mProjekte.ProjekteId in (" & strGefProId & ") "
        strSqlStr = strSqlStr & "AND mLeistungen.LeistungenID in (" & strGefLstId & ") "
        ' 0 means no department was chosen, so no department filter is added.
        If intAbteilung > 0 Then
            strSqlStr = strSqlStr & "AND mProjekte.AbteilungId in (" & intAbteilung & ") "
        End If
        ' @Jahr is added to the parameters further down under the same test, so the two conditions
        ' must stay identical.
        If txtRapZusatz.Text.Length > 0 Then
            strSqlStr = strSqlStr & " and mRapporte.Jahr = @Jahr"
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            Else
                strKriterien = strKriterien & "Auswahl: " & lblRapZusatz.Text & " = " & txtRapZusatz.Text
            End If
        End If

        ' Both dates are passed as parameters, which are added further down with the command.
        strSqlStr = strSqlStr & " and (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
        ' Each filter radio maps to a fixed set of FakturenArt values and a title suffix. If no
        ' radio is checked, the query falls back to the same values as rbAlle.
        If rbAlle.Checked Then
            strSqlStr = strSqlStr & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strTitel = " (Rapporte)"
        ElseIf rbOffene.Checked Then
            strSqlStr = strSqlStr & " and mRapporte.FakturenArt = '0'"
            strTitel = " (offene Leistungen Rapporte)"
        ElseIf rbFakturierte.Checked Then
            strSqlStr = strSqlStr & " and mRapporte.FakturenArt = '1'"
            strTitel = " (fakturierte Leistungen Rapporte)"
        ElseIf rbAufgaben.Checked Then
            strSqlStr = strSqlStr & " and mRapporte.FakturenArt = '8'"
            strTitel = " (Aufgaben)"
        ElseIf rbBudget.Checked Then
            strSqlStr = strSqlStr & " and mRapporte.FakturenArt = '9'"
            strTitel = " (Budget)"
        Else
            strSqlStr = strSqlStr & " and (mRapporte.FakturenArt = '0' or mRapporte.FakturenArt = '1')"
            strTitel = " (Rapporte)"
        End If
        If cbohneNV.Checked = True Then
            ' Keeps only service codes below 900000.
            strSqlStr = strSqlStr & "AND mLeistungen.LeistungenCode < 900000 "
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", nur verr. Leistungen"
            Else
                strKriterien = strKriterien & "Auswahl: Nur verr. Leistungen"
            End If
        End If
        If cbohneBar.Checked = True Then
            ' Drops service codes from 400000 to 599999 inclusive. Example: 450000 is removed,
            ' while 399999 and 600000 remain.
            strSqlStr = strSqlStr & "AND (mLeistungen.LeistungenCode < 400000 or mLeistungen.LeistungenCode > 599999)"
            If strKriterien.Length > 0 Then
                strKriterien = strKriterien & ", ohne Barauslagen"
            Else
                strKriterien = strKriterien & "Auswahl: Ohne Barauslagen"
            End If
        End If
        ' Rows are sorted by date, then staff short code, then service code.
        strSqlStr = strSqlStr & " Order By mRapporte.RapporteDatum, mMitarbeiter.Kurzzeichen, mLeistungen.LeistungenCode"

        'Open Datareader & Datascheck
        Dim selectCmdDS As New SqlCommand
        selectCmdDS.CommandText = strSqlStr
        selectCmdDS.Connection = cnSelect
        selectCmdDS.CommandType = System.Data.CommandType.Text
        ' Both date bounds are inclusive and are passed as typed date parameters rather than as
        ' text.
        selectCmdDS.Parameters.AddWithValue("@VonDat", CDate(dtpVonDat.Value))
        selectCmdDS.Parameters.AddWithValue("@BisDat", CDate(dtpBisDat.Value))
        If txtRapZusatz.Text.Length > 0 Then
            selectCmdDS.Parameters.AddWithValue("@Jahr", txtRapZusatz.Text.Trim)
        End If
        Try
            da.SelectCommand = selectCmdDS
            ' The filled table is the only one in ds, so ds.Tables(0) below refers to it.
            da.Fill(ds, "LeistungenActivityPrintRpt")
        Catch ex As Exception
            MsgBox("Fehler beim Einlesen der Rapporte :" & ex.Message, MsgBoxStyle.OkOnly, Nothing)
            cnSelect.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try
        ' The connection is closed again at the end of the method; calling Close on a closed
        ' SqlConnection is allowed.
        cnSelect.Close()

        ' The first header line is the firm name plus the variant suffix chosen above. strTitel is
        ' then reused for the second header line.
        strKopf = gFirmaName & strTitel
        strTitel = ""
        strBericht = ""
        ' The report file follows the variant: rap_ld1.rpt without amounts, and rap_ld2Q.rpt or
        ' rap_ld2.rpt with amounts depending on cbDetailQuer. If neither radio is checked,
        ' strBericht stays empty.
        If rbOhneBetr.Checked Then
            strBericht = GetAuswertung("rap_ld1.rpt")
            strTitel = "Auswertungen-Rapporte-Leistungen-" & rbOhneBetr.Text
        ElseIf rbmitBetr.Checked Then
            If cbDetailQuer.Checked Then
                strBericht = GetAuswertung("rap_ld2Q.rpt")
            Else
                strBericht = GetAuswertung("rap_ld2.rpt")
            End If
            strTitel = "Auswertungen-Rapporte-Leistungen-" & rbmitBetr.Text
        End If
        ' The date range for the third header line is formatted by the current culture.
        strSqlBisPro = "Zeitbereich: " & dtpVonDat.Value & " - " & dtpBisDat.Value
        ' An empty result ends here with a message and no report form.
        If ds.Tables(0).Rows.Count = 0 Then
            MsgBox("Keine Daten vorhanden!")
            Exit Sub
        Else

            Dim myForm As New frmAusRapLeiRpt
            myForm.Text = "Auswertung: " & strBericht
            myForm.DsAuswertung = ds
            ' Two known labels map to fixed short forms. Any other label is padded with five
            ' spaces and cut to five characters: "Projekt" becomes "Proje", and "Ab" becomes "Ab"
            ' followed by three spaces.
            If gRapportZusatz = "Kostenstelle" Then
                myForm.strZusatz = "KST"
            ElseIf gRapportZusatz = "Rapportjahr" Then
                myForm.strZusatz = "Jahr"
            Else
                myForm.strZusatz = Microsoft.VisualBasic.Mid(gRapportZusatz & "     ", 1, 5)
            End If
            If gRapportJahr = 0 Then
                ' intZusatz is 1 whenever gRapportJahr is non-zero, and 0 otherwise.
                myForm.intZusatz = 0
            Else
                myForm.intZusatz = 1
            End If
            myForm.strBericht = strBericht
            myForm.strZeile1 = strKopf
            myForm.strZeile2 = strTitel
            myForm.strZeile3 = strSqlBisPro
            myForm.strKriterien = strKriterien
            myForm.strWaehrung = gLeitWaehrung
            ' Both paths call Drucken and differ in bolDirekt. Only the non-direct path resets the
            ' cursor and shows the report form afterwards.
            If cbDirekt.Checked = True Then
                myForm.bolDirekt = True
                myForm.Drucken()
            Else
                myForm.bolDirekt = False
                myForm.Drucken()
                Cursor.Current = Cursors.Default
                myForm.Show()
            End If
        End If
        ' The adapter and command are disposed once the data has been handed to the report form.
        da.Dispose()
        selectCmdDS.Dispose()
        cnSelect.Close()
    End Sub
#End Region

End Class
