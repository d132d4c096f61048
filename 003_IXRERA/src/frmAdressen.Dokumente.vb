' Shows the folder and file listing of the address form's document tree, and creates, opens and
' deletes documents from it. When a node is picked in ExpTree1, AfterNodeSelect fills lv1 with
' subfolders and files, adding date, size, type and, for Word files, the document title, filtered
' by the extension chosen in cb1. The new-file buttons and btnDelDatei change the selected folder
' and then call AfterNodeSelect again with LastSelectedCSI to relist it. Event1 is shared state:
' AfterNodeSelect waits on it before filling lv1, and LoadLV1Images resets it and starts a thread
' that sets it. lblSuchschluessel4 holds the path segment set by SuchschluesselWechsel, which
' DelTree and btnText_Click combine with gstrHauptPfad.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports ExpTreeLib
Imports DocumentFormat.OpenXml.Packaging

Partial Public Class frmAdressen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lv1 for the tree node CSI, whose path is pathName. CSI is kept in LastSelectedCSI
    ''' so that the delete and create handlers can relist the same node later.
    ''' </summary>
    Private Sub AfterNodeSelect(ByVal pathName As String, ByVal CSI As CShItem) Handles ExpTree1.ExpTreeNodeSelected
        Dim dirList As New ArrayList                        'dirList will store the directory listing
        Dim filesList As New ArrayList
        Dim ndirs As Integer
        Dim key As String = ""

        Dim strFileSize As String
        strFileSize = "0" 'default

        Cursor.Current = Cursors.AppStarting

        Try
            LastSelectedCSI = CSI

            'get the directory listing
            If CSI.DisplayName.Equals(CShItem.strMyComputer) = True Then
                ' For the My Computer node only directories (the drives) are fetched, so filesList
                ' stays empty.
                dirList = CSI.GetDirectories
            Else
                'get directories and files list only from filesystem
                If (pathName = Mid(gstrHauptPfad, 1, gstrHauptPfad.Length - 1)) Then 'a drive is selected
                    ' Mid drops the last character of gstrHauptPfad, so with gstrHauptPfad
                    ' "D:\Dok\" the test compares against "D:\Dok". When the selected path equals
                    ' the main document path, only its files are listed and its subfolders are
                    ' left out.
                    filesList = CSI.GetFiles
                Else
                    dirList = CSI.GetDirectories
                    filesList = CSI.GetFiles
                End If
            End If

            'get the number of directories and files
            ndirs = dirList.Count + filesList.Count

            ' ndirs is folders plus files; at zero the Else branch clears lv1 and shows
            ' gstrHauptPfad instead.
            If ndirs > 0 Then
                dirList.Sort()                               'sort the listing in ascending order
                filesList.Sort()

                'output the number of filesystem objects in the selected directory
                Me.Text = pathName
                ToolStripStatusLabel2.Text = dirList.Count & " Verzeichnis " & filesList.Count & " Dateien"
                txtPfadDokumente.Text = pathName

                'gather all Directories and Files into one List
                Dim fullList As New ArrayList(ndirs)
                ' Folders are added before files, and each group was sorted separately, so folders
                ' stay ahead of files in lv1.
                fullList.AddRange(dirList)
                fullList.AddRange(filesList)

                ' Waits until Event1 is signalled; LoadLV1Images resets it and DoLoadLv sets it on
                ' a worker thread, so a new listing starts only after the previous run's thread
                ' has signalled.
                Event1.WaitOne()

                Cursor.Current = Cursors.AppStarting

                'prepare ListView for inserting items
                Me.lv1.BeginUpdate()
                ' BeginUpdate and EndUpdate suspend redrawing while the whole list is cleared and
                ' refilled.
                Me.lv1.Items.Clear()
                For Each csiItem As CShItem In fullList
                    ' Subitems are added in a fixed order (date, size, type, title), and the lv1
                    ' columns depend on that order.
                    Dim lvi As New ListViewItem(csiItem.DisplayName)    'add disk name (or any *other name) as the Text for the item
                    With lvi
                        ' A failure reading one entry shows a message, but the item is still
                        ' added, possibly with fewer subitems before the title.
                        Try
                            'SubItem 1: Add Last Write Time information
                            If csiItem.IsDisk = True Then
                                .SubItems.Add("")
                            ElseIf csiItem.LastWriteTime = testTime Then
                                ' Entries whose write time equals testTime get a blank date
                                ' column.
                                .SubItems.Add("")
                            Else
                                .SubItems.Add(csiItem.LastWriteTime)
                            End If

                            'SubItem 2: Add File size information
                            If csiItem.IsDisk = False And csiItem.IsFileSystem = True And csiItem.IsFolder = False Then
                                ' Size is shown only for file-system files that are neither disks
                                ' nor folders. Length in bytes is divided by 1024 and rounded to
                                ' three decimals: 2560 bytes gives 2.5, formatted as "2.500 KB"
                                ' with the current culture's separators; zero gives "0 KB".
                                If csiItem.Length > 0 Then
                                    strFileSize = FormatNumber(Math.Round(csiItem.Length / 1024, 3), 3)
                                Else
                                    strFileSize = "0"
                                End If
                                .SubItems.Add(strFileSize & " KB")
                            Else
                                .SubItems.Add("")
                            End If

                            'SubItem 3: Add Type information
                            .SubItems.Add(csiItem.TypeName)

                        Catch exc As Exception
                            MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try

                        Dim strCSI As String
                        strCSI = csiItem.DisplayName
                        ' The full path is built from pathName and the display name; the extension
                        ' tests below read the last characters of this string.
                        strCSI = pathName & "\" & strCSI

                        'Subitem 4 Titel Word
                        If Mid(strCSI.ToUpper, strCSI.Length - 3, 4) = "DOCX" Then
                            ' Reached when the last four characters are "DOCX" in any case: for
                            ' "brief.docx" (length 10), Mid starts at 7 and returns "DOCX". The
                            ' package is opened read-only and its core Title goes into the title
                            ' column; on any error the exception message is shown there instead.
                            Try
                                Dim doc As WordprocessingDocument = WordprocessingDocument.Open(strCSI, False)

                                doc.DataParts.ToString()

                                key = doc.PackageProperties.Title

                                ' The package is closed before the next entry is processed.
                                doc.Close()

                                If Not String.IsNullOrEmpty(key) Then
                                    .SubItems.Add(key)
                                Else
                                    .SubItems.Add("")
                                End If

                            Catch ex As Exception
                                .SubItems.Add(ex.Message)
                            End Try
                        ElseIf Mid(strCSI.ToUpper, strCSI.Length - 2, 3) = "DOC" Or csiItem.TypeName = "Microsoft Word 97-2003-Dokument" Then
                            ' Legacy Word files, matched by a "DOC" ending ("brief.doc", length 9,
                            ' Mid from 7) or by the Word 97-2003 type name, get their title
                            ' through Word automation. This happens only when bolAnzeigeTitel is
                            ' set; otherwise key stays empty and an empty title column is added.
                            Dim objDSO As Object
                            Dim objDoc As Object

                            key = ""
                            If bolAnzeigeTitel Then
                                ' When only the type name matched, ".DOC" is appended to the path
                                ' that Word will open.
                                If Mid(strCSI.ToUpper, strCSI.Length - 2, 3) <> "DOC" Then
                                    strCSI = strCSI & ".DOC"
                                End If

                                Try
                                    ' GetObject with no path attaches to a running Word instance;
                                    ' if none is running it throws, and a new instance is created.
                                    ' bolWordOpen records which of the two happened.
                                    objDSO = GetObject(, "Word.Application")
                                    bolWordOpen = True

                                Catch ex As Exception
                                    objDSO = CreateObject("Word.Application")
                                    bolWordOpen = False
                                End Try

                                Try
                                    objDSO.Visible = False
                                    objDoc = objDSO.Documents.Open(strCSI, False)

                                    Dim VorlagenDatenBlatt As Object

                                    VorlagenDatenBlatt = objDoc.BuiltInDocumentProperties

                                    If VorlagenDatenBlatt IsNot Nothing Then
                                        ' The title comes from the document's built-in properties;
                                        ' any failure while opening or reading puts the exception
                                        ' message into the title column.
                                        key = VorlagenDatenBlatt("Title").Value
                                    End If

                                    objDoc.Close()

                                Catch ex As Exception
                                    key = ex.Message
                                End Try
                            End If

                            .SubItems.Add(key)
                        Else
                            .SubItems.Add("")
                        End If

                        'use system imagelist to set an image for csi
                        .ImageIndex = SystemImageListManager.GetIconIndex(csiItem, False, False)
                        'store a reference to the CShItem class in the .Tag property of the new item
                        .Tag = csiItem
                    End With

                    ' With "alle" every entry is added; otherwise only entries whose text ends
                    ' with cb1.Text. For example, ".doc" keeps "brief.doc" but drops "brief.docx"
                    ' and any folder. Titles are read before this filter, so skipped entries are
                    ' still opened.
                    If cb1.Text = "alle" Then
                        lv1.Items.Add(lvi)
                    Else
                        If (Strings.Right(lvi.Text, cb1.Text.Length) = cb1.Text) Then
                            lv1.Items.Add(lvi)
                        End If
                    End If

                Next
                Me.lv1.EndUpdate()

                'now that the listview is populated, I can start the listview icons loading
                LoadLV1Images()
            Else
                Me.lv1.Items.Clear()
                ToolStripStatusLabel2.Text = " keine Einträge vorhanden "
                txtPfadDokumente.Text = gstrHauptPfad
            End If

            ' Runs after both branches to update lblSuchschluessel4 from the current tree
            ' selection.
            SuchschluesselWechsel()

        Catch err As Exception
            MsgBox(err.Message, MsgBoxStyle.Critical, "SIEMI")

        End Try
    End Sub
    ''' <summary>
    ''' Resets Event1 to non-signalled and then starts a thread running DoLoadLv, which sets it
    ''' again; the next AfterNodeSelect waits at WaitOne until that happens.
    ''' </summary>
    Private Sub LoadLV1Images()
        Dim ts As ThreadStart = New ThreadStart(AddressOf DoLoadLv)
        Dim t As Thread = New Thread(ts)
        Try
            ' The reset comes before Start, so the thread's Set cannot be undone by this reset.
            Event1.Reset()

            t.Start()
        Catch ex As Exception
            MsgBox("Fehler in ExpTree 13!", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub
    Private Sub DoLoadLv()
        Event1.Set()
    End Sub
    ''' <summary>
    ''' Deletes the first selected entry only if it is a file, the user answers Yes and the file
    ''' still exists; folders are ignored. Afterwards the list is rebuilt.
    ''' </summary>
    Private Sub btnDelDatei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelDatei.Click
        Try
            Dim selCSI As CShItem
            If lv1.SelectedItems.Count > 0 Then
                selCSI = CType(lv1.SelectedItems(0).Tag, CShItem)

                Dim strDatei, strPfad As String
                strDatei = selCSI.Path
                ' strPfad is the path minus the display name: "D:\Dok\K1\a.txt" minus "a.txt"
                ' gives "D:\Dok\K1\". It is passed as pathName, while the entries themselves come
                ' from LastSelectedCSI.
                strPfad = Strings.Left(selCSI.Path, selCSI.Path.Length - selCSI.DisplayName.Length)

                If MsgBox("Datei " & strDatei & " löschen?", MsgBoxStyle.YesNo, "SIEMI") = vbYes Then
                    If selCSI.IsFolder = False Then
                        If System.IO.File.Exists(strDatei) Then
                            System.IO.File.Delete(strDatei)
                            AfterNodeSelect(strPfad, LastSelectedCSI)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler in Explorer! Fehler: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")

        End Try
    End Sub
    ''' <summary>
    ''' Folders are expanded in the tree through ExpandANode; files are passed to Process.Start,
    ''' which opens them with the shell's associated program.
    ''' </summary>
    Private Sub lv1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lv1.DoubleClick
        Try
            If Not IsNothing(lv1.SelectedItems) Then
                If lv1.SelectedItems.Count < 1 Then Return

                Dim selCShItem As CShItem = CType(lv1.SelectedItems(0).Tag, CShItem)
                'before invoking .Path property
                'I first check if SelectedCShItem is Folder because
                'if is Folder there's no need to invoke .Path property to open it

                If selCShItem.IsFolder Then
                    ExpTree1.ExpandANode(selCShItem, True)
                Else
                    Process.Start(selCShItem.Path)
                End If
            End If
        Catch ex As Exception
            MsgBox("Fehler in ExpTree 16!", MsgBoxStyle.Critical, "SIEMI")

        End Try
    End Sub

    ''' <summary>
    ''' Refills cb1 with "alle" plus a fixed set of extensions; SelectedIndex 0 selects "alle", so
    ''' the next listing is unfiltered.
    ''' </summary>
    Private Sub SetUpComboBox()
        Dim strLetzterEintrag As String

        strLetzterEintrag = gstrHauptPfad & lblSuchschluessel4.Text

        Try
            With cb1
                .Items.Clear()
                .Text = ""

                .Items.Add("alle")
                .Items.Add(".dll")
                .Items.Add(".doc")
                .Items.Add(".dot")
                .Items.Add(".docx")
                .Items.Add(".dotx")
                .Items.Add(".exe")
                .Items.Add(".html")
                .Items.Add(".pdf")
                .Items.Add(".txt")
                .Items.Add(".xls")
                .Items.Add(".xlsx")
                .Items.Add(".zip")

                .SelectedIndex = 0

                lv1.Focus()

            End With
        Catch ex As Exception
            MsgBox("Fehler in ExpTree 17!", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes sFolder recursively using the VB Dir enumeration, then reloads the document view
    ''' through DateienInPfadAnzeigen.
    ''' </summary>
    Private Sub DelTree(ByVal sFolder As String)

        ' Rekursives Löschen von Unterverzeichnisse und Dateien
        Dim sTemp As String
        ' With the Directory, Hidden and System flags, Dir also returns subfolders and hidden and
        ' system files, so RmDir later finds the folder empty.
        sTemp = Dir(sFolder & "\*.*", FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.System)
        Do While Len(sTemp) > 0
            If sTemp <> "." And sTemp <> ".." Then
                If (GetAttr(sFolder & "\" & sTemp) And FileAttribute.Directory) = FileAttribute.Directory _
                                        Then
                    DelTree(sFolder & "\" & sTemp)
                    ' The recursive call started its own Dir enumeration, which replaces this
                    ' one's state, so the listing is restarted from the beginning; the subfolder
                    ' just removed no longer appears.
                    sTemp = Dir(sFolder & "\*.*", FileAttribute.Directory Or FileAttribute.Hidden Or FileAttribute.System)
                Else
                    System.IO.File.Delete(sFolder & "\" & sTemp)
                    ' Dir() without arguments continues the current enumeration after a file is
                    ' deleted.
                    sTemp = Dir()
                End If
            Else
                ' "." and ".." are skipped.
                sTemp = Dir()
            End If
        Loop
        'Löschen des aktuellen Verzeichnisses
        Try
            RmDir(sFolder)
        Catch
            MsgBox("Fehler beim Löschen des Ordners!", MsgBoxStyle.Critical, "SIEMI")
        End Try

        Dim strLetzterEintrag As String
        Try

            ' The view is reloaded for gstrHauptPfad plus lblSuchschluessel4; if building that
            ' path throws, the outer Catch falls back to gstrHauptPfad alone.
            strLetzterEintrag = gstrHauptPfad & lblSuchschluessel4.Text
            Try
                DateienInPfadAnzeigen(strLetzterEintrag)

            Catch
                MsgBox("Dokumentepfad nicht vorhanden! Bitte wählen Sie ein gültiges Verzeichnis! Fehler: ", MsgBoxStyle.Critical, "SIEMI")
            End Try

        Catch
            Try
                DateienInPfadAnzeigen(gstrHauptPfad)

            Catch
                MsgBox("Dokumentepfad nicht vorhanden! Bitte wählen Sie ein gültiges Verzeichnis! Fehler: ", MsgBoxStyle.Critical, "SIEMI")
            End Try
        End Try


    End Sub

    ''' <summary>
    ''' Sets lblSuchschluessel4 to the segment of the selected tree path at index (parts of
    ''' gstrHauptPfad − 1). Example: "D:\Dok\" splits into {"D:","Dok",""}, 3 parts, so i = 2;
    ''' "D:\Dok\K1\Briefe" gives "K1".
    ''' </summary>
    Private Sub SuchschluesselWechsel()
        Dim i As Integer
        Dim strTeil As String

        Dim teile() As String = Split(gstrHauptPfad, "\")
        Dim teileMandant As Array = Split(ExpTree1.SelectedItem.Path, "\")

        Dim iHauptpfad As Integer
        Dim iMandantpfad As Integer

        iHauptpfad = teile.Length                          'Zeichenanzahl Grundpfad
        iMandantpfad = teileMandant.Length                 'Zeichenanzahl unter Mandantenpfad


        ' If the selected path has fewer parts than the main path, the label keeps its previous
        ' value.
        If iHauptpfad <= iMandantpfad Then
            i = iHauptpfad - 1
            strTeil = teileMandant.GetValue(i)
            lblSuchschluessel4.Text = strTeil
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a DOCX template and a file name, copies the template from the Vorlagen
    ''' folder under gstrHauptPfad into the selected tree folder, opens the copy and relists the
    ''' folder.
    ''' </summary>
    Private Sub btnWord_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnWord.Click
        Cursor.Current = Cursors.AppStarting

        Dim newFile As String
        Dim strVorlage As String
        Dim oldFile As String
        Dim filePath As String
        Dim CreateFile As Boolean = True

        oldFile = gstrHauptPfad & "Vorlagen\SIEMI.DOCX"
        newFile = "Neue_Datei.DOCX"

        filePath = ExpTree1.SelectedItem.Path & "\" & newFile

        Dim frm As New frmWordvorlagen

        frm.TopMost = True
        frm.strFilter = ".DOCX"
        frm.VorlagenEinlesen()

        ' Show the form as a modal dialog box. 
        If frm.ShowDialog(Me) = DialogResult.OK Then
            PopulateAdressengruppen()

            strVorlage = frm.strVorlage
            newFile = frm.strDateiName

            ' ".DOCX" is appended unless the name already ends with it in any case: "Angebot.docx"
            ' is kept, while "Brief" (length 5, not > 5) becomes "Brief.DOCX".
            If newFile.Length > 5 Then
                If Mid(newFile.ToUpper, newFile.Length - 4, 5) <> ".DOCX" Then
                    newFile = newFile & ".DOCX"
                End If
            Else
                newFile = newFile & ".DOCX"
            End If

            oldFile = gstrHauptPfad & "Vorlagen\" & strVorlage

            If System.IO.File.Exists(oldFile) = False Then
                MsgBox("Die Vorlagendatei " & oldFile & " ist nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                CreateFile = False
            End If
        Else
            CreateFile = False
        End If

        ' The dialog is disposed only after its template and file name have been read.
        frm.Dispose()

        Try
            If CreateFile = True Then
                filePath = ExpTree1.SelectedItem.Path & "\" & newFile
                ' With overwrite False, Copy throws when the target exists. Any exception here
                ' shows the "already exists" message and exits without relisting.
                File.Copy(oldFile, filePath, False)
                Process.Start(filePath)
            End If
        Catch
            MsgBox("Datei mit diesem Namen existiert bereits!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try


        ' Relists the selected folder so the new file appears, then refreshes the tree.
        AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)

        ExpTree1.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the same flow as btnWord_Click, but with the ".XLSX" filter and extension.
    ''' </summary>
    Private Sub btnExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcel.Click
        Cursor.Current = Cursors.AppStarting

        Dim newFile As String
        Dim strVorlage As String
        Dim oldFile As String
        Dim filePath As String
        Dim CreateFile As Boolean = True

        ' These DOCX defaults are replaced when the dialog returns OK; otherwise no file is
        ' created.
        oldFile = gstrHauptPfad & "Vorlagen\SIEMI.DOCX"
        newFile = "Neue_Datei.DOCX"

        filePath = ExpTree1.SelectedItem.Path & "\" & newFile

        Dim frm As New frmWordvorlagen
        frm.TopMost = True
        frm.Text = ""
        frm.strFilter = ".XLSX"
        frm.VorlagenEinlesen()

        ' Show the form as a modal dialog box. 
        If frm.ShowDialog(Me) = DialogResult.OK Then
            PopulateAdressengruppen()

            strVorlage = frm.strVorlage
            newFile = frm.strDateiName

            If newFile.Length > 5 Then
                If Mid(newFile.ToUpper, newFile.Length - 4, 5) <> ".XLSX" Then
                    newFile = newFile & ".XLSX"
                End If
            Else
                newFile = newFile & ".XLSX"
            End If

            oldFile = gstrHauptPfad & "Vorlagen\" & strVorlage

            If System.IO.File.Exists(oldFile) = False Then
                MsgBox("Die Vorlagendatei " & oldFile & " ist nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                CreateFile = False
            End If
        Else
            CreateFile = False
        End If

        frm.Dispose()

        Try
            If CreateFile = True Then
                filePath = ExpTree1.SelectedItem.Path & "\" & newFile
                File.Copy(oldFile, filePath, False)
                Process.Start(filePath)
            End If
        Catch
            MsgBox("Datei mit diesem Namen existiert bereits!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try

        AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)

        ExpTree1.Refresh()

    End Sub

    ''' <summary>
    ''' Creates a text file from the Text.txt template in the selected tree folder. An empty name,
    ''' which is also what InputBox returns on Cancel, exits before anything is done.
    ''' </summary>
    Private Sub btnText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnText.Click
        Dim newFile As String
        Dim fName As String

        fName = InputBox("Bitte Dateinamen für das Textdokument eingeben (ohne .TXT):", "SIEMI - Dateinamen eingeben")

        If fName = "" Then
            Exit Sub
        End If

        If Not System.IO.Directory.Exists(gstrHauptPfad & lblSuchschluessel4.Text) Then
            ' If the folder gstrHauptPfad plus lblSuchschluessel4 is missing, btnNeu4_Click is run
            ' first.
            btnNeu4_Click(sender, e)
        End If

        If System.IO.File.Exists(strVorlagenPfad & "Text.txt") = False Then
            MsgBox("Die Vorlagendatei " & strVorlagenPfad & "Text.txt ist nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End If

        Try
            ' Copies with overwrite False, so an existing name throws and is reported by the Catch
            ' below.
            System.IO.File.Copy(strVorlagenPfad & "Text.txt", ExpTree1.SelectedItem.Path & "\" & fName & ".txt", False)
            newFile = ExpTree1.SelectedItem.Path & "\" & fName
            ' fName becomes the full path without extension. Example: node "D:\Dok\K1", input
            ' "Notiz" gives "D:\Dok\K1\Notiz", which is opened below as
            ' "D:\Dok\K1\Notiz.txt".
            fName = newFile
        Catch
            MsgBox("Datei mit diesem Namen existiert bereits!", MsgBoxStyle.Critical, "SIEMI")
            Exit Sub
        End Try

        newFile = fName & ".txt"
        Process.Start(newFile)

        AfterNodeSelect(ExpTree1.SelectedItem.Path, LastSelectedCSI)
        ExpTree1.Refresh()

    End Sub

    ''' <summary>
    ''' Selects the grid row for group code strCode by counting the rows of firm gFirma, ordered by
    ''' Code, that come before the first match. With codes A, B, C and strCode "B", Zeile is 1. If
    ''' nothing matches, Zeile equals the number of rows read; an empty code does nothing.
    ''' </summary>
    Private Sub ZeileMarkierenAdressenGruppen(ByVal strCode As String)
        Dim command As SqlCommand
        Dim reader As SqlDataReader
        Dim Zeile As Integer
        Dim Anzahl As Integer

        If strCode.Length > 0 Then

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlString = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
            SqlString = SqlString & "FirmaID = @FirmaID Order By Code"

            command = New SqlCommand
            Try
                command.Connection = SqlConnection1
                command.CommandText = SqlString
                ' The firm id is passed as a parameter rather than concatenated into the SQL text.
                command.Parameters.AddWithValue("@FirmaID", gFirma)
                reader = command.ExecuteReader()
                Zeile = 0
                While reader.Read
                    ' Column 1 is Code in the select list.
                    If reader.GetString(1) = strCode Then
                        Exit While
                    End If
                    Zeile = Zeile + 1
                End While
                reader.Close()
            Catch exc As Exception
                MsgBox(exc.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            SqlConnection1.Close()

            Dim vManager As BindingManagerBase = _
                DataGridAdressenGruppen.BindingContext(DataGridAdressenGruppen.DataSource, DataGridAdressenGruppen.DataMember)

            ' Anzahl is the row count of the grid's binding manager; the check below keeps
            ' Rows(Zeile) inside that range.
            Anzahl = vManager.Count()

            If Zeile < Anzahl Then
                DataGridAdressenGruppen.CurrentCell = DataGridAdressenGruppen.Rows(Zeile).Cells(1)
                DataGridAdressenGruppen.Rows(Zeile).Selected = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hands a mailto: URI with the trimmed address to the default mail handler. The length check
    ''' uses the untrimmed text, so text made only of spaces passes and yields a bare "mailto:".
    ''' </summary>
    Private Sub btnEmail1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmail1.Click
        If txtEmail1.Text.Length > 0 Then
            Dim strEmail As String
            strEmail = txtEmail1.Text.Trim
            Process.Start("mailto:" & strEmail)
        Else
            MsgBox("Bitte geben Sie eine korrekte E-Mail-Adresse ein!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Same as btnEmail1_Click, for txtEmail2.
    ''' </summary>
    Private Sub btnEmail2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmail2.Click
        If txtEmail2.Text.Length > 0 Then
            Dim strEmail As String
            strEmail = txtEmail2.Text.Trim
            Process.Start("mailto:" & strEmail)
        Else
            MsgBox("Bitte geben Sie eine korrekte E-Mail-Adresse ein!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Same as btnEmail1_Click, for txtEmail3.
    ''' </summary>
    Private Sub btnEmail3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmail3.Click
        If txtEmail3.Text.Length > 0 Then
            Dim strEmail As String
            strEmail = txtEmail3.Text.Trim
            Process.Start("mailto:" & strEmail)
        Else
            MsgBox("Bitte geben Sie eine korrekte E-Mail-Adresse ein!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Same as btnEmail1_Click, for txtEmail4.
    ''' </summary>
    Private Sub btnEmail4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEmail4.Click
        If txtEmail4.Text.Length > 0 Then
            Dim strEmail As String
            strEmail = txtEmail4.Text.Trim
            Process.Start("mailto:" & strEmail)
        Else
            MsgBox("Bitte geben Sie eine korrekte E-Mail-Adresse ein!", MsgBoxStyle.Information, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Passes the trimmed homepage text to the shell; any failure to start it shows the message
    ''' instead.
    ''' </summary>
    Private Sub btnHomepage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHomepage.Click
        Try
            Process.Start(txtHomepage.Text.Trim)
        Catch
            MsgBox("Bitte geben Sie eine korrekte Hompepage ein!", MsgBoxStyle.Information, "SIEMI")
        End Try
    End Sub
End Class
