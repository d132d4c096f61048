' Handles field events on the report-editing form. It keeps the date field's selection on its day,
' month and year segments, keeps the project code and project number combos on the same item, and
' keeps the service code and service description combos in step. It also enables the time or
' foreign-currency fields by the numeric range of the service code. Leave handlers check the
' project entry, read project info and rerun BerechnenP/BerechnenL, and most value changes end in
' Seite1Geaendert. The shared field intLastField holds the TabIndex of the last field left and
' controls whether a click on the date snaps to a segment.
Imports Infragistics.Win.UltraWinMaskedEdit
Partial Public Class frmRapporteBearbeiten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after the key has taken effect. It treats the date text as three segments, positions
    ''' 0–1, 3–4 and 6–9, with separators at 2 and 5, and re-selects whichever segment the caret has
    ''' reached.
    ''' </summary>
    Private Sub dtpRapDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpRapDat.KeyUp
        ' Left arrow with the caret already at the start wraps round to the year segment.
        If e.KeyCode = Keys.Left Then
            If dtpRapDat.SelectionStart = 0 Then
                dtpRapDat.SelectionStart = 6
                dtpRapDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right arrow at position 10, the end of the year, wraps to the day segment. A caret
            ' landing on 3 or 6 widens the selection to the whole month or year.
            If dtpRapDat.SelectionStart = 10 Then
                dtpRapDat.SelectionStart = 0
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 3 Then
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 6 Then
                dtpRapDat.SelectionLength = 4
            End If
        Else
            ' Any other key, typically a typed digit. A caret at 2 or 5 means a segment was just
            ' filled. It moves on only when that segment's first character is a digit. Mid is
            ' 1-based, so Mid(text, 4, 1) is the month's first character at index 3.
            If dtpRapDat.SelectionStart = 0 Then
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpRapDat.Text, 1, 1)) Then
                    dtpRapDat.SelectionStart = 3
                    dtpRapDat.SelectionLength = 2
                End If
            ElseIf dtpRapDat.SelectionStart = 3 Then
                dtpRapDat.SelectionLength = 2
            ElseIf dtpRapDat.SelectionStart = 5 Then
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

    ''' <summary>
    ''' Snaps a click to the segment under the caret. For example, a click at position 4 selects
    ''' start 3, length 2, which is the month.
    ''' </summary>
    Private Sub dtpRapDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpRapDat.MouseClick
        ' Once a click has snapped, intLastField is 3, so later clicks keep the caret where
        ' clicked until a Leave handler stores another tab index.
        If intLastField = 3 Then
            Exit Sub
        End If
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
    End Sub

    Private Sub dtpRapDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRapDat.Leave
        ' Late-bound read of the sender's TabIndex. The click handler above compares against this
        ' value.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Finds the project code item whose DataValue equals the selected project number's DataValue,
    ''' by a linear scan from index 0. A matching item must exist. A non-numeric DataValue changes
    ''' nothing. With no number selected, the first code item is chosen.
    ''' </summary>
    Private Sub setProjekteCodeItem()

        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                Dim GesuchterWert As Integer = cmbProjekteNummer.SelectedItem.DataValue
                Dim Counter As Integer = 0
                Do While cmbProjekteCode.Items(Counter).DataValue <> GesuchterWert
                    Counter += 1
                Loop
                cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(Counter)
            End If
        Else
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
        End If
    End Sub

    Private Sub cmbProjekteCode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.SelectionChanged
        ' The Focused check limits this to user changes. The programmatic SelectedItem set by
        ' setProjekteCodeItem then does not re-trigger the pair sync.
        If cmbProjekteCode.Focused() = True Then
            setProjekteNummerItem()
            uneRabatt.Value = ProjekteLeistungsrabattLesen(cmbProjekteCode.Text)
            ' Resets the rate number to its first entry before reading the standard rate of the
            ' newly chosen project.
            cmbAnsatzNr.SelectedIndex = 0
            ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim())
            Seite1Geaendert()
        End If
    End Sub

    Private Sub cmbLeistungscode_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungscode.SelectionChanged
        ' Both service combos share item order, so copying the index pairs code with description.
        ' The Focused guard keeps the mirrored change from bouncing back.
        If cmbLeistungscode.Focused() = True Then
            cmbLeistungsbezeichnung.SelectedIndex = cmbLeistungscode.SelectedIndex
            AnzeigeAnpassenLeistungen()
        End If
    End Sub

    Private Sub cmbLeistungsbezeichnung_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbLeistungsbezeichnung.SelectionChanged
        If cmbLeistungsbezeichnung.Focused() = True Then
            cmbLeistungscode.SelectedIndex = cmbLeistungsbezeichnung.SelectedIndex
            AnzeigeAnpassenLeistungen()
        End If
    End Sub

    ''' <summary>
    ''' Takes the first six characters of the service code as an integer to decide which inputs
    ''' apply. For example, 450000 with gFWAusEin on enables the foreign amount and currency (range
    ''' 400000–699999) and disables all time inputs. 120000 enables the time inputs and disables the
    ''' foreign-currency fields.
    ''' </summary>
    Private Sub AnzeigeAnpassenLeistungen()
        Dim intBerichtsRelevanz As Integer
        If cmbLeistungsbezeichnung.Text.Trim.Length > 0 Then
            cmbLeistungscode.Text = LeistungenCodeBezLesen(cmbLeistungsbezeichnung.Text.Trim())
            LeistungenAnsaetzeLesen(Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6))
            lblEinheit.Text = LeistungenEinheitLesen((Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)))
            BerechnenL()
            intBerichtsRelevanz = Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)
            ' When gFWAusEin is off, the foreign-currency fields keep whatever enabled state they
            ' had.
            If gFWAusEin Then
                If intBerichtsRelevanz >= 400000 And intBerichtsRelevanz < 700000 Then
                    uneAnzahlFW.Enabled = True
                    cmbWaehrung.Enabled = True
                Else
                    uneAnzahlFW.Enabled = False
                    cmbWaehrung.Enabled = False
                End If
            End If
            ' Time inputs are enabled only below 400000 or from 900000 upward.
            If intBerichtsRelevanz < 400000 Or intBerichtsRelevanz >= 900000 Then
                txtZeitVon.Enabled = True
                btnvonZeit.Enabled = True
                txtZeitBis.Enabled = True
                btnBisZeit.Enabled = True
                uneStunden.Enabled = True
                uneMinuten.Enabled = True
            Else
                txtZeitVon.Enabled = False
                btnvonZeit.Enabled = False
                txtZeitBis.Enabled = False
                btnBisZeit.Enabled = False
                uneStunden.Enabled = False
                uneMinuten.Enabled = False
            End If
            Seite1Geaendert()
        End If
    End Sub

    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        ' Same user-only guard as the code combo. After syncing the code and reloading rates, it
        ' re-derives the service code, rates, unit and amount from the description so they fit the
        ' new project. AnzeigeAnpassenLeistungen then also refreshes field enablement.
        If cmbProjekteNummer.Focused() = True Then
            setProjekteCodeItem()
            cmbAnsatzNr.SelectedIndex = 0
            ProjekteStdAns_Nr_Lesen(cmbProjekteCode.Text.Trim())
            If cmbLeistungsbezeichnung.Text.Trim.Length > 0 Then
                cmbLeistungscode.Text = LeistungenCodeBezLesen(cmbLeistungsbezeichnung.Text.Trim())
                LeistungenAnsaetzeLesen(Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6))
                lblEinheit.Text = LeistungenEinheitLesen((Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)))
                BerechnenL()
                AnzeigeAnpassenLeistungen()
                Seite1Geaendert()
            End If
        End If
    End Sub

    Private Sub cmbProjekteCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        ' ProjekteCodeOK is called with the code and an empty number. If it accepts, the services
        ' list is refilled and the number combo is synced. The full or short project info is then
        ' read per the menu toggle, and the project and service amounts are recalculated. If it
        ' rejects, focus is forced back with the text selected.
        If cmbProjekteCode.Text.Trim.Length > 0 Then
            If ProjekteCodeOK(cmbProjekteCode.Text, "") = True Then
                PopulateLeistungen()
                setProjekteNummerItem()
                If mnuProInfoAusEin.Checked = True Then
                    If cmbProjekteCode.Text.Trim.Length > 0 Then
                        ProInfoEinlesen(cmbProjekteCode.Text.Trim())
                    End If
                Else
                    If cmbProjekteCode.Text.Trim.Length > 0 Then
                        ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim())
                    End If
                End If
                BerechnenP()
                If cmbLeistungscode.Text.Trim.Length > 0 Then
                    BerechnenL()
                End If
            Else
                MsgBox(gProjektBezeichnungEZ & " nicht zugelassen!", MsgBoxStyle.Exclamation, "NORRATIA")
                cmbProjekteCode.SelectAll()
                cmbProjekteCode.Focus()
            End If
        Else
            ' Empty code: setProjekteNummerItem falls back to the first number item when nothing
            ' is selected.
            setProjekteNummerItem()
        End If
        ' Recorded on every path, including the rejected one.
        intLastField = sender.tabindex
    End Sub

    Private Sub cmbProjekteNummer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        ' Mirror of the code-combo Leave, validated by number instead. The code is synced first
        ' because project info is read using cmbProjekteCode.Text.
        If cmbProjekteNummer.Text.Trim.Length > 0 Then
            If ProjekteCodeOK("", cmbProjekteNummer.Text) = True Then
                setProjekteCodeItem()
                PopulateLeistungen()
                If mnuProInfoAusEin.Checked = True Then
                    If cmbProjekteCode.Text.Trim.Length > 0 Then
                        ProInfoEinlesen(cmbProjekteCode.Text.Trim())
                    End If
                Else
                    If cmbProjekteCode.Text.Trim.Length > 0 Then
                        ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim())
                    End If
                End If
                BerechnenP()
                If cmbLeistungscode.Text.Trim.Length > 0 Then
                    BerechnenL()
                End If
            Else
                MsgBox(gProjektBezeichnungEZ & " nicht zugelassen!", MsgBoxStyle.Exclamation, "NORRATIA")
                cmbProjekteNummer.SelectAll()
                cmbProjekteNummer.Focus()
            End If
        Else
            setProjekteCodeItem()
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub on1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        txtZeitVon.MouseClick, txtZeitBis.MouseClick
        ' Late-bound SelectAll so a click replaces the whole time entry.
        sender.selectall()
    End Sub

    Private Sub on_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
     uneAnzahl.MouseClick, uneAnzahlFW.MouseClick, uneMinuten.MouseClick, uneStunden.MouseClick, uneAnsatzBetrag.MouseClick, _
     uneProAnzahl.MouseClick, uneRabatt.MouseClick
        ' TextMarkieren receives the numeric editor that was clicked.
        TextMarkieren(sender)
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtZeitVon.Enter, txtZeitBis.Enter
        ' Selecting all on entry lets a typed time overwrite the old one.
        sender.selectall()
    End Sub
    Private Sub on_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommentar.TextChanged
        Seite1Geaendert()
    End Sub

    ''' <summary>
    ''' Rearranges tab order by quantity. When quantity is above 0, hours/minutes move to 209–210
    ''' and the time-from/to controls to 211–214, so Tab skips past them. At 0, the time-from/to
    ''' controls return to 11–14. Hours/minutes return to 9–10 only for service codes below 400000
    ''' or above 899999. For example, 500000 keeps them at 209/210. An empty or rejected code leaves
    ''' 0, which counts as below 400000.
    ''' </summary>
    Private Sub uneAnzahl_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneAnzahl.AfterEnterEditMode
        Dim intLeistungscodeSelected As Integer
        Try
            intLeistungscodeSelected = 0
            If cmbLeistungscode.Text.Trim.Length > 0 Then
                If LeistungenCodeOK(cmbLeistungscode.Text, "") Then
                    intLeistungscodeSelected = Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6)
                End If
            End If
            Dim dblAnzahl As Double = uneAnzahl.Value
            If dblAnzahl > 0 And gZeitStdMin = True Then
                uneStunden.TabIndex = 209
                uneMinuten.TabIndex = 210
            ElseIf gZeitStdMin = True Then 'wenn wir wieder runter kommen!
                If intLeistungscodeSelected < 400000 Or intLeistungscodeSelected > 899999 Then
                    uneStunden.TabIndex = 9
                    uneMinuten.TabIndex = 10
                Else
                    uneStunden.TabIndex = 209
                    uneMinuten.TabIndex = 210
                End If
            End If
            If dblAnzahl > 0 And gZeitAusEin = True Then
                txtZeitVon.TabIndex = 211
                btnvonZeit.TabIndex = 212
                txtZeitBis.TabIndex = 213
                btnBisZeit.TabIndex = 214
            ElseIf gZeitAusEin = True Then 'wenn wir wieder runter kommen!
                txtZeitVon.TabIndex = 11
                btnvonZeit.TabIndex = 12
                txtZeitBis.TabIndex = 13
                btnBisZeit.TabIndex = 14
            End If
        Catch ex As Exception
        End Try
        sender.selectAll()
    End Sub

    Private Sub btnValidieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidieren.Click
        UltraSpellChecker.ShowSpellCheckDialog(txtKommentar)
    End Sub

    ''' <summary>
    ''' Converts the foreign-currency amount into the lead-currency quantity. The amount is
    ''' multiplied by the currency factor and rounded to two decimals. For example, 100 × 1.23456 =
    ''' 123.456, which becomes 12345.6, rounds to 12346 and gives 123.46. Math.Round uses banker's
    ''' rounding at exact midpoints. A factor of 0 or less leaves the quantity unchanged.
    ''' </summary>
    Private Sub cmbWaehrung_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbWaehrung.Leave
        Dim sngFaktor As Double
        Dim sngWert As Double
        If cmbWaehrung.Text.Trim.Length > 0 Then
            ' Typed text that matches no list entry falls back to the first currency. The early
            ' exit skips the conversion and the intLastField update.
            If cmbWaehrung.SelectedIndex < 0 Then
                cmbWaehrung.SelectedIndex = 0
                Exit Sub
            Else
                sngFaktor = WaehrungFaktorLesen(cmbWaehrung.Text)
                If sngFaktor > 0 Then
                    Try
                        sngWert = uneAnzahlFW.Text * sngFaktor
                        sngWert = Math.Round(sngWert * 100, 0) / 100
                        uneAnzahl.Value = sngWert
                    Catch exExceptn As Exception
                        MsgBox("Fehler beim Berechnen von Anzahl in Leitwährung: " & exExceptn.Message, MsgBoxStyle.Critical, "NORRATIA")
                    End Try
                End If
            End If
        Else
            cmbWaehrung.SelectedIndex = 0
        End If
        intLastField = sender.tabindex
    End Sub

    Private Sub btnEinstellungen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEinstellungen.Click
        ' Opens the settings menu at the panel's top-left corner, in form client coordinates.
        cmnuRapBe.Show(Me, New Point(Panel1.Left, Panel1.Top))
    End Sub

    Private Sub btnProSuchen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProSuchen.Click
        ' On OK, the chosen code is written into the code combo and the number combo is synced.
        ' The code combo then gets focus so its Leave handler later validates the entry. The
        ' dialog is disposed whether or not OK was pressed.
        Cursor.Current = Cursors.AppStarting
        Dim frmProjekteS As New frmProjekteSuchen
        frmProjekteS.txtProjekteCode.Focus()
        If frmProjekteS.ShowDialog(Me) = DialogResult.OK Then
            Seite1Geaendert()
            cmbProjekteCode.Text = frmProjekteS.strProjekteCode
            setProjekteNummerItem()
            cmbProjekteCode.Focus()
        End If
        frmProjekteS.Dispose()
    End Sub

    ''' <summary>
    ''' Mirror of setProjekteCodeItem in the other direction. A matching number item must exist for
    ''' a numeric DataValue. With no code selected, the first number item is chosen.
    ''' </summary>
    Private Sub setProjekteNummerItem()

        If Not IsNothing(cmbProjekteCode.SelectedItem) Then
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                Dim GesuchterWert As Integer = cmbProjekteCode.SelectedItem.DataValue
                Dim Counter As Integer = 0
                Do While cmbProjekteNummer.Items(Counter).DataValue <> GesuchterWert
                    Counter += 1
                Loop
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(Counter)
            End If
        Else
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
        End If
    End Sub
End Class
