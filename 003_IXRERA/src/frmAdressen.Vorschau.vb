' Adds editing helpers and a document preview to the address form. Key and mouse handlers keep the
' date mask's day, month or year part selected, and the UID text is checked against a fixed
' pattern when the field is left. When a .docx is picked in lv1 and cbVorschau is checked, the
' page combo and intSeitenNummer are reset and PreviewDok renders that page through GemBox, sized
' by the trackbar zoom. A page change in ucSeite runs cbVorschau_CheckedChanged again, which
' re-renders the chosen page. File copy and paste pass a path through strDateiZwischenablage, and
' btnAnhang loads an attachment blob whose number comes from the selected file name.
Imports System.IO
Imports Infragistics
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports Symmetric
Imports GemBox.Document
Imports ExpTreeLib

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    'Merker für das aktuell bearbeitete Feld

    Private Sub umeGebDatF_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles umeGebDatF.KeyUp
        ' The mask holds day at 0-1, month at 3-4 and year at 6-9. Left at the very start wraps
        ' the selection to the year part.
        If e.KeyCode = Keys.Left Then
            If umeGebDatF.SelectionStart = 0 Then
                umeGebDatF.SelectionStart = 6
                umeGebDatF.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right at the end of the text (position 10) wraps back to the day, and Right at the
            ' start of the month or year selects that whole part.
            If umeGebDatF.SelectionStart = 10 Then
                umeGebDatF.SelectionStart = 0
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart = 3 Then
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart = 6 Then
                umeGebDatF.SelectionLength = 4
            End If
        Else
            ' Any other key moves on as typing goes: the caret at 2 jumps to the month once the
            ' day's first character is a digit, and the caret at 5 jumps to the year once the
            ' month's first character (Mid$ position 4) is a digit.
            If umeGebDatF.SelectionStart = 0 Then
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart = 2 Then
                If IsNumeric(Mid$(umeGebDatF.Text, 1, 1)) Then
                    umeGebDatF.SelectionStart = 3
                    umeGebDatF.SelectionLength = 2
                End If
            ElseIf umeGebDatF.SelectionStart = 3 Then
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart = 5 Then
                If IsNumeric(Mid$(umeGebDatF.Text, 4, 1)) Then
                    umeGebDatF.SelectionStart = 6
                    umeGebDatF.SelectionLength = 4
                End If
            ElseIf umeGebDatF.SelectionStart = 6 Then
                umeGebDatF.SelectionStart = 6
                umeGebDatF.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Because of the intLastField check, only the first click after entering the field snaps the
    ''' selection. Later clicks in the same field leave the caret where it lands.
    ''' </summary>
    Private Sub umeGebDatF_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles umeGebDatF.MouseClick
        'Selektieren des gesamten Textinhaltes einer Zelle. Markieren des Tages, Monates und Jahres, je nach Maus-Click.
        If intLastField <> umeGebDatF.TabIndex Then
            ' Positions 0-2 select the day, 3-4 the month and 5 or more the year. For example, a
            ' click at position 7 gives SelectionStart 6 and SelectionLength 4, which is the year.
            If umeGebDatF.SelectionStart = 0 Or umeGebDatF.SelectionStart = 1 Or umeGebDatF.SelectionStart = 2 Then
                umeGebDatF.SelectionStart = 0
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart = 2 Or umeGebDatF.SelectionStart = 3 Or umeGebDatF.SelectionStart = 4 Then
                umeGebDatF.SelectionStart = 3
                umeGebDatF.SelectionLength = 2
            ElseIf umeGebDatF.SelectionStart >= 5 Then
                umeGebDatF.SelectionStart = 6
                umeGebDatF.SelectionLength = 4
            End If
            intLastField = umeGebDatF.TabIndex
        End If
    End Sub


    ''' <summary>
    ''' One handler serves all four number fields through late binding on sender. Like the date
    ''' field, it selects the whole text only on the first click after focus comes from another
    ''' field.
    ''' </summary>
    Private Sub on_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles umeAHVN.MouseClick, umeAHV.MouseClick, umeAHVF.MouseClick, umeAHVFN.MouseClick
        'Selektieren des gesamten Textinhaltes einer Zelle
        If intLastField <> sender.tabindex Then
            sender.selectAll()
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Shows the lbUID warning unless the text matches the pattern. Empty or blank text counts as
    ''' valid and hides the warning.
    ''' </summary>
    Private Sub UID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUID.Leave
        Dim strUID As String
        Dim strField As String
        Dim intLeerFeld As Integer
        Dim bolOKKrit As Boolean = True

        strUID = sender.text
        If strUID.Trim.Length > 0 Then
            'Prüfen ob Länge min. 15 Stellen ist
            If strUID.Trim.Length < 15 Then
                ' Trimmed text shorter than 15 characters fails even if every character it has
                ' fits the pattern.
                bolOKKrit = False
            End If

            ' Checks each character by its 1-based position, for example ABC-123.456.789.
            ' Positions 8, 12 and anything past 30 take any character.
            For intLeerFeld = 1 To strUID.Length
                'Einzelnes Feld aus String extrahieren. Dazu 1 beginnen, da String 1 beginnt! (nicht 0!)
                strField = Mid$(strUID, intLeerFeld, 1)
                Select Case intLeerFeld
                    Case 1, 2, 3
                        ' InStr here compares case-sensitively against capitals, so a lowercase
                        ' letter fails.
                        If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", strField) < 1 Then
                            bolOKKrit = False
                        End If
                    Case 4
                        If strField <> "-" Then
                            bolOKKrit = False
                        End If

                    Case 5, 6, 7, 9, 10, 11, 13, 14, 15
                        If InStr("0123456789", strField) < 1 Then
                            bolOKKrit = False
                        End If
                    Case 16 To 30
                        'Ab hier Buchstaben, Leerzeichen und einige Sonderzeichen möglich
                        If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ /+-\<>", strField) < 1 Then
                            bolOKKrit = False
                        End If
                End Select
            Next intLeerFeld
        End If
        If bolOKKrit = True Then
            lbUID.Visible = False
        Else
            lbUID.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the given folder as the ExpTree1 root. If the folder does not exist, it falls back to
    ''' gstrHauptPfad minus its last character.
    ''' </summary>
    Private Sub DateienInPfadAnzeigen(ByVal strPfad As String)
        ' Die Dateien im angegebenen Pfad im ListView anzeigen
        Try
            If Directory.Exists(strPfad) Then
                Dim cshi As CShItem = ExpTreeLib.CShItem.GetCShItem(strPfad)
                ExpTree1.RootItem = ExpTreeLib.CShItem.GetCShItem(strPfad)

            Else
                strPfad = Mid$(gstrHauptPfad, 1, gstrHauptPfad.Length - 1)
                ' The root is set to the desktop first, and only then to the fallback path.
                ExpTree1.RootItem = ExpTreeLib.CShItem.GetDeskTop
                ExpTree1.RootItem = ExpTreeLib.CShItem.GetCShItem(strPfad)
            End If
        Catch ex As Exception
            MsgBox("Fehler in Explorer! " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        ' The tree is refreshed even when the try block failed.
        ExpTree1.Refresh()
    End Sub

    ''' <summary>
    ''' Each list item's Tag holds the CShItem for its entry. Folders and non-.docx files show a
    ''' message instead of a preview.
    ''' </summary>
    Private Sub lv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lv1.SelectedIndexChanged
        Dim strDokPfad As String
        Dim cshi As ExpTreeLib.CShItem
        Try
            If IsNothing(lv1.SelectedItems) OrElse lv1.SelectedItems.Count < 1 Then Exit Sub
            cshi = lv1.SelectedItems(0).Tag
            If cshi.IsFolder = False Then
                strDokPfad = cshi.Path

                ' Mid$ is 1-based, so a start of Length-4 takes the last five characters. For
                ' "a.docx" (length 6) it starts at 2 and yields ".docx".
                If Mid$(strDokPfad.Trim, strDokPfad.Length - 4, 5).ToUpper = ".DOCX" Then
                    If cbVorschau.Checked Then
                        'die Inhalte der Combobox seitennummer löschen, damit diese wieder richtig gefüllt wird.
                        ucSeite.Items.Clear()

                        'Die Vorschau muss spätestens jetzt auf die Seite 1 des Dokumentes gestellt werden.
                        intSeitenNummer = 0

                        ' The page combo was emptied just before this call, so PreviewDok rebuilds
                        ' it from the new document's page count.
                        Call PreviewDok(strDokPfad)
                    Else
                        UltraPictureBoxPreview.Image = Nothing
                        ulKeinDokument.Visible = True
                        ulKeinDokument.Text = "Vorschau ausgeschaltet."
                    End If
                Else
                    UltraPictureBoxPreview.Image = Nothing
                    ulKeinDokument.Visible = True
                    ulKeinDokument.Text = "Keine Vorschau möglich!"
                End If
            Else
                UltraPictureBoxPreview.Image = Nothing
                ulKeinDokument.Visible = True
                ulKeinDokument.Text = "Keine Vorschau möglich!"
            End If


        Catch ex As Exception
            MsgBox("Fehler in ExpTree 16!", MsgBoxStyle.Critical, "SIEMI")
        End Try


    End Sub

    ''' <summary>
    ''' Runs AfterNodeSelect again for the selected tree folder so the file list is re-read.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Call AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)
        ExpTree1.Refresh()
    End Sub

    ''' <summary>
    ''' Renders one page of a .docx into UltraPictureBoxPreview. The page comes from
    ''' intSeitenNummer, not from intSeite.
    ''' </summary>
    Private Sub PreviewDok(ByVal strDok As String, Optional ByVal intSeite As Short = 0)
        'Seite im Nachbarverzeichniss anzeigen.
        If strDok.Trim.Length > 0 Then
            Dim strTemp As String
            strTemp = strDok
            Try
                If System.IO.File.Exists(strDok) = True Then
                    ulKeinDokument.Visible = False
                    ' GemBox needs the license set before DocumentModel.Load.
                    ComponentInfo.SetLicense("YOUR-LICENSE-KEY")
                    Dim document As DocumentModel = DocumentModel.Load(strTemp, LoadOptions.DocxDefault)
                    Dim intSeitenzahl As Integer
                    ' The page list is built only while the combo is empty, which is why callers
                    ' clear it when a different document is chosen. For page changes in the same
                    ' document it is kept.
                    If ucSeite.Items.Count = 0 Then
                        intSeitenzahl = document.GetPaginator.Pages.Count
                        ucSeite.Items.Clear()
                        ucSeite.Items.Add("1")
                        ' Only the first 8 pages are offered. A 12-page document gives the items
                        ' "1" to "8" after a notice.
                        If intSeitenzahl > 8 Then
                            MsgBox("Es können max. 8 Seiten angezeigt werden!", MsgBoxStyle.Information, "SIEMI")
                            intSeitenzahl = 8
                        End If
                        For intK As Integer = 2 To intSeitenzahl
                            ucSeite.Items.Add(CStr(intK))
                        Next
                    End If
                    ' The zero-based combo index and intSeitenNummer match: item "3" has index 2.
                    ucSeite.SelectedIndex = intSeitenNummer
                    ' The page image is copied into its own bitmap, so the stream can be released
                    ' once the image has been read.
                    Dim imageStream As MemoryStream = New MemoryStream

                    ' GemBox's PageNumber is zero-based. intSeitenNummer 2 renders the third page,
                    ' which matches the combo item "3".
                    Select Case intSeitenNummer
                        Case 0
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 0})
                        Case 1
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 1})
                        Case 2
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 2})
                        Case 3
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 3})
                        Case 4
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 4})
                        Case 5
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 5})
                        Case 6
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 6})
                        Case 7
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 7})
                        Case 8
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 8})
                        Case Else
                            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 9})
                    End Select
                    ' The PNG is copied into its own Bitmap, so the stream-backed image can be
                    ' disposed at the end of the Using block. The previous image is disposed only
                    ' after the new one is assigned.
                    Using imgTemp As Image = Image.FromStream(imageStream)
                        Dim oldImage As Image = TryCast(UltraPictureBoxPreview.Image, Image)
                        UltraPictureBoxPreview.Image = New Bitmap(imgTemp)
                        If oldImage IsNot Nothing Then oldImage.Dispose()
                    End Using
                    imageStream.Dispose()
                    UltraPictureBoxPreview.AutoSize = True
                    intPictureW = UltraPictureBoxPreview.Image.Width()
                    intPictureH = UltraPictureBoxPreview.Image.Height()
                    ' The zoom is a factor in tenths from 1 to 10. Any stored value outside that
                    ' range is reset to 10, which is full size.
                    If intZoomVorschau < 1 Or intZoomVorschau > 10 Then
                        intZoomVorschau = 10
                    End If
                    UltraTrackBarPreview.Value = intZoomVorschau
                    UltraPictureBoxPreview.ScaleImage = Infragistics.Win.ScaleImage.Always
                    ' The display size is the rendered size times the zoom in tenths. An 800 x
                    ' 1100 px page at zoom 5 becomes 400 x 550.
                    UltraPictureBoxPreview.Width = intPictureW * UltraTrackBarPreview.Value / 10
                    UltraPictureBoxPreview.Height = intPictureH * UltraTrackBarPreview.Value / 10
                    UltraPictureBoxPreview.Refresh()
                Else
                    ulKeinDokument.Visible = True
                    ulKeinDokument.Text = "Dokument " & strTemp & " nicht vorhanden!"
                End If

            Catch ex As Exception
                MsgBox("Fehler beim Anzeigen der letzten Rechnung! " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Re-renders the current list selection when preview is switched on and clears the image when
    ''' it is switched off. Because it does not clear ucSeite or intSeitenNummer, the page chosen in
    ''' the combo is kept, which ucSeite_ValueChanged relies on.
    ''' </summary>
    Private Sub cbVorschau_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVorschau.CheckedChanged
        Dim strDokPfad As String
        Dim cshi As ExpTreeLib.CShItem
        Try
            If cbVorschau.Checked Then
                If IsNothing(lv1.SelectedItems) OrElse lv1.SelectedItems.Count < 1 Then
                    UltraPictureBoxPreview.Image = Nothing
                    Exit Sub
                End If
                cshi = lv1.SelectedItems(0).Tag
                If cshi.IsFolder = False Then
                    strDokPfad = cshi.Path

                    If Mid$(strDokPfad.Trim, strDokPfad.Length - 4, 5).ToUpper = ".DOCX" Then
                        Call PreviewDok(strDokPfad)
                    Else
                        UltraPictureBoxPreview.Image = Nothing
                        ulKeinDokument.Visible = True
                        ulKeinDokument.Text = "Keine Vorschau möglich!"
                    End If
                Else
                    UltraPictureBoxPreview.Image = Nothing
                    ulKeinDokument.Visible = True
                    ulKeinDokument.Text = "Keine Vorschau möglich!"
                End If
            Else
                UltraPictureBoxPreview.Image = Nothing
            End If
        Catch ex As Exception
            MsgBox("Fehler in ExpTree 16!", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    ''' <summary>
    ''' Only acts while tab index 4 is selected. The value is stored in intZoomVorschau so that the
    ''' next PreviewDok starts at the same zoom.
    ''' </summary>
    Private Sub UltraTrackBarPreview_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles UltraTrackBarPreview.ValueChanged
        If TabControl1.SelectedIndex = 4 Then
            intZoomVorschau = UltraTrackBarPreview.Value
            Call Zoom()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same tenths formula as PreviewDok on the stored page size, without rendering again.
    ''' Nothing is resized while preview is off.
    ''' </summary>
    Private Sub Zoom()
        If cbVorschau.Checked Then
            UltraPictureBoxPreview.Width = intPictureW * UltraTrackBarPreview.Value / 10
            UltraPictureBoxPreview.Height = intPictureH * UltraTrackBarPreview.Value / 10
        End If
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, so it is clamped to the range 0 to 8 before
    ''' re-rendering.
    ''' </summary>
    Private Sub ucSeite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ucSeite.ValueChanged
        intSeitenNummer = ucSeite.SelectedIndex

        If intSeitenNummer < 0 Then
            intSeitenNummer = 0
        ElseIf intSeitenNummer > 8 Then
            intSeitenNummer = 8
        End If
        ' This reuses the preview toggle handler to render the chosen page of the selected
        ' document.
        Call cbVorschau_CheckedChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Skipped until bolGestartet is set. The width is stored only while the tree is visible, and
    ''' then GitterFormatieren runs.
    ''' </summary>
    Private Sub ExpTree1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExpTree1.Resize
        If bolGestartet = True Then
            If ExpTree1.Visible Then
                intExpTree = ExpTree1.Width
            End If
            Call GitterFormatieren()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the address list when this option changes, but only after startup.
    ''' </summary>
    Private Sub cbMitGesp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMitGesp.CheckedChanged
        If bolGestartet = True Then
            Call PopulateAdressen()
        End If
    End Sub

    ''' <summary>
    ''' Same reload as cbMitGesp, for the second filter option.
    ''' </summary>
    Private Sub cboUAdressen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUAdressen.CheckedChanged
        If bolGestartet = True Then
            Call PopulateAdressen()
        End If
    End Sub

    Private Sub btnAnhangNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' Pastes the path held in strDateiZwischenablage into the folder selected in ExpTree1. The
    ''' value is accepted only if it ends with the "¦SIEMI" marker that btnDateiKopieren appends,
    ''' and those 6 characters are stripped off first.
    ''' </summary>
    Private Sub btnDateiEinfuegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDateiEinfuegen.Click
        'Zuerst erst zu überprüfen, ob Dateipfad in Zwischenablage!
        If Len(strDateiZwischenablage) > 0 Then
            If Mid$(strDateiZwischenablage, strDateiZwischenablage.Length - 5, 6) = "¦SIEMI" Then
                Dim strDateiEinfuegen As String = Mid$(strDateiZwischenablage, 1, strDateiZwischenablage.Length - 6)

                Try
                    Dim strDateiName As String
                    Dim strDateiZielpfad As String
                    Dim strSelectedPath As String = ExpTree1.SelectedItem.Path
                    If strSelectedPath.Length > 0 Then
                        'jetzt Dateiname aus Pfad selektieren
                        Dim strTemp() As String = Split(strDateiEinfuegen, "\")
                        ' The file name is the part after the last backslash.
                        strDateiName = strTemp(strTemp.Length - 1)
                        strDateiZielpfad = strSelectedPath & "\" & strDateiName

                        'Datei vorhanden? Wenn ja Dateinamen ändern
                        If File.Exists(strDateiZielpfad) Then
                            ' On a name clash, "-Kopie" goes before the last extension, so
                            ' "Brief.docx" becomes "Brief-Kopie.docx" and a name without a dot
                            ' just gets "-Kopie" added. The rename is tried only once.
                            Dim strTempD() As String = Split(strDateiName, ".")
                            Dim intDateiLaenge As Integer = strTempD.Length
                            Dim strTempA As String = ""
                            If intDateiLaenge > 1 Then
                                For intB As Integer = 0 To intDateiLaenge - 2
                                    strTempA = strTempA & strTempD(intB)
                                Next
                                strTempA = strTempA & "-Kopie" & "." & strTempD(intDateiLaenge - 1)
                            Else
                                strTempA = strTempD(0)
                                strTempA = strTempA & "-Kopie"
                            End If
                            strDateiZielpfad = strSelectedPath & "\" & strTempA

                        End If
                        ' Copying needs both an existing source and a free target. In every other
                        ' case the "already exists" message is shown, including when the source is
                        ' gone.
                        If File.Exists(strDateiEinfuegen) And Not File.Exists(strDateiZielpfad) Then
                            File.Copy(strDateiEinfuegen, strDateiZielpfad)
                            'Datei im ExpTree neu einlesen
                            AfterNodeSelect(strSelectedPath, LastSelectedCSI)
                        Else
                            MsgBox("" & strDateiZielpfad & " bereits vorhanden!", MsgBoxStyle.Information, "SIEMI")
                        End If


                    End If
                Catch ex As Exception
                    MsgBox("Fehler in Explorer! Fehler: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            Else
                MsgBox("Bitte zuerst eine Datei kopieren! (in SIEMI, Adressen bearbeiten)", MsgBoxStyle.Information, "SIEMI")
                Exit Sub
            End If
        Else
            MsgBox("Bitte zuerst eine Datei kopieren!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Stores the selected entry's path plus the "¦SIEMI" marker in strDateiZwischenablage rather
    ''' than on the system clipboard. btnDateiEinfuegen checks for this marker.
    ''' </summary>
    Private Sub btnDateiKopieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDateiKopieren.Click
        Try
            If lv1.SelectedItems.Count > 0 Then
                Dim cshi As ExpTreeLib.CShItem = lv1.SelectedItems(0).Tag
                strDateiZwischenablage = cshi.Path & "¦SIEMI"
            End If

        Catch ex As Exception
            MsgBox("Fehler in Explorer! Fehler: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    Private Sub TabPage1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Click
    End Sub

    ''' <summary>
    ''' Digits are rejected for the country field with a beep.
    ''' </summary>
    Private Sub txtLand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLand.KeyPress
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = True
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Gets an attachment number from the selected file's name and saves the matching blob into the
    ''' user's Temp folder.
    ''' </summary>
    Private Sub btnAnhang_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnhang.Click
        Dim strDateiOriginal As String = ""
        Dim strDateiTemp As String = ""
        Dim strPfadRechnungSplit() As String
        Dim strTemp() As String
        Dim strPathtemp As String = ""
        Dim intBlob As Integer
        Dim intAnhangNr As Integer = 0

        If IsNothing(lv1.SelectedItems) OrElse lv1.SelectedItems.Count < 1 Then
            MsgBox("Bitte zuerst eine Rechnung wählen!", MsgBoxStyle.Information, "SIEMI")
            Exit Sub
        End If
        Dim cshi As ExpTreeLib.CShItem = lv1.SelectedItems(0).Tag
        If cshi.IsFolder = False Then
            strDateiOriginal = cshi.Path
            strPfadRechnungSplit = Split(strDateiOriginal, "\")
            'die Gesamtzahl Teile bestimmt ungefähr die Anzahl der Unterordner
            If strPfadRechnungSplit.Length > 0 Then
                ' Keeps only the file name, then takes the part before its first dot.
                strDateiOriginal = strPfadRechnungSplit(strPfadRechnungSplit.Length - 1)

                'jetzt Dateiname aus Pfad selektieren
                strTemp = Split(strDateiOriginal, ".")
                If strTemp.Length >= 0 Then
                    ' Skips the first two characters and requires the rest to be numeric:
                    ' "XY1234.docx" gives 1234. Math.Max keeps the length at 0 or more for names
                    ' shorter than two characters.
                    If IsNumeric(Mid$(strTemp(0), 3, Math.Max(0, strTemp(0).Length - 2))) Then
                        intAnhangNr = Mid$(strTemp(0), 3, strTemp(0).Length - 2)
                    End If
                End If
            End If
        End If

        ' The number stays 0 for folders, non-numeric names or a value of 0, and then the user is
        ' asked to choose an invoice.
        If intAnhangNr > 0 Then

            ' The result is read as "name;blobId", split at the semicolon.
            strPathtemp = AnhangDatenLesen(intAnhangNr, "F")

            If strPathtemp.Trim.Length > 0 Then
                'jetzt Dateiname und BlopID auslesen
                strTemp = Split(strPathtemp, ";")
                strDateiOriginal = strTemp(0)
                intBlob = strTemp(1)

            End If
            ' Without a stored name, the temp file is written as DateiNeu.PDF.
            If strDateiOriginal.Trim.Length = 0 Then
                strDateiOriginal = "DateiNeu.PDF"
            End If

            ' A blob id of 0 or less, including when no data was found, means no attachment
            ' exists.
            If intBlob > 0 Then
                strDateiTemp = GetUserDataPath()
                strDateiTemp = strDateiTemp & "Temp\" & strDateiOriginal
                Call SqlBlobRead(intBlob, strDateiTemp, True)
            Else
                MsgBox("Kein Anhang zur Rechnungs-Nr. " & intAnhangNr & " vorhanden!", MsgBoxStyle.Information, "SIEMI")
            End If
        Else
            MsgBox("Bitte zuerst eine Rechnung wählen!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub


End Class
