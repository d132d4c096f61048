' Part of frmRapporteUebersicht that reads a quantity for a text-template code from SQL Server and
' handles focus, key and mouse events so that input fields select the right text when the user
' enters them. The date pickers dtpRapDat, dtpVonDat and dtpBisDat are treated as three segments:
' day at position 0 (length 2), month at 3 (length 2) and year at 6 (length 4). Enter, KeyUp and
' MouseClick move the selection between these segments. The shared field intLastField holds the
' tab index of the field handled last; the handlers compare against it so that the whole text is
' selected only once and later clicks keep the caret. For dtpRapDat, bolStart and bolChange decide
' whether leaving or changing the date refreshes the day balance.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the Anzahl column of mTextkonserven for the trimmed code. A blank code returns 0
    ''' without a query, and so does any myDatabase value other than "MSSQL". Exceptions from Open
    ''' are not caught here and reach the caller.
    ''' </summary>
    Public Function funkAnzahl(ByVal strLstCode As String) As Double
        Dim dblAnzahl As Double = 0
        If strLstCode.Trim.Length > 0 Then
            'aktuellen Datensatz Lesen -----------------------------------------
            Dim strSelect As String
            strSelect = "SELECT TextKonservenId, Code, Anzahl FROM mTextkonserven WHERE "
            strSelect = strSelect & " Code = @Code "

            If myDatabase = "MSSQL" Then
                Dim myConnection As New SqlClient.SqlConnection
                Dim mycommand As New SqlClient.SqlCommand
                Dim myreader As SqlClient.SqlDataReader
                myConnection.ConnectionString = myConnectionString
                myConnection.Open()
                Try
                    mycommand.Connection = myConnection
                    mycommand.CommandText = strSelect
                    ' The trimmed code is bound as the @Code parameter rather than joined into the
                    ' SQL text, and it matches the emptiness test above.
                    mycommand.Parameters.AddWithValue("@Code", strLstCode.Trim)
                    myreader = mycommand.ExecuteReader()
                    Do While myreader.Read()
                        ' Index 2 is Anzahl in the select list. A NULL keeps the value read before
                        ' it, and when several rows share the code, the last row read wins.
                        If Not myreader.IsDBNull(2) Then dblAnzahl = myreader.GetDouble(2)
                    Loop
                    myreader.Close()
                    mycommand.Dispose()
                Catch myex As System.Exception
                    ' After a read error the user sees a message box, and the function returns
                    ' whatever value was read before the failure, usually 0.
                    MsgBox("Fehler beim Lesen der Anzahl aus der Textkonserve: " & myex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                ' Sits outside the Try, so the connection is closed and disposed whether or not
                ' the read failed.
                myConnection.Close()
                myConnection.Dispose()

            ElseIf myDatabase = "Pervasive" Then
            End If
        End If
        Return dblAnzahl
    End Function


#Region "RTF-Period Felder zum Eingeben vorbereiten"

    'Gets the highlighted when mouse enter control
    Private Sub uneRapNr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr.Enter
        ' sender is late-bound, so SelectAll is resolved on the control at run time.
        sender.selectall()
    End Sub
    Private Sub uneRapNr1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapNr1.Enter
        sender.selectall()
    End Sub


    ''' <summary>
    ''' Selects the day segment whenever focus enters the picker.
    ''' </summary>
    Private Sub dtpRapDat_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRapDat.Enter
        dtpRapDat.SelectionStart = 0
        dtpRapDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' KeyUp runs after the key has been processed, so SelectionStart is the caret position after
    ''' typing or moving.
    ''' </summary>
    Private Sub dtpRapDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpRapDat.KeyUp
        If e.KeyCode = Keys.Left Then
            'Wenn Links in Zell 1 (Tag), dann nach Rechts in letzte Zell (Jahr)
            If dtpRapDat.SelectionStart = 0 Then
                ' Left from the day segment wraps around to the year segment.
                dtpRapDat.SelectionStart = 6
                dtpRapDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpRapDat.SelectionStart = 10 Then  'Zel 3 Jahr
                ' Right from the end of the year (position 10) wraps around to the day segment.
                dtpRapDat.SelectionStart = 0
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 3 Then  'Zel 2 (Monat)
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 6 Then  'Zel 3 (Jahr)
                dtpRapDat.SelectionLength = 4
            End If
        Else
            'Wenn in Zell 1, dann 
            If dtpRapDat.SelectionStart = 0 Then
                dtpRapDat.SelectionLength = 2
                'wenn in Zell 2 und Zell 1 ist number, dann in Zell 2 (Monat)
            ElseIf dtpRapDat.SelectionStart = 2 Then
                ' Mid is 1-based, so this tests the first day digit. For example, typing "1" then
                ' "5" leaves the caret at 2, "1" is numeric, and the month segment (3, length 2)
                ' is selected.
                If IsNumeric(Mid(dtpRapDat.Text, 1, 1)) Then
                    dtpRapDat.SelectionStart = 3
                    dtpRapDat.SelectionLength = 2
                End If
            ElseIf dtpRapDat.SelectionStart = 3 Then 'zell 2
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 5 Then 'zell 2
                'wenn in Zell 3 (Jahr) und Zell 2 number, dann in Zell 3
                If IsNumeric(Mid(dtpRapDat.Text, 4, 1)) Then
                    dtpRapDat.SelectionStart = 6
                    dtpRapDat.SelectionLength = 4
                End If
            ElseIf dtpRapDat.SelectionStart = 6 Then
                dtpRapDat.SelectionStart = 6
                dtpRapDat.SelectionLength = 4
            End If

        End If
    End Sub

    'Gets the highlighted when mouse is over the control
    Private Sub dtpRapDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpRapDat.MouseClick
        ' The snap runs only when intLastField is not 3. A snapping click sets intLastField to 3,
        ' so the next click leaves the caret where it was placed until another handler changes
        ' intLastField.
        If intLastField = 3 Then
        Else
            ' Snaps to the segment around the click. Position 4 gives the month (3, length 2), and
            ' position 7 gives the year (6, length 4). Position 2 is caught by this first branch
            ' and selects the day.
            If dtpRapDat.SelectionStart = 0 Or dtpRapDat.SelectionStart = 1 Or dtpRapDat.SelectionStart = 2 Then
                dtpRapDat.SelectionStart = 0
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 2 Or dtpRapDat.SelectionStart = 3 Or dtpRapDat.SelectionStart = 4 Then
                dtpRapDat.SelectionStart = 3
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart >= 5 Then
                dtpRapDat.SelectionStart = 6
                dtpRapDat.SelectionLength = 4
            End If
            intLastField = 3
        End If
    End Sub

    Private Sub dtpRapDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Leave
        ' Runs only outside form start-up and when bolChange is set. If reading Value throws,
        ' dtpTag falls back to gdtpLeer.
        If bolStart = False And bolChange = True Then
            Try
                'a) wieder aus dem Zeitfeld oder Textfeld aufs DateTimeFeld wechseln
                If Not IsNothing(dtpRapDat.Value) Then
                    dtpTag = dtpRapDat.Value
                Else
                    dtpTag = gdtpLeer
                End If
            Catch ex As Exception
                dtpTag = gdtpLeer
            End Try

            ' Only a date later than gdtpLeer refreshes the day balance and the weekday label.
            If dtpTag > gdtpLeer Then
                AnzeigeTagessaldo()
                lblTag.Text = WochenTag(dtpTag.DayOfWeek)
            End If
        End If
        ' Records this field as the last one handled, for the intLastField comparisons in the
        ' other handlers.
        intLastField = sender.tabindex
    End Sub

    Private Sub dtpRapDat_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpRapDat.ValueChanged
        ' Same logic as the Leave handler, but it also calls SeiteGeaendert, so each accepted
        ' value change flags the page.
        If bolStart = False And bolChange = True Then
            Try
                'a) wieder aus dem Zeitfeld oder Textfeld aufs DateTimeFeld wechseln
                If Not IsNothing(dtpRapDat.Value) Then
                    dtpTag = dtpRapDat.Value
                Else
                    dtpTag = gdtpLeer
                End If
            Catch ex As Exception
                dtpTag = gdtpLeer
            End Try

            If dtpTag > gdtpLeer Then
                AnzeigeTagessaldo()
                lblTag.Text = WochenTag(dtpTag.DayOfWeek)
            End If
            SeiteGeaendert()
        End If
    End Sub
#End Region

#Region "TextMarkieren"
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmbWaehrung.AfterEnterEditMode, uneAnzahl.AfterEnterEditMode, _
    cmbLeistungsbezeichnung.AfterEnterEditMode, cmbLeistungscode.AfterEnterEditMode, _
    cmbProjekteCode.AfterEnterEditMode, cmbAnsatzNr.AfterEnterEditMode, cmbProjekteNummer.AfterEnterEditMode, _
    txtRapZusatz.AfterEnterEditMode, uneAnsatzBetrag.AfterEnterEditMode
        ' Selects the whole text only when edit mode is entered from a field with a different tab
        ' index, so re-entering the same field keeps the caret.
        If intLastField <> sender.tabindex Then
            sender.SelectionStart = 0
            sender.SelectionLength = sender.Text.Length
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub uneAnsatzBetrag_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnsatzBetrag.MouseClick
        ' Keeps the rate shown at the moment of the click in dblStdAnsatzAlt before the user edits
        ' it.
        dblStdAnsatzAlt = uneAnsatzBetrag.Value
        ' Assigns a fixed tab index first, so the comparison below and intLastField use 9.
        uneAnsatzBetrag.TabIndex = 9

        If sender.tabindex <> intLastField Then
            TextMarkieren(sender)
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub uneStunden_onclick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneStunden.MouseClick
        ' Fixed tab index 12, assigned before the comparison with intLastField.
        uneStunden.TabIndex = 12
        If sender.tabindex <> intLastField Then
            TextMarkieren(sender)
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub uneMinuten_onclick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uneMinuten.MouseClick
        ' Fixed tab index 13, assigned before the comparison with intLastField.
        uneMinuten.TabIndex = 13
        If sender.tabindex <> intLastField Then
            TextMarkieren(sender)
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub uneAnzahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahl.MouseClick
        ' Selects the whole text only on the first click after another field was handled.
        If sender.tabindex <> intLastField Then
            TextMarkieren(sender)
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub uneAnzahlFW_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahlFW.MouseClick
        ' Fixed tab index 18, assigned before the comparison with intLastField.
        uneAnzahlFW.TabIndex = 18
        If sender.tabindex <> intLastField Then
            TextMarkieren(sender)
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub txtZeitVon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtZeitVon.MouseClick
        ' A click on either time field sets the tab order of the four time controls to 14–17, in
        ' the order from-field, from-button, to-field, to-button.
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
        ' These handlers do not touch intLastField and select all the text on every click.
        sender.SelectAll()
    End Sub

    Private Sub txtZeitBis_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtZeitBis.MouseClick
        txtZeitVon.TabIndex = 14
        btnvonZeit.TabIndex = 15
        txtZeitBis.TabIndex = 16
        btnBisZeit.TabIndex = 17
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Selects the editor's full text through its Editor object, only when sender's tab index
    ''' differs from intLastField, and then records that tab index.
    ''' </summary>
    Private Sub TextMarkieren(ByVal sender As Object)
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim ucbFeld As Infragistics.Win.UltraWinEditors.UltraNumericEditor
                ucbFeld = CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                If ucbFeld IsNot Nothing Then
                    ucbFeld.Editor.SelectionStart = 0
                    ucbFeld.Editor.SelectionLength = ucbFeld.Editor.TextLength
                End If
            Else
                ' Every sender that is not an UltraNumericEditor is cast to UltraTextEditor.
                Dim utxFeld As Infragistics.Win.UltraWinEditors.UltraTextEditor
                utxFeld = CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
                If utxFeld IsNot Nothing Then
                    utxFeld.Editor.SelectionStart = 0
                    utxFeld.Editor.SelectionLength = utxFeld.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles uneAnzahlFW.Enter, uneProAnzahl.Enter, uneRabatt.Enter
        ' These editors select all their text each time focus enters, with no intLastField check.
        sender.selectAll()
    End Sub
    Private Sub on2_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles cmbGJahr.AfterEnterEditMode, cmbKurzzeichen1.AfterEnterEditMode, cmbKurzzeichen.AfterEnterEditMode
        ' Selects all text on every entry into edit mode, with no intLastField check.
        sender.selectall()
    End Sub
#End Region

#Region "RTF-Period Datum und Zeitfeld für Bemerkungstext"


    'Gets the highlighted when mouse enter control
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        ' Selects the day segment on entry, as dtpRapDat does.
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        ' When Value is not a date, the field is reset to gBeginnGeschaeftsJahr, focus is put back
        ' and a beep sounds.
        If IsDate(dtpVonDat.Value) = False Then
            dtpVonDat.Value = gBeginnGeschaeftsJahr
            dtpVonDat.Focus()
            Beep()
        End If
        ' Records this field's tab index, as the other Leave handlers do.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpRapDat_KeyUp, applied to dtpVonDat.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            'Wenn Links in Zell 1 (Tag), dann nach Rechts in letzte Zell (Jahr)
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then  'Zel 3 Jahr
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then  'Zel 2 (Monat)
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then  'Zel 3 (Jahr)
                dtpVonDat.SelectionLength = 4
            End If
        Else
            'Wenn in Zell 1, dann 
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
                'wenn in Zell 2 und Zell 1 ist number, dann in Zell 2 (Monat)
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart = 3 Then 'zell 2
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 5 Then 'zell 2
                'wenn in Zell 3 (Jahr) und Zell 2 number, dann in Zell 3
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

    'Gets the highlighted when mouse is over the control
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick
        ' Unlike dtpRapDat, this compares with the picker's own TabIndex, so only the first click
        ' after another field has been handled snaps to a segment.
        If intLastField = dtpVonDat.TabIndex Then

        Else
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
            intLastField = dtpVonDat.TabIndex
        End If
    End Sub

    'Gets the highlighted when mouse enter control
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        ' Selects the day segment on entry.
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        ' When Value is not a date, the field falls back to today's date, focus is put back and a
        ' beep sounds.
        If IsDate(dtpBisDat.Value) = False Then
            dtpBisDat.Value = Date.Today
            dtpBisDat.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

#End Region

End Class
