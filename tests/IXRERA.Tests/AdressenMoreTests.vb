Imports System.Reflection
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>
''' Stammdaten › Adressen (ST-01f vCard, ST-01g e-mail/homepage, ST-01k documents tab), run through the form's own code behind the login.
''' </summary>
<Collection("Program")>
Public Class AdressenMoreTests
    Private ReadOnly session As ProgramSession
    Private ReadOnly dokumente As String
    Public Sub New(s As ProgramSession)
        session = s
        ' The documents root under the session's data folder, with a trailing separator. It is
        ' written into the firm record as PfadDokumente, and each address's folder is expected
        ' beneath it, named by the search key.
        dokumente = Path.Combine(session.DataFolder, "q3Dokumente") & Path.DirectorySeparatorChar
    End Sub

    <Fact>
    Public Sub VCardFuelltNeueAdresse()
        Dim vcf = Path.Combine(session.DataFolder, "q3-muster.vcf")
        ' A version 2.1 card holding name, title, work phone, work fax, work address and URL. The
        ' query below checks where each of these fields lands in mAdressen.
        File.WriteAllText(vcf, String.Join(vbCrLf, {"BEGIN:VCARD", "VERSION:2.1", "FN:Hanna Qdrei", "N:Qdrei;Hanna", "TITLE:Architektin",
            "TEL;WORK;VOICE:044 111 22 33", "TEL;WORK;FAX:044 111 22 34", "ADR;WORK:;;Seestrasse 5;Küsnacht;;8700;Schweiz",
            "URL;WORK:http://www.qdrei.ch", "END:VCARD", ""}))
        Dim leer = Path.Combine(session.DataFolder, "q3-leer.vcf")
        File.WriteAllText(leer, "")
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.Click(f.UltraButton3)
            ' an empty card is refused, a cancelled dialog fills nothing
            FileDialogs.Answer(leer)
            ' The empty file is expected to give exactly one message. Answering the next dialog
            ' with Nothing, as a cancel, must add no message and leave the name empty.
            ProgramSession.Click(f.btnvCard)
            FileDialogs.Answer(Nothing)
            ProgramSession.Click(f.btnvCard)
            Assert.Equal("", f.txtName.Text)
            Assert.Equal({"vCard konnte nicht gelesen werden!"}, boxes.Texts)
            FileDialogs.Answer(vcf)
            ProgramSession.Click(f.btnvCard)
            ' The address is expected under the search key made of the upper-cased surname and
            ' first name separated by a space, which the query below uses.
            ProgramSession.Click(f.btnNeu1)
            Assert.Single(boxes.Texts)
            Using c As New SqlConnection(myConnectionString), cmd As New SqlCommand("SELECT Name, VorName, Strasse, PLZ, Ort, Tel1B, Tel1, Tel2B, Tel2, Homepage, Zusatz1 FROM mAdressen WHERE Suchschluessel = 'QDREI HANNA'", c)
                c.Open()
                Using r = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal({"Qdrei", "Hanna", "Seestrasse 5", "8700", "Küsnacht", "G", "044 111 22 33", "F", "044 111 22 34", "www.qdrei.ch", "Architektin"},
                                 Enumerable.Range(0, r.FieldCount).Select(Function(i) CStr(r(i))))
                End Using
            End Using
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    ''' <summary>Writes a .docx with the given title; each text is a page.</summary>
    Private Shared Sub Docx(datei As String, titel As String, ParamArray seiten As String())
        ' A paragraph holding a page break is added before every page except the first, so n texts
        ' give n pages. The title goes into the package's core properties, which the file list is
        ' expected to show.
        Using doc = WordprocessingDocument.Create(datei, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim body As New W.Body
            For i = 0 To seiten.Length - 1
                If i > 0 Then body.AppendChild(New W.Paragraph(New W.Run(New W.Break With {.Type = W.BreakValues.Page})))
                body.AppendChild(New W.Paragraph(New W.Run(New W.Text(seiten(i)))))
            Next
            doc.AddMainDocumentPart().Document = New W.Document(body)
            doc.PackageProperties.Title = titel
        End Using
    End Sub

    ''' <summary>Documents folder with the templates Vorlagen\SIEMI.DOCX and Offerte.DOCX; a new address with its folder, shown on the Dokumente tab.</summary>
    Private Function DokumenteVorbereiten(key As String) As frmAdressen
        ' Both templates are rewritten on every call, so tests that share the documents root start
        ' from the same files.
        Directory.CreateDirectory(Path.Combine(dokumente, "Vorlagen"))
        Docx(Path.Combine(dokumente, "Vorlagen", "SIEMI.DOCX"), "SIEMI", "Vorlage")
        Docx(Path.Combine(dokumente, "Vorlagen", "Offerte.DOCX"), "Q3 Offerte", "Offerte Seite 1", "Seite 2", "Seite 3")
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente = @p0 WHERE FirmaId = 1", dokumente)
        Dim f = session.ShowStammdaten(Of frmAdressen)()
        ProgramSession.Click(f.UltraButton3)
        f.txtSuchschluessel.Text = key
        f.txtName.Text = "Dokumente"
        ' The address is saved before tab 4 (Dokumente) is opened. The btnNeu4 click there is
        ' relied on to create the folder named by the search key, because callers write files
        ' straight into that folder without creating it.
        ProgramSession.Click(f.btnNeu1)
        ProgramSession.ClickTab(f.TabControl1, 4)
        ProgramSession.Click(f.btnNeu4)
        Return f
    End Function

    <Fact>
    Public Sub WordDokumentAusVorlage()
        Using boxes As New MessageBoxes
            Dim f = DokumenteVorbereiten("Q3 WORD")
            Dim auswahl As New List(Of String)
            ' When the template dialog opens, its template list is recorded first. Then OK is
            ' clicked three times: with no template chosen, with a template but no file name, and
            ' finally with both. The first two clicks give the two expected messages.
            Using New ModalDialog(Of frmWordvorlagen)(Sub(d)
                                                          auswahl.AddRange(d.lbVorlagen.Items.Cast(Of Object)().Select(Function(i) CStr(i)))
                                                          ProgramSession.Click(d.btnOK)
                                                          d.lbVorlagen.SelectedIndex = d.lbVorlagen.FindStringExact("Offerte.DOCX")
                                                          ProgramSession.Click(d.btnOK)
                                                          d.txtDateiName.Text = "Offerte Muster"
                                                          ProgramSession.Click(d.btnOK)
                                                      End Sub)
                ProgramSession.Click(f.btnWord)
            End Using
            Assert.Equal({"Offerte.DOCX", "SIEMI.DOCX"}, auswahl.OrderBy(Function(x) x))
            Assert.Equal({"Bitte zuerst eine Vorlage wählen!", "Bitte zuerst einen Dateinamen eingeben!"}, boxes.Texts.Take(2))
            Dim neu = Path.Combine(dokumente, "Q3 WORD", "Offerte Muster.DOCX")
            ' The new file must match the template byte for byte. It is saved in the address
            ' folder under the typed name plus the template's extension.
            Assert.Equal(File.ReadAllBytes(Path.Combine(dokumente, "Vorlagen", "Offerte.DOCX")), File.ReadAllBytes(neu))
            ' Button1 is clicked before lv1 is read, as in the other document checks, so that the
            ' list includes the new file.
            ProgramSession.Click(f.Button1)
            Dim item = f.lv1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = "Offerte Muster.DOCX")
            ' The fifth column is expected to show the document's title from its core properties.
            Assert.Equal("Q3 Offerte", item.SubItems(4).Text)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub RechnungsvorschauZeigtSeiten()
        Using boxes As New MessageBoxes
            Dim f = DokumenteVorbereiten("Q3 VORSCHAU")
            ' One invoice has two pages and one has nine. A text file is added for which no
            ' preview can be made.
            Docx(Path.Combine(dokumente, "Q3 VORSCHAU", "RE4711.docx"), "Rechnung", "Rechnung 4711", "Seite 2")
            Docx(Path.Combine(dokumente, "Q3 VORSCHAU", "RE4712.docx"), "Lang", Enumerable.Range(1, 9).Select(Function(i) "Seite " & i).ToArray())
            File.WriteAllText(Path.Combine(dokumente, "Q3 VORSCHAU", "Notiz.txt"), "Notiz")
            ProgramSession.Click(f.Button1)
            ProgramSession.Click(f.btnAnhang)
            f.cbVorschau.Checked = True
            Waehlen(f, "RE4711.docx")
            ' The page combo is expected to list one numbered entry per page of the chosen
            ' document.
            Assert.Equal({"1", "2"}, f.ucSeite.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            Dim seite1 = f.UltraPictureBoxPreview.Image
            Assert.NotNull(seite1)
            f.ucSeite.SelectedIndex = 1
            ' DoEvents lets the page change be handled before the image is compared. A different
            ' image object means page 2 was rendered.
            Application.DoEvents()
            Assert.NotSame(seite1, f.UltraPictureBoxPreview.Image)
            Waehlen(f, "Notiz.txt")
            Assert.Null(f.UltraPictureBoxPreview.Image)
            Assert.Equal("Keine Vorschau möglich!", f.ulKeinDokument.Text)
            Waehlen(f, "RE4712.docx")
            ' The nine-page document is cut to 8 entries, and a message gives the limit.
            Assert.Equal(8, f.ucSeite.Items.Count)
            Assert.Equal({"Bitte zuerst eine Rechnung wählen!", "Es können max. 8 Seiten angezeigt werden!"}, boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    Private Shared Sub Waehlen(f As frmAdressen, name As String)
        ' The selection is cleared first so that only the named file ends up selected. DoEvents
        ' then processes the list's selection messages before the caller reads the preview. Single
        ' fails if the name is missing or appears twice.
        f.lv1.SelectedItems.Clear()
        f.lv1.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = name).Selected = True
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub EMailUndHomepageGehenAnDenOeffner()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.Click(f.UltraButton3)
            ' empty ones cannot be opened
            ProgramSession.Click(f.btnEmail1)
            ProgramSession.Click(f.btnHomepage)
            ' Both empty fields are expected to be refused, each with its own message, and nothing
            ' is opened.
            Assert.Equal({"Bitte geben Sie eine korrekte E-Mail-Adresse ein!", "Bitte geben Sie eine korrekte Hompepage ein!"}, boxes.Texts)
            f.txtEmail3.Text = " info@q3.ch " : f.txtHomepage.Text = "www.q3.ch"
            Dim geoeffnet = ShellOpened(Sub()
                                            ProgramSession.Click(f.btnEmail3)
                                            ProgramSession.Click(f.btnHomepage)
                                        End Sub, 2)
            ' The two opened targets are sorted before comparing, so the order of the clicks does
            ' not matter.
            Assert.Equal({"http://www.q3.ch", "mailto:info@q3.ch"}, geoeffnet.OrderBy(Function(x) x))
            Assert.Equal(2, boxes.Texts.Count)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelUndTextdokumentAusVorlageUndDateiOeffnen()
        Dim vorlagen = Path.Combine(dokumente, "Vorlagen"), ordner = Path.Combine(dokumente, "Q3 EXCEL")
        Directory.CreateDirectory(vorlagen)
        ' A minimal workbook with only a workbook part is enough to serve as a template. It is
        ' copied, not parsed.
        Using x = SpreadsheetDocument.Create(Path.Combine(vorlagen, "Liste.XLSX"), DocumentFormat.OpenXml.SpreadsheetDocumentType.Workbook)
            x.AddWorkbookPart().Workbook = New DocumentFormat.OpenXml.Spreadsheet.Workbook()
        End Using
        File.WriteAllText(Path.Combine(vorlagen, "Text.txt"), "Q3 Textvorlage")
        Using boxes As New MessageBoxes
            Dim f = DokumenteVorbereiten("Q3 EXCEL")
            Using New ModalDialog(Of frmWordvorlagen)(Sub(d)
                                                          d.lbVorlagen.SelectedIndex = d.lbVorlagen.FindStringExact("Liste.XLSX")
                                                          d.txtDateiName.Text = "Budget"
                                                          ProgramSession.Click(d.btnOK)
                                                      End Sub)
                ' The workbook is expected to be copied as the typed name plus the template's
                ' upper-case extension, and that one path opened.
                Assert.Equal({Path.Combine(ordner, "Budget.XLSX")}, ShellOpened(Sub() ProgramSession.Click(f.btnExcel)))
            End Using
            ' a double click on the file in the list opens it
            Waehlen(f, "Budget.XLSX")
            ' The double click is raised by reflection on the list, in the same way the picker's
            ' Leave and KeyDown are raised.
            Assert.Equal({Path.Combine(ordner, "Budget.XLSX")}, ShellOpened(Sub() GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.lv1, {EventArgs.Empty})))
            ' a text document from Vorlagen\Text.txt under the name typed in; the same name again is refused
            Using New InputBoxAnswer("Notiz")
                ' Both clicks receive the same answer. The first creates Notiz.txt from
                ' Vorlagen\Text.txt and opens it. The second finds that name already taken and
                ' must give the only message.
                Assert.Equal({Path.Combine(ordner, "Notiz.txt")}, ShellOpened(Sub() ProgramSession.Click(f.btnText)))
                ProgramSession.Click(f.btnText)
            End Using
            Assert.Equal("Q3 Textvorlage", File.ReadAllText(Path.Combine(ordner, "Notiz.txt")))
            Assert.Equal({"Datei mit diesem Namen existiert bereits!"}, boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub
End Class
