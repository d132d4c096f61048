''' <summary>
''' Shows one dMWST row for editing and writes the changes back. A caller sets intSuche and calls
''' DatenLesen, which fills the controls from the row with that MWSTCode and the current gFirma and
''' keeps the row's MWSTId in intMWSTId. The save button runs DatenUeberpruefung, then updates that
''' row by intMWSTId and reports success through DialogResult.OK. The remaining handlers shape
''' input: four date fields are edited in day, month and year segments chosen by caret position. The
''' Leave and click handlers share intLastField, which tells a first click into a field from a
''' repeated one.
''' </summary>
Public Class frmMWST

    Public intSuche As Integer

    ''' <summary>
    ''' Key of the row DatenLesen loaded. It stays 0 when no row matched or the key column was null,
    ''' and btnSpeichern_Click writes nothing unless it is above 0.
    ''' </summary>
    Private intMWSTId As Integer
    ''' <summary>
    ''' TabIndex of the field most recently left or clicked. A click handler treats a click as the
    ''' first one into its field only when this differs from that field's TabIndex. Because it
    ''' starts at 0, a field with TabIndex 0 gets no first-click selection until another field has
    ''' been left.
    ''' </summary>
    Private intLastField As Integer = 0

    Private Sub frmMWST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The status labels start empty, and nothing else in this file writes to them.
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

    End Sub

    ''' <summary>
    ''' Runs whenever the form closes, including after the save path. Any date control whose Value
    ''' fails IsDate is set to gBeginnGeschaeftsJahr, for all four fields alike; the Bis Leave
    ''' handlers use Date.Today instead. Closing is never cancelled here.
    ''' </summary>
    Private Sub frmMWST_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
        End If

        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = gBeginnGeschaeftsJahr
        End If

        If IsDate(dtpVonDat2.Value) = False Then
            dtpVonDat2.Value = gBeginnGeschaeftsJahr
        End If

        If IsDate(dtpBisDat2.Value) = False Then
            dtpBisDat2.Value = gBeginnGeschaeftsJahr
        End If

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Setting DialogResult on a modally shown form closes it, and Cancel tells the caller that
        ' nothing was saved.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Loads the matching row into the controls and remembers its MWSTId. Only the "MSSQL" branch
    ''' exists, so any other myDatabase value leaves every control unchanged. Errors while reading
    ''' rows are shown in a message box, but errors while opening the connection or running the
    ''' query are raised to the caller.
    ''' </summary>
    Public Sub DatenLesen()

        Dim strSQL As String = ""
        Dim msconSearch As SqlClient.SqlConnection
        Dim mscomSearch As SqlClient.SqlCommand
        Dim msdrSearch As SqlClient.SqlDataReader

        ' The loop reads columns by ordinal, so their order here must match indexes 0 to 11.
        strSQL = "SELECT MWSTId, MWSTCode, Bezeichnung, Satz, InklExkl, ExportCode, Satz2, VonDatumSatz, " & _
                        " BisDatumSatz, VonDatumSatz2, BisDatumSatz2, ExportCode2 " & _
                            " FROM dMWST WHERE MWSTCode = @MWSTCode AND FirmaId = @FirmaId"

        Select Case myDatabase
            Case "MSSQL"

                msconSearch = New SqlClient.SqlConnection
                msconSearch.ConnectionString = myConnectionString
                msconSearch.Open()

                mscomSearch = New SqlClient.SqlCommand
                mscomSearch.Connection = msconSearch
                mscomSearch.CommandText = strSQL
                ' intSuche is bound as an Integer, so MWSTCode is compared as a number.
                mscomSearch.Parameters.AddWithValue("@MWSTCode", intSuche)
                mscomSearch.Parameters.AddWithValue("@FirmaId", gFirma)
                msdrSearch = mscomSearch.ExecuteReader

                Try

                    ' Each row overwrites the controls, so with several matches the last row read
                    ' wins. With no match, the controls and intMWSTId keep their previous values.
                    Do While msdrSearch.Read()

                        If msdrSearch.IsDBNull(0) = True Then
                            intMWSTId = 0
                        Else
                            intMWSTId = msdrSearch.GetInt32(0)
                        End If
                        If msdrSearch.IsDBNull(1) = True Then
                            txtMWSTCode.Text = "0"
                        Else
                            ' Implicit conversion turns the Int32 into text.
                            txtMWSTCode.Text = msdrSearch.GetInt32(1)
                        End If
                        If msdrSearch.IsDBNull(2) = True Then
                            txtBezeichnung.Text = ""
                        Else
                            txtBezeichnung.Text = msdrSearch.GetString(2)
                        End If
                        If msdrSearch.IsDBNull(3) = True Then
                            uneSatz.Value = 0
                        Else
                            ' GetValue passes the column's own type straight to the editor's
                            ' Value, so Satz is not forced to a particular numeric type here.
                            uneSatz.Value = msdrSearch.GetValue(3)
                        End If
                        If msdrSearch.IsDBNull(4) = True Then
                            txtInklExkl.Text = ""
                        Else
                            txtInklExkl.Text = msdrSearch.GetString(4)
                        End If
                        If msdrSearch.IsDBNull(5) = True Then
                            txtExportCode.Text = ""
                        Else
                            txtExportCode.Text = msdrSearch.GetString(5)
                        End If
                        If msdrSearch.IsDBNull(6) = True Then
                            uneSatz2.Value = 0
                        Else
                            uneSatz2.Value = msdrSearch.GetValue(6)
                        End If
                        If msdrSearch.IsDBNull(7) = True Then
                            ' The null fallbacks for the four dates are string literals. They are
                            ' converted to dates under the current culture, so the result depends
                            ' on that culture's date order.
                            dtpVonDat.Value = "01.01.2000"
                        Else
                            dtpVonDat.Value = msdrSearch.GetDateTime(7)
                        End If
                        If msdrSearch.IsDBNull(8) = True Then
                            dtpBisDat.Value = "31.12.2007"
                        Else
                            dtpBisDat.Value = msdrSearch.GetDateTime(8)
                        End If
                        If msdrSearch.IsDBNull(9) = True Then
                            dtpVonDat2.Value = "01.01.2008"
                        Else
                            dtpVonDat2.Value = msdrSearch.GetDateTime(9)
                        End If
                        If msdrSearch.IsDBNull(10) = True Then
                            dtpBisDat2.Value = "31.12.2010"
                        Else
                            dtpBisDat2.Value = msdrSearch.GetDateTime(10)
                        End If
                        If msdrSearch.IsDBNull(11) = True Then
                            txtExportCode2.Text = ""
                        Else
                            txtExportCode2.Text = msdrSearch.GetString(11)
                        End If

                    Loop

                    msdrSearch.Close()

                Catch exc As Exception

                    ' Read errors are only reported, and the controls keep whatever values were
                    ' filled before the failing row or column.
                    MsgBox(exc.Message)

                Finally

                    ' The Finally block closes the reader and the connection on both the normal
                    ' and the error path.
                    msdrSearch.Close()
                    msconSearch.Close()

                End Try

        End Select

    End Sub

    Private Function DatenUeberpruefung() As Boolean

        Dim boolReturn As Boolean = True

        If txtMWSTCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code für MWST erfassen!", MsgBoxStyle.Critical)
            txtMWSTCode.Focus()
            boolReturn = False
        ElseIf txtBezeichnung.Text.Trim.Length = 0 Then
            MsgBox("Bitte Bezeichnung für MWST Code erfassen!", MsgBoxStyle.Critical)
            txtBezeichnung.Focus()
            boolReturn = False
        ElseIf txtInklExkl.Text.Trim <> "" And txtInklExkl.Text.Trim <> "I" And txtInklExkl.Text.Trim <> "E" Then
            MsgBox("Eingabe bei Inkl./Exkl. MWST nicht zugelassen!", MsgBoxStyle.Critical)
            txtInklExkl.Focus()
            boolReturn = False
        End If

        Return boolReturn

    End Function

    ''' <summary>
    ''' Validates the input, then updates the loaded row by intMWSTId with the field values, gUserId
    ''' and the time taken at the start. Whenever validation passes, the form closes afterwards
    ''' whether or not anything was written, and only a successful UPDATE sets DialogResult.OK. If
    ''' validation fails, the form stays open with focus on the failing field.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        Windows.Forms.Cursor.Current = Cursors.AppStarting

        Dim strSQL As String
        ' The time is taken once, before validation, and turned into a string in the current
        ' culture. That string, read back as a date, is what UpdatedDate receives.
        Dim strTimeNow As String = Date.Now

        If DatenUeberpruefung() = True Then

            ' intMWSTId is above 0 only when DatenLesen found a row with a positive key. Otherwise
            ' nothing can be updated, and the Else branch reports an error.
            If intMWSTId > 0 Then

                ' For any myDatabase value other than "MSSQL" nothing is written, yet the form
                ' still closes below without a message.
                Select Case myDatabase
                    Case "MSSQL"

                        Dim msconUpdate As New SqlClient.SqlConnection
                        Dim mscomUpdate As New SqlClient.SqlCommand
                        Dim mscomDMS As New SqlClient.SqlCommand

                        msconUpdate.ConnectionString = myConnectionString
                        msconUpdate.Open()

                        ' MWSTCode and FirmaId are not in the SET list, so the row keeps its code
                        ' and company, and only the listed columns change.
                        strSQL = "UPDATE dMWST Set Bezeichnung = @Bezeichnung,"

                        strSQL = strSQL & " Satz = @Satz,"
                        strSQL = strSQL & " Satz2 = @Satz2,"
                        strSQL = strSQL & " VonDatumSatz = @VonDatumSatz,"
                        strSQL = strSQL & " BisDatumSatz = @BisDatumSatz,"
                        strSQL = strSQL & " VonDatumSatz2 = @VonDatumSatz2,"
                        strSQL = strSQL & " BisDatumSatz2 = @BisDatumSatz2,"
                        strSQL = strSQL & " InklExkl = @InklExkl,"
                        strSQL = strSQL & " ExportCode = @ExportCode,"
                        strSQL = strSQL & " ExportCode2 = @ExportCode2,"
                        strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
                        strSQL = strSQL & " UpdatedDate = @UpdatedDate"
                        strSQL = strSQL & " Where MWSTId = @MWSTId"

                        Try

                            mscomUpdate.Connection = msconUpdate
                            mscomUpdate.CommandText = strSQL
                            mscomUpdate.Parameters.AddWithValue("@Bezeichnung", txtBezeichnung.Text)
                            mscomUpdate.Parameters.AddWithValue("@Satz", uneSatz.Value)
                            mscomUpdate.Parameters.AddWithValue("@Satz2", uneSatz2.Value)
                            ' The date controls' Value objects are passed as they are, and
                            ' AddWithValue infers each parameter's type from its value.
                            mscomUpdate.Parameters.AddWithValue("@VonDatumSatz", dtpVonDat.Value)
                            mscomUpdate.Parameters.AddWithValue("@BisDatumSatz", dtpBisDat.Value)
                            mscomUpdate.Parameters.AddWithValue("@VonDatumSatz2", dtpVonDat2.Value)
                            mscomUpdate.Parameters.AddWithValue("@BisDatumSatz2", dtpBisDat2.Value)
                            mscomUpdate.Parameters.AddWithValue("@InklExkl", txtInklExkl.Text)
                            mscomUpdate.Parameters.AddWithValue("@ExportCode", txtExportCode.Text)
                            mscomUpdate.Parameters.AddWithValue("@ExportCode2", txtExportCode2.Text)
                            mscomUpdate.Parameters.AddWithValue("@UpdatedBy", gUserId)
                            ' CDate reads the string back under the same culture. The default
                            ' string form of a date has no fraction of a second, so the stored
                            ' time is Date.Now at the click with that fraction dropped.
                            mscomUpdate.Parameters.AddWithValue("@UpdatedDate", CDate(strTimeNow))
                            mscomUpdate.Parameters.AddWithValue("@MWSTId", intMWSTId)
                            ' The affected row count is not used, so an id that matches no row
                            ' still leads to DialogResult.OK.
                            mscomUpdate.ExecuteNonQuery()

                            DialogResult = DialogResult.OK

                        Catch exc As Exception

                            ' On failure the message is shown, DialogResult is not set to OK, and
                            ' the form still closes below.
                            MsgBox(exc.Message)

                        End Try

                        ' The connection is closed after the Try block, so it is closed both on
                        ' success and after a caught exception.
                        msconUpdate.Close()

                        Me.Close()

                End Select
            Else
                ' Reached when no row was loaded, meaning intMWSTId is 0. The form then closes
                ' right after this message.
                MsgBox("Fehler beim Speichern der Änderungen!", MsgBoxStyle.Critical)
            End If

            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' F1 on this form opens the topic named after the form in HilfeDatei, with mdiNORRATIA as the
    ''' parent. For example, a form named frmMWST opens frmMWST.htm.
    ''' </summary>
    Private Sub Hilfe(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested

        Dim strHilfeStichwort As String
        strHilfeStichwort = Me.Name & ".htm"
        Help.ShowHelp(mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, strHilfeStichwort)

    End Sub

    ''' <summary>
    ''' Selects the whole text as soon as one of these editors enters edit mode, so typing replaces
    ''' the value. sender is late-bound, so every handled control must expose SelectionStart,
    ''' SelectionLength and Text.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBezeichnung.AfterEnterEditMode, txtExportCode.AfterEnterEditMode, txtInklExkl.AfterEnterEditMode, txtMWSTCode.AfterEnterEditMode, uneSatz.AfterEnterEditMode, uneSatz2.AfterEnterEditMode, txtExportCode2.AfterEnterEditMode

        sender.SelectionStart = 0
        sender.SelectionLength = sender.Text.Length

    End Sub

    ''' <summary>
    ''' Clicks in the two rate editors go through TextMarkieren, so only the first click after
    ''' arriving selects everything and later clicks can place the caret.
    ''' </summary>
    Private Sub Betrag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneSatz.MouseClick, uneSatz2.MouseClick

        Call TextMarkieren(sender)

    End Sub

    ''' <summary>
    ''' Selects the editor's whole text on the first click after focus came from another field, as
    ''' judged by intLastField. It then records this field's TabIndex, so further clicks leave the
    ''' selection alone. Senders that are not an UltraNumericEditor are only recorded. For example,
    ''' leaving txtBezeichnung sets intLastField to its TabIndex; clicking uneSatz then selects all
    ''' digits, and a second click in uneSatz does nothing here.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)

        If intLastField <> sender.tabindex Then

            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim UltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor = CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                With UltraNumericEditor
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            End If

            intLastField = sender.tabindex
        End If

    End Sub

#Region "GetFocus / LostFocus und KeyDown Ereignisse von allen Datumsfeldern"

    ''' <summary>
    ''' Entering a date field always selects the day segment, characters 0 and 1. The KeyUp and
    ''' MouseClick handlers assume the text is laid out as two day digits, a separator, two month
    ''' digits, a separator and four year digits, so the segments start at 0, 3 and 6.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid value is replaced by gBeginnGeschaeftsJahr, and focus is pulled back with a beep,
    ''' so the user cannot leave with a non-date. intLastField is set to this field, so a later
    ''' click straight back into it skips the segment snapping in dtpVonDat_MouseClick.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Runs after a key is released and moves the selection by caret position. Left at position 0
    ''' wraps to the year segment, Right at position 10 (after the year) wraps back to the day, and
    ''' Right landing on 3 or 6 selects that whole segment. For other keys, typing moves the caret:
    ''' after two day digits it sits at 2 and the month is selected next, and at 5 the year is
    ''' selected next.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp

        If e.KeyCode = Keys.Left Then
            Select Case dtpVonDat.SelectionStart
                Case Is = 0
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 10
                    Exit Sub
            End Select
        ElseIf e.KeyCode = Keys.Right Then
            Select Case dtpVonDat.SelectionStart
                Case Is = 10
                    dtpVonDat.SelectionStart = 0
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                Case Is = 3
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                Case Is = 6
                    dtpVonDat.SelectionLength = 4
                    Exit Sub
            End Select
        Else
            Select Case dtpVonDat.SelectionStart
                Case Is = 0
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                Case Is = 2
                    ' Mid is 1-based, so position 1 is the first day digit. If that character is
                    ' not a digit, the caret stays where it is.
                    If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                        dtpVonDat.SelectionStart = 3
                        dtpVonDat.SelectionLength = 2
                        Exit Sub
                    End If
                Case Is = 3
                    dtpVonDat.SelectionLength = 2
                    Exit Sub
                Case Is = 5
                    ' Mid position 4 is the first month digit, which must be numeric before the
                    ' selection jumps to the year.
                    If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                        dtpVonDat.SelectionStart = 6
                        dtpVonDat.SelectionLength = 4
                        Exit Sub
                    End If
                Case Is = 6
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Maps the click position to a segment: 0 to 2 select the day, 3 and 4 the month, and 5 or
    ''' more the year. Position 2 is caught by the first Case, so the 2 in the second Case never
    ''' applies. Clicks are ignored while intLastField already equals this field's TabIndex, so only
    ''' the first click after coming from another field snaps to a segment.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        If intLastField = dtpVonDat.TabIndex Then Exit Sub
        Select Case dtpVonDat.SelectionStart
            Case 0, 1, 2
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            Case 2, 3, 4
                dtpVonDat.SelectionStart = 3
                dtpVonDat.SelectionLength = 2
            Case Is >= 5
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
        End Select

        intLastField = dtpVonDat.TabIndex

    End Sub

    ''' <summary>
    ''' The Bis field gets the same day-first selection on entry as dtpVonDat.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Unlike the Von fields, an invalid Bis value falls back to Date.Today rather than
    ''' gBeginnGeschaeftsJahr. Focus is pulled back with a beep in the same way.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Applies the same caret and wrap rules as dtpVonDat_KeyUp to dtpBisDat.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp

        If e.KeyCode = Keys.Left Then
            Select Case dtpBisDat.SelectionStart
                Case Is = 0
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 10
                    Exit Sub
            End Select
        ElseIf e.KeyCode = Keys.Right Then
            Select Case dtpBisDat.SelectionStart
                Case Is = 10
                    dtpBisDat.SelectionStart = 0
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                Case Is = 3
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                Case Is = 6
                    dtpBisDat.SelectionLength = 4
                    Exit Sub
            End Select
        Else
            Select Case dtpBisDat.SelectionStart
                Case Is = 0
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                Case Is = 2
                    If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                        dtpBisDat.SelectionStart = 3
                        dtpBisDat.SelectionLength = 2
                        Exit Sub
                    End If
                Case Is = 3
                    dtpBisDat.SelectionLength = 2
                    Exit Sub
                Case Is = 5
                    If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                        dtpBisDat.SelectionStart = 6
                        dtpBisDat.SelectionLength = 4
                        Exit Sub
                    End If
                Case Is = 6
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uses the same segment mapping and first-click test as dtpVonDat_MouseClick.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField = dtpBisDat.TabIndex Then Exit Sub
        Select Case dtpBisDat.SelectionStart
            Case 0, 1, 2
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            Case 2, 3, 4
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            Case Is >= 5
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
        End Select

        intLastField = dtpBisDat.TabIndex

    End Sub

    ''' <summary>
    ''' The second date range starts with the day segment selected, like the first.
    ''' </summary>
    Private Sub dtpVonDat2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat2.Enter
        dtpVonDat2.SelectionStart = 0
        dtpVonDat2.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid value falls back to gBeginnGeschaeftsJahr, matching dtpVonDat.
    ''' </summary>
    Private Sub dtpVonDat2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat2.Leave
        If IsDate(dtpVonDat2.Value) = False Then
            dtpVonDat2.Value = gBeginnGeschaeftsJahr
            dtpVonDat2.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Applies the same caret and wrap rules as dtpVonDat_KeyUp to dtpVonDat2.
    ''' </summary>
    Private Sub dtpVonDat2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat2.KeyUp

        If e.KeyCode = Keys.Left Then
            Select Case dtpVonDat2.SelectionStart
                Case Is = 0
                    dtpVonDat2.SelectionStart = 6
                    dtpVonDat2.SelectionLength = 10
                    Exit Sub
            End Select
        ElseIf e.KeyCode = Keys.Right Then
            Select Case dtpVonDat2.SelectionStart
                Case Is = 10
                    dtpVonDat2.SelectionStart = 0
                    dtpVonDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 3
                    dtpVonDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 6
                    dtpVonDat2.SelectionLength = 4
                    Exit Sub
            End Select
        Else
            Select Case dtpVonDat2.SelectionStart
                Case Is = 0
                    dtpVonDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 2
                    If IsNumeric(Mid(dtpVonDat2.Text, 1, 1)) Then
                        dtpVonDat2.SelectionStart = 3
                        dtpVonDat2.SelectionLength = 2
                        Exit Sub
                    End If
                Case Is = 3
                    dtpVonDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 5
                    If IsNumeric(Mid(dtpVonDat2.Text, 4, 1)) Then
                        dtpVonDat2.SelectionStart = 6
                        dtpVonDat2.SelectionLength = 4
                        Exit Sub
                    End If
                Case Is = 6
                    dtpVonDat2.SelectionStart = 6
                    dtpVonDat2.SelectionLength = 4
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uses the same segment mapping and first-click test as dtpVonDat_MouseClick.
    ''' </summary>
    Private Sub dtpVonDat2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat2.MouseClick
        If intLastField = dtpVonDat2.TabIndex Then Exit Sub
        Select Case dtpVonDat2.SelectionStart
            Case 0, 1, 2
                dtpVonDat2.SelectionStart = 0
                dtpVonDat2.SelectionLength = 2
            Case 2, 3, 4
                dtpVonDat2.SelectionStart = 3
                dtpVonDat2.SelectionLength = 2
            Case Is >= 5
                dtpVonDat2.SelectionStart = 6
                dtpVonDat2.SelectionLength = 4
        End Select

        intLastField = dtpVonDat2.TabIndex

    End Sub

    ''' <summary>
    ''' The day segment is selected on entry, as in the other date fields.
    ''' </summary>
    Private Sub dtpBisDat2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat2.Enter
        dtpBisDat2.SelectionStart = 0
        dtpBisDat2.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Like dtpBisDat, an invalid value falls back to Date.Today.
    ''' </summary>
    Private Sub dtpBisDat2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat2.Leave
        If IsDate(dtpBisDat2.Value) = False Then
            dtpBisDat2.Value = Date.Today
            dtpBisDat2.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Applies the same caret and wrap rules as dtpVonDat_KeyUp to dtpBisDat2.
    ''' </summary>
    Private Sub dtpBisDat2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat2.KeyUp

        If e.KeyCode = Keys.Left Then
            Select Case dtpBisDat2.SelectionStart
                Case Is = 0
                    dtpBisDat2.SelectionStart = 6
                    dtpBisDat2.SelectionLength = 10
                    Exit Sub
            End Select
        ElseIf e.KeyCode = Keys.Right Then
            Select Case dtpBisDat2.SelectionStart
                Case Is = 10
                    dtpBisDat2.SelectionStart = 0
                    dtpBisDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 3
                    dtpBisDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 6
                    dtpBisDat2.SelectionLength = 4
                    Exit Sub
            End Select
        Else
            Select Case dtpBisDat2.SelectionStart
                Case Is = 0
                    dtpBisDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 2
                    If IsNumeric(Mid(dtpBisDat2.Text, 1, 1)) Then
                        dtpBisDat2.SelectionStart = 3
                        dtpBisDat2.SelectionLength = 2
                        Exit Sub
                    End If
                Case Is = 3
                    dtpBisDat2.SelectionLength = 2
                    Exit Sub
                Case Is = 5
                    If IsNumeric(Mid(dtpBisDat2.Text, 4, 1)) Then
                        dtpBisDat2.SelectionStart = 6
                        dtpBisDat2.SelectionLength = 4
                        Exit Sub
                    End If
                Case Is = 6
                    dtpBisDat2.SelectionStart = 6
                    dtpBisDat2.SelectionLength = 4
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Uses the same segment mapping and first-click test as dtpVonDat_MouseClick.
    ''' </summary>
    Private Sub dtpBisDat2_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat2.MouseClick
        If intLastField = dtpBisDat2.TabIndex Then Exit Sub
        Select Case dtpBisDat2.SelectionStart
            Case 0, 1, 2
                dtpBisDat2.SelectionStart = 0
                dtpBisDat2.SelectionLength = 2
            Case 2, 3, 4
                dtpBisDat2.SelectionStart = 3
                dtpBisDat2.SelectionLength = 2
            Case Is >= 5
                dtpBisDat2.SelectionStart = 6
                dtpBisDat2.SelectionLength = 4
        End Select

        intLastField = dtpBisDat2.TabIndex

    End Sub

#End Region

#Region "GetFocus / LostFocus und KeyDown Ereignisse von allen Textfeldern"

    ''' <summary>
    ''' Records the TabIndex of the text field being left, so a following click in a rate editor or
    ''' date field counts as a first click there. The late-bound sender.tabindex resolves to
    ''' TabIndex because Visual Basic member lookup ignores case.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExportCode.Leave, txtExportCode2.Leave, txtBezeichnung.Leave, txtInklExkl.Leave, txtMWSTCode.Leave

        intLastField = sender.tabindex

    End Sub

#End Region

End Class
