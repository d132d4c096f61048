' Computes a rounded hour total from up to four time blocks, and manages PDF attachments for the
' selected entry in gRapporteId. It also backs the comment box's cut, copy and paste menu, the
' grid column toggles, the status-bar layout on resize, and the project preview child window.
' Attachment data comes from AnhangDatenLesen as a "name;id" string. SqlBlobRead and SqlBlobWrite
' move files between the database and the user's Temp folder. The project code and project number
' combos are kept in step through matching DataValue items, and strSel is the shared buffer for
' the clipboard handlers.
Imports System.Data.SqlClient
Imports Infragistics.Win


Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Berechnet Stundensaldo des Mitarbeiters
    ''' </summary>
    Private Sub ZeitVonBisSaldo()
        ' Duration of each block in seconds. Zero means the block was left out or not filled, and
        ' then it adds nothing to the total.
        Dim lngEbs1 As Long = 0
        Dim lngEbs2 As Long = 0
        Dim lngEbs3 As Long = 0
        Dim lngEbs4 As Long = 0
        ' Hours for each block after rounding up to whole 3-minute steps.
        Dim dblBraSum1 As Double = 0
        Dim dblBraSum2 As Double = 0
        Dim dblBraSum3 As Double = 0
        Dim dblBraSum4 As Double = 0
        Dim intCounter, intTest As Integer
        Dim IsFound As Boolean

        ' A block is only evaluated when both its start and end fields hold more than one
        ' non-blank character. A block with one field empty is skipped silently and counts as
        ' zero.
        If txtZeit1v.Text.Trim.Length > 1 And txtZeit1b.Text.Trim.Length > 1 Then
            Try
                ' CDate parses the text with the current culture, and DateDiff gives end minus
                ' start, so 08:00 to 09:30 yields 5400. On a negative result the method leaves
                ' before the total is written, so txtSaldoTageszeiten keeps its previous value.
                lngEbs1 = DateDiff(DateInterval.Second, CDate(txtZeit1v.Text), CDate(txtZeit1b.Text))
                If lngEbs1 < 0 Then
                    lngEbs1 = 0
                    MsgBox("Endzeit Block 1 darf nicht grösser als Startzeit Block 1 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit1b.SelectAll()
                    txtZeit1b.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ' CDate throws on text it cannot read as a time. The start field of the block is
                ' focused and the method stops, so later blocks are not checked and the total is
                ' not updated.
                lngEbs1 = 0
                MsgBox("Bitte gültige Zeiten in Block 1 erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
                txtZeit1v.SelectAll()
                txtZeit1v.Focus()
                Exit Sub
            End Try
        End If
        ' Blocks 2 to 4 repeat the same check. The first block that fails stops the whole
        ' calculation.
        If txtZeit2v.Text.Trim.Length > 1 And txtZeit2b.Text.Trim.Length > 1 Then
            Try
                lngEbs2 = DateDiff(DateInterval.Second, CDate(txtZeit2v.Text), CDate(txtZeit2b.Text))
                If lngEbs2 < 0 Then
                    lngEbs2 = 0
                    MsgBox("Endzeit Block 2 darf nicht grösser als Startzeit Block 2 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit2b.SelectAll()
                    txtZeit2b.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                lngEbs2 = 0
                MsgBox("Bitte gültige Zeiten in Block 2 erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
                txtZeit2v.SelectAll()
                txtZeit2v.Focus()
                Exit Sub
            End Try
        End If
        If txtZeit3v.Text.Trim.Length > 1 And txtZeit3b.Text.Trim.Length > 1 Then
            Try
                lngEbs3 = DateDiff(DateInterval.Second, CDate(txtZeit3v.Text), CDate(txtZeit3b.Text))
                If lngEbs3 < 0 Then
                    lngEbs3 = 0
                    MsgBox("Endzeit Block 3 darf nicht grösser als Startzeit Block 3 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit3b.SelectAll()
                    txtZeit3b.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                lngEbs3 = 0
                MsgBox("Bitte gültige Zeiten in Block 3 erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
                txtZeit3v.SelectAll()
                txtZeit3v.Focus()
                Exit Sub
            End Try
        End If

        If txtZeit4v.Text.Trim.Length > 1 And txtZeit4b.Text.Trim.Length > 1 Then
            Try
                lngEbs4 = DateDiff(DateInterval.Second, CDate(txtZeit4v.Text), CDate(txtZeit4b.Text))
                If lngEbs4 < 0 Then
                    lngEbs4 = 0
                    MsgBox("Endzeit Block 4 darf nicht grösser als Startzeit Block 4 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit4b.SelectAll()
                    txtZeit4b.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                lngEbs4 = 0
                MsgBox("Bitte gültige Zeiten in Block 4 erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
                txtZeit4v.SelectAll()
                txtZeit4v.Focus()
                Exit Sub
            End Try
        End If

        ' Each block's end is compared with the next block's start, so the blocks must be in time
        ' order. Equal times pass, because only a negative difference is rejected.
        If txtZeit1b.Text.Trim.Length > 1 And txtZeit2v.Text.Trim.Length > 1 Then
            Try
                If DateDiff(DateInterval.Second, CDate(txtZeit1b.Text), CDate(txtZeit2v.Text)) < 0 Then
                    MsgBox("Startzeit Block 2 darf nicht vor Endzeit Block 1 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit2v.SelectAll()
                    txtZeit2v.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ' A parse failure here exits without a message. This can happen when an end field
                ' holds text while its block's start field is blank, because the block check above
                ' skipped that block.
                Exit Sub
            End Try
        End If
        If txtZeit2b.Text.Trim.Length > 1 And txtZeit3v.Text.Trim.Length > 1 Then
            Try
                If DateDiff(DateInterval.Second, CDate(txtZeit2b.Text), CDate(txtZeit3v.Text)) < 0 Then
                    MsgBox("Startzeit Block 3 darf nicht vor Endzeit Block 2 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit3v.SelectAll()
                    txtZeit3v.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        If txtZeit3b.Text.Trim.Length > 1 And txtZeit4v.Text.Trim.Length > 1 Then
            Try
                If DateDiff(DateInterval.Second, CDate(txtZeit3b.Text), CDate(txtZeit4v.Text)) < 0 Then
                    MsgBox("Startzeit Block 4 darf nicht vor Endzeit Block 3 sein!", MsgBoxStyle.Exclamation, "SIEMI")
                    txtZeit4v.SelectAll()
                    txtZeit4v.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                Exit Sub
            End Try
        End If

        ' Rounds the duration up to the next multiple of 3 minutes, then converts it to hours with
        ' floating division. 5400 s stops at 90 minutes, giving 1.5. 5401 s needs 93 minutes,
        ' giving 1.55. 1 s gives 3 minutes, or 0.05. The loop always ends because the limit grows
        ' by 180 s per pass.
        intCounter = 3
        IsFound = True
        If lngEbs1 > 0 Then
            While IsFound
                intTest = intCounter * 60
                If lngEbs1 <= intTest Then
                    dblBraSum1 = intCounter / 60
                    IsFound = False
                Else
                    intCounter = intCounter + 3
                End If
            End While
        End If

        ' The loop for block 1 leaves IsFound False and intCounter at its last value. Blocks 2 to
        ' 4 therefore reset both before they loop.
        If lngEbs2 > 0 Then
            IsFound = True
            intCounter = 3
            While IsFound
                intTest = intCounter * 60
                If lngEbs2 <= intTest Then
                    dblBraSum2 = intCounter / 60
                    IsFound = False
                Else
                    intCounter = intCounter + 3
                End If
            End While
        End If

        If lngEbs3 > 0 Then
            IsFound = True
            intCounter = 3
            While IsFound
                intTest = intCounter * 60
                If lngEbs3 <= intTest Then
                    dblBraSum3 = intCounter / 60
                    IsFound = False
                Else
                    intCounter = intCounter + 3
                End If
            End While
        End If

        If lngEbs4 > 0 Then
            IsFound = True
            intCounter = 3
            While IsFound
                intTest = intCounter * 60
                If lngEbs4 <= intTest Then
                    dblBraSum4 = intCounter / 60
                    IsFound = False
                Else
                    intCounter = intCounter + 3
                End If
            End While
        End If

        ' Adds the four rounded block values, turns the sum into text with CStr in the current
        ' culture, formats it through fncSetFormatControl and appends " Std.". For example, 1.5 +
        ' 0.05 becomes the input "1.55" in a culture that uses a point.
        txtSaldoTageszeiten.Text = fncSetFormatControl(CStr(dblBraSum1 + dblBraSum2 + dblBraSum3 + dblBraSum4)) & " Std."
    End Sub

    Private Sub mnuTextkonserven_Click(sender As Object, e As EventArgs) Handles mnuTextkonserven.Click
        ' The menu entry runs the same code as the button by calling its handler with the same
        ' sender and arguments.
        btnTextKons_Click(sender, e)
    End Sub

    Private Sub btnEinstellungen_Click(sender As Object, e As EventArgs) Handles btnEinstellungen.Click
        ' Opens the form's context menu at a point in form coordinates: horizontally at
        ' PanelInfo's left edge, vertically at PanelBearbeiten's top.
        Me.ContextMenu.Show(Me, New Point(PanelInfo.Left, PanelBearbeiten.Top))
    End Sub

    Private Sub frmRapporteUebersicht_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Every resize recomputes the layout.
        Fensteraufbau()
    End Sub

    Private Sub Fensteraufbau()
        ' The position adjustment runs only while the first tab is selected and bolFertig is set.
        ' The plain And evaluates both conditions.
        If TabControl1.SelectedIndex = 0 And bolFertig Then AnzeigePosAnpassen()

        ' Splits the form width 1:4:1 across the three status labels, minus small margins. A width
        ' of 1200 gives 195, 780 and 195.
        ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 6) - 5)
        ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 6 * 4) - 20)
        ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 6) - 5)
    End Sub

    Private Sub cmbKurzzeichen1_SelectionChanged(sender As Object, e As EventArgs) Handles cmbKurzzeichen1.SelectionChanged
        ' Only on the second tab does a change of the short code reload intMitarbeiterId and
        ' recompute the vacation balance.
        If TabControl1.SelectedIndex = 1 Then
            intMitarbeiterId = MitarbeiterIdLesen(cmbKurzzeichen1.Text)
            BerechneSaldoFerien()
        End If
    End Sub


    Private Sub LetzteProjektLeistungenAnzeigen(intProjekteId As Integer)
        ' Runs only while gProVorschauAusEin is set. Me.ParentForm is dereferenced, so this form
        ' must be an MDI child.
        If gProVorschauAusEin Then
            'Check if child mdiform is already open
            If Me.ParentForm.MdiChildren.Length > 0 Then
                For i = 0 To Me.ParentForm.MdiChildren.Length - 1
                    ' Open windows are matched by their Name property. The first match gets the
                    ' new project id and reloads its grid, and no second window is created.
                    If Me.ParentForm.MdiChildren(i).Name = "frmRapporteUebersichtProjekt" Then
                        'Already open Mdi form
                        CType(Me.ParentForm.MdiChildren(i), frmRapporteUebersichtProjekt).intProjekteId = intProjekteId
                        CType(Me.ParentForm.MdiChildren(i), frmRapporteUebersichtProjekt).PopulateRapporteGrid()
                        Exit Sub
                    End If
                Next
            End If
            'If it reach this point, no such mdi form is open
            Dim f As New frmRapporteUebersichtProjekt
            f.MdiParent = Me.ParentForm
            ' A new preview window gets the project id before Show, so the id is set before the
            ' window first appears.
            f.intProjekteId = intProjekteId
            f.Show()
        End If
    End Sub

    Private Sub btnProSuchen_Click(sender As Object, e As EventArgs) Handles btnProSuchen.Click
        ' Shows the AppStarting cursor while the search dialog is being prepared.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.AppStarting

        Dim frmAuswahl As New frmProjekteSuchen
        frmAuswahl.txtProjekteCode.Focus()

        If (frmAuswahl.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            ' On OK the page is marked as changed first. The code combo then takes the chosen
            ' code, and setProjekteNummerItem moves the number combo to the matching item.
            SeiteGeaendert()
            Me.cmbProjekteCode.Text = frmAuswahl.strProjekteCode
            setProjekteNummerItem()
            Me.cmbProjekteCode.Focus()
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        frmAuswahl.Dispose()
    End Sub

    Private Sub cmsKommentar1_Click(sender As Object, e As EventArgs) Handles cmsKommentar1.Click
        ' Cut: the selection is kept in strSel, removed from the text box, then placed on the
        ' clipboard. The True argument keeps the clipboard data after the application exits.
        strSel = txtKommentar.SelectedText
        txtKommentar.SelectedText = ""
        Clipboard.SetDataObject(strSel, True)
    End Sub

    Private Sub cmsKommentar2_Click(sender As Object, e As EventArgs) Handles cmsKommentar2.Click
        ' Copy: same as cut, but the text box is left unchanged.
        strSel = txtKommentar.SelectedText
        Clipboard.SetDataObject(strSel, True)
    End Sub

    Private Sub cmsKommentar3_Click(sender As Object, e As EventArgs) Handles cmsKommentar3.Click
        ' Paste: only text-format clipboard content is inserted, and it replaces the current
        ' selection in txtKommentar.
        Dim ClipboardText As IDataObject = Clipboard.GetDataObject()
        'check if there is text in the clipboard
        If (ClipboardText.GetDataPresent(DataFormats.Text) = True) Then
            'get the clipboard text
            strSel = CStr(ClipboardText.GetData(DataFormats.Text))
            'insert the text at the selection
            txtKommentar.SelectedText = strSel
        End If
    End Sub

    Private Sub btnAnhang_Click(sender As Object, e As EventArgs) Handles btnAnhang.Click
        Dim strDateiName As String = ""
        Dim strAnhangDaten As String = ""
        Dim strZielDatei As String = ""
        Dim intAnhangDatenId As Integer
        Dim strSplit() As String

        ' A gRapporteId of zero means no entry is selected.
        If gRapporteId = 0 Then
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        ' AnhangDatenLesen returns "filename;AnhangDatenId". An empty result leaves
        ' intAnhangDatenId at 0, which leads to the "no attachment" message below.
        strAnhangDaten = AnhangDatenLesen(gRapporteId, "R")
        If strAnhangDaten.Trim.Length > 0 Then
            strSplit = Split(strAnhangDaten, ";")
            strDateiName = strSplit(0)
            intAnhangDatenId = CInt(strSplit(1))
        End If

        ' A stored row with a blank name but a valid id still gets a file name for its temporary
        ' copy.
        If strDateiName.Trim.Length = 0 Then strDateiName = "DateiNeu.PDF"

        'Anhang anzeigen wenn vorhanden
        If intAnhangDatenId > 0 Then
            strZielDatei = GetUserDataPath() & "Temp\" & strDateiName
            ' The file goes to the user's Temp folder. The open branch of btnAnhangNeu also passes
            ' True, whereas its merge branch passes False.
            SqlBlobRead(intAnhangDatenId, strZielDatei, True)
        Else
            MsgBox("Kein Anhang zur Leistung " & gRapporteId & " vorhanden!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    Private Sub btnValidieren_Click(sender As Object, e As EventArgs) Handles btnValidieren.Click
        UltraSpellChecker.ShowSpellCheckDialog(txtKommentar)
    End Sub

    Private Sub btnAnhangNeu_Click(sender As Object, e As EventArgs) Handles btnAnhangNeu.Click
        Dim strDateiName As String = ""
        Dim dlg As New OpenFileDialog
        Dim strZielDatei As String = ""
        Dim strAnhangDaten As String = ""
        Dim strSplit() As String
        Dim intAnhangDatenId As Integer = 0
        ' Controls whether the file dialog is shown. Every branch that only declines or only opens
        ' the old file sets it to False.
        Dim bolAnmelden As Boolean = True
        Dim strTempPfad As String
        ' Stays Nothing when no attachment exists or when merging is refused. The delete statement
        ' is only filled in the replace and merge branches.
        Dim strSQL As String

        Dim objConnection As New SqlConnection
        Dim objCommand As New SqlCommand

        If gRapporteId = 0 Then
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        strAnhangDaten = AnhangDatenLesen(gRapporteId, "R")
        ' Yes to replace asks for a new file and then deletes the old attachment. No leads to the
        ' append question, which only proceeds when the stored name ends in PDF. Declining that as
        ' well only offers to open the old file and never asks for a new one.
        If strAnhangDaten.Trim.Length > 3 Then 'es gibt schon einen Anhang
            strSplit = Split(strAnhangDaten, ";")
            If strSplit.Length > 0 Then
                strDateiName = strSplit(0)
                intAnhangDatenId = CInt(strSplit(1))
            End If
            If MsgBox("Als Anhang wurde die Datei " & strDateiName & " eingelesen." & vbCr &
                       "Soll dieser Anhang ersetzt werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                'in der Datenbank löschen
                strSQL = "DELETE FROM mAnhang Where AnhangDatenId = @AnhangDatenId "
                ' Both statements run as one batch with the same id, removing the mAnhang and
                ' mAnhangDaten rows together once a new PDF has been chosen. A failed delete is
                ' only shown.
                strSQL = strSQL & "DELETE FROM mAnhangDaten Where AnhangDatenId = @AnhangDatenId"
            Else 'dateien zusammenfügen
                If MsgBox("Soll dieser Anhang an die Datei " & strDateiName & " angefügt werden?" & vbCr &
                           "Bitte beachten, dass nur PDF-Dateien zusammengefügt werden können.", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then 'nachfragen
                    ' Mid is 1-based, so start Length-2 with length 3 takes the last three
                    ' characters. For example, "Beleg.pdf" (length 9) gives characters 7 to 9,
                    ' "pdf".
                    If Mid(strDateiName, strDateiName.Length - 2, 3).ToUpper = "PDF" Then
                        strZielDatei = GetUserDataPath() & "Temp\" & strDateiName
                        ' The existing PDF is downloaded to strZielDatei before its rows are
                        ' marked for deletion. That path is later passed to SqlBlobWrite, and its
                        ' being non-empty switches which file is opened afterwards.
                        If intAnhangDatenId > 0 Then SqlBlobRead(intAnhangDatenId, strZielDatei, False)

                        'in der Datenbank löschen
                        strSQL = "DELETE FROM mAnhang Where AnhangDatenId = @AnhangDatenId "
                        strSQL = strSQL & "DELETE FROM mAnhangDaten Where AnhangDatenId = @AnhangDatenId"
                    Else 'undefinierter Dateityp (neu kein DOC, DOCX)
                        MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical, "SIEMI")
                        bolAnmelden = False
                    End If
                Else
                    If MsgBox("Anhang " & strDateiName & " öffnen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then 'nachfragen
                        strZielDatei = GetUserDataPath() & "Temp\" & strDateiName
                        If intAnhangDatenId > 0 Then SqlBlobRead(intAnhangDatenId, strZielDatei, True)
                    End If
                    bolAnmelden = False
                End If
            End If
        End If

        If bolAnmelden Then
            strTempPfad = System.IO.Path.GetTempPath()
            dlg.CheckFileExists = True
            dlg.DefaultExt = "PDF"
            dlg.InitialDirectory = strTempPfad & "\"
            dlg.Multiselect = False


            If dlg.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                strDateiName = dlg.FileName
                ' The dialog has no filter, so the chosen file's extension is checked here.
                If Mid(strDateiName, strDateiName.Length - 2, 3).ToUpper = "PDF" Then
                    If System.IO.File.Exists(strDateiName) Then
                        ' The old rows are deleted only now, after a new PDF has actually been
                        ' chosen. In VB, Nothing <> "" is False, so when strSQL was never set no
                        ' delete runs.
                        If strSQL <> "" Then
                            Try
                                objConnection.ConnectionString = myConnectionString
                                objConnection.Open()
                                objCommand.Connection = objConnection
                                objCommand.CommandText = strSQL
                                objCommand.Parameters.AddWithValue("@AnhangDatenId", intAnhangDatenId)
                                ' Both DELETE statements share the single @AnhangDatenId
                                ' parameter.
                                objCommand.ExecuteNonQuery()
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                            End Try
                            ' The command is disposed and the connection closed whether or not the
                            ' delete failed. The upload below still runs after a failed delete.
                            objCommand.Dispose()
                            objConnection.Close()
                        End If
                        ' Passes the new file, the entry id, the old PDF's temp path (empty when
                        ' replacing or adding new) and the type "R".
                        If SqlBlobWrite(strDateiName, gRapporteId, strZielDatei, "R") Then
                            If strZielDatei.Trim.Length > 0 Then
                                ' When merging, the file opened is Beleg_<id>.pdf in the user's
                                ' Temp folder, for example Beleg_42.pdf for entry 42. When
                                ' replacing or adding new, the chosen source file itself is
                                ' opened.
                                strDateiName = GetUserDataPath() & "Temp\" & "Beleg_" & gRapporteId & ".pdf"
                            End If
                            ' Process.Start opens the file with the application the system
                            ' associates with it.
                            Process.Start(strDateiName)
                            Exit Sub
                        End If
                    End If
                Else
                    ' Shown for any non-PDF selection, including the replace and new-attachment
                    ' cases.
                    MsgBox("Es können nur PDF-Dateien zusammengefügt werden!", MsgBoxStyle.Critical, "SIEMI")
                End If
            End If
        End If
    End Sub

    Private Sub setProjekteCodeItem()
        Dim intIndexX As Integer
        ' Moves the code combo to the item whose DataValue equals the selected project number's
        ' DataValue. The scan has no upper bound, so a matching item must exist. A non-numeric
        ' DataValue selects the first item, and no selection clears the combo with index -1.
        If IsNothing(cmbProjekteNummer.SelectedItem) = False Then
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                Dim intTest As Integer = cmbProjekteNummer.SelectedItem.DataValue
                intIndexX = 0
                While cmbProjekteCode.Items(intIndexX).DataValue <> intTest
                    intIndexX = intIndexX + 1
                End While
                Me.cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(intIndexX)
            Else
                cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
            End If
        Else
            cmbProjekteCode.SelectedIndex = -1
        End If
    End Sub

    Private Sub mnuRapporteId_Click(sender As Object, e As EventArgs) Handles mnuRapporteId.Click
        ' Each of the nine column menu handlers here flips its own check mark and then reruns
        ' FormatDataGrid.
        Me.mnuRapporteId.Checked = Not (Me.mnuRapporteId.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuAnsatzNummer_Click(sender As Object, e As EventArgs) Handles mnuAnsatzNummer.Click
        Me.mnuAnsatzNummer.Checked = Not (Me.mnuAnsatzNummer.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuLeistungenFaktor_Click(sender As Object, e As EventArgs) Handles mnuLeistungenFaktor.Click
        Me.mnuLeistungenFaktor.Checked = Not (Me.mnuLeistungenFaktor.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuBetrag_Click(sender As Object, e As EventArgs) Handles mnuBetrag.Click
        Me.mnuBetrag.Checked = Not (Me.mnuBetrag.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuFakturenNummer_Click(sender As Object, e As EventArgs) Handles mnuFakturenNummer.Click
        Me.mnuFakturenNummer.Checked = Not (Me.mnuFakturenNummer.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuRabatt_Click(sender As Object, e As EventArgs) Handles mnuRabatt.Click
        Me.mnuRabatt.Checked = Not (Me.mnuRabatt.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuProAnzahl_Click(sender As Object, e As EventArgs) Handles mnuProAnzahl.Click
        Me.mnuProAnzahl.Checked = Not (Me.mnuProAnzahl.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuZeitEinGrid_Click(sender As Object, e As EventArgs) Handles mnuZeitEinGrid.Click
        Me.mnuZeitEinGrid.Checked = Not (Me.mnuZeitEinGrid.Checked)
        FormatDataGrid()
    End Sub
    Private Sub mnuZeitAusGrid_Click(sender As Object, e As EventArgs) Handles mnuZeitAusGrid.Click
        Me.mnuZeitAusGrid.Checked = Not (Me.mnuZeitAusGrid.Checked)
        FormatDataGrid()
    End Sub

    Private Sub cmbLeistungsbezeichnung_SelectionChanged(sender As Object, e As EventArgs) Handles cmbLeistungsbezeichnung.SelectionChanged
        ' Any change of the selected service description marks the page as changed.
        SeiteGeaendert()
    End Sub

    Private Sub setProjekteNummerItem()
        Dim intIndexX As Integer
        ' Mirror of setProjekteCodeItem, in the opposite direction: the number combo follows the
        ' code combo's DataValue. A matching item must exist in cmbProjekteNummer.
        If IsNothing(cmbProjekteCode.SelectedItem) = False Then
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                Dim intTest As Integer = cmbProjekteCode.SelectedItem.DataValue
                intIndexX = 0
                While cmbProjekteNummer.Items(intIndexX).DataValue <> intTest
                    intIndexX = intIndexX + 1
                End While
                Me.cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(intIndexX)
            Else
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
            End If
        Else
            cmbProjekteNummer.SelectedIndex = -1
        End If
    End Sub

End Class
