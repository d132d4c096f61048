Imports DocumentFormat.OpenXml.Packaging

''' <summary>Fakturen bearbeiten (F-03): the invoice document from the Word template and its INI, E-Mail, attachments.</summary>
<Collection("Program")>
Public Class FakturenDokumentTests
    Private ReadOnly session As ProgramSession
    Private ReadOnly ordner As String = Path.Combine(Path.GetTempPath(), "r1-fak-" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub F03_RechnungsdokumentAusWordVorlageWirdGedrucktUndGeoeffnet()
        ' Two hours at 150 give 300.00. The asserts below expect 324.30 including tax, so 24.30 of
        ' tax on 300.
        Dim nr = NeueFaktura("R1-DOK", 2, 150)
        ' The document is expected under ordner, then the code given to NeueFaktura, then
        ' Fakturen, as RE<nr>.DOCX, because Bearbeiten points txtOrdner at ordner.
        Dim doc = ordner & "R1-DOK" & Path.DirectorySeparatorChar & "Fakturen" & Path.DirectorySeparatorChar & "RE" & nr & ".DOCX"
        ' With direct printing, a copy of the document is expected in the data folder's Druck
        ' subfolder. It is compared byte for byte at the end.
        Dim gedruckt = Path.Combine(session.DataFolder, "Druck", "RE" & nr & ".DOCX")
        ' Clearing Rabatt leaves the totals depending only on hours, rate and tax.
        session.Scalar("UPDATE mRapporte SET Rabatt = NULL WHERE FakturenNummer = @p0", nr)    ' no discount, as the distribution writes it
        ' MessageBoxes collects every message text in m.Texts. An empty list at the end means
        ' neither OK click raised a message.
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            f.cbDirektDoc.Checked = True
            ' cbReplace is still True from Bearbeiten, so this first click builds a fresh document
            ' as well as printing it.
            ProgramSession.Click(f.btnOK)                      ' built and handed to the printer (lp)
            f.cbReplace.Checked = False : f.cbDirektDoc.Checked = False
            ' ShellOpened returns the paths handed to the shell during the click. With replace
            ' off, the existing document is opened, not rebuilt.
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))   ' the existing document is opened
            session.CloseFakturen()
            Assert.Empty(m.Texts)
            Assert.Equal({doc}, geoeffnet)
        End Using
        ' The printed copy may appear only after the click returns, so poll up to 100 times 50 ms,
        ' about 5 seconds, before comparing.
        For i = 1 To 100
            If File.Exists(gedruckt) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.Equal(File.ReadAllBytes(doc), File.ReadAllBytes(gedruckt))
        ' InnerText joins the text runs without separators, which is why the expected strings have
        ' no space between label and amount.
        Dim text = DokumentText(doc)
        Assert.Contains("Rechnung Nr." & nr, text)
        Assert.Contains("Leistung 100100", text)
        Assert.Contains("Total HonorarCHF300.00", text)
        Assert.Contains("Total inkl. MWSTCHF324.30", text)
    End Sub

    <Fact>
    Public Sub F03_VorlageIniWirdNachSektionUndSchluesselGelesen()
        Dim nr = NeueFaktura("R1-INI", 1, 100)
        ' This Vorlagen folder is searched only after gstrHauptPfad points to ordner.
        Dim vorlagen = ordner & "Vorlagen" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(vorlagen)
        ' the Word template named only in [Raender]: [Texte] lacks the key, so no Word template is found
        File.WriteAllText(vorlagen & "R1Fehlt.ini", "[Raender]" & vbCrLf & "tWordVorlage=SIEMI.DOCX" & vbCrLf & "[Texte]" & vbCrLf & "tRechnung=Rechnung" & vbCrLf)
        ' gstrHauptPfad is global state shared with other tests, so its value is kept here and
        ' restored before the asserts.
        Dim alt = gstrHauptPfad
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            gstrHauptPfad = ordner
            ' An empty invoice number gives the first expected message, "Keine Faktura
            ' vorhanden!".
            f.uneVonFakNr.Text = ""
            ProgramSession.Click(f.btnOK)
            f.uneVonFakNr.Text = CStr(nr)
            ' An empty template gives "Bitte Vorlage wählen!".
            f.uneVorlage.Text = ""
            ProgramSession.Click(f.btnOK)
            ' R1Keine.ini exists in neither folder. The message names the program's Vorlagen
            ' folder, so lookup falls back to gPfadAnwendung.
            f.uneVorlage.Text = "R1Keine.ini"
            ProgramSession.Click(f.btnOK)
            ' The key is looked up within its section only, so the tWordVorlage value under
            ' [Raender] is ignored. The Word template name stays empty, which explains the bare
            ' "Vorlagen\" in the fourth message.
            f.uneVorlage.Text = "R1Fehlt.ini"
            ProgramSession.Click(f.btnOK)
            ' The template path is reset to ordner here, so "Rechnung.ini" is searched in
            ' ordner\Vorlagen, is not there, and the program's copy is used.
            f.uneVorlage.Text = "Rechnung.ini"                ' "Vorlage bearbeiten": not in the firm's folder, so the program's one
            Dim vorlage = ShellOpened(Sub() ProgramSession.Click(f.btnVorlageBearbeiten))
            session.CloseFakturen()
            gstrHauptPfad = alt
            ' One message per refused OK click, in click order. The fourth is checked apart
            ' because of its path ending in a backslash.
            Assert.Equal({"Keine Faktura vorhanden!", "Bitte Vorlage wählen!", "Vorlage '" & gPfadAnwendung & "Vorlagen\R1Keine.ini' nicht vorhanden!"}, m.Texts.Take(3))
            Assert.Equal("Word-Vorlage " & gPfadAnwendung & "Vorlagen\ nicht vorhanden!", m.Texts(3))
            Assert.Equal(4, m.Texts.Count)
            Assert.Equal({Path.Combine(gPfadAnwendung, "Vorlagen", "Rechnung.ini")}, vorlage)
        End Using
        ' None of the refused runs may leave an invoice document behind.
        Assert.False(File.Exists(ordner & "R1-INI" & Path.DirectorySeparatorChar & "Fakturen" & Path.DirectorySeparatorChar & "RE" & nr & ".DOCX"))
    End Sub

    <Fact>
    Public Sub F03_AnhangEinlesenErsetzenAnfuegenUndAnsehen()
        Dim nr = NeueFaktura("R1-ANH", 1, 100)
        Directory.CreateDirectory(ordner)
        ' a has 2 pages and b has 1, so appending b to a must give 3 pages.
        Dim a = ProgramSession.Pdf(ordner & "a.pdf", 2), b = ProgramSession.Pdf(ordner & "b.pdf", 1)
        ' The merged attachment is expected in the roaming application data folder, under Temp, as
        ' Div_RE_<nr>.pdf.
        Dim div = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Branevo AG", "IXRERA", "Temp", "Div_RE_" & nr & ".pdf")
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            ' FileDialogs.Answer queues the path the next file dialog returns.
            FileDialogs.Answer(b)                             ' "Anhang einlesen": stored for the invoice and opened
            ' No attachment is stored yet, so b is stored and opened without a question.
            Dim eingelesen = ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu))
            Assert.Equal("b.pdf", session.Scalar("SELECT DateiName FROM mAnhang WHERE FakturenNummer = @p0", nr))
            FileDialogs.Answer(a)                             ' replaces b
            ' A stored b now exists, so the replace question appears, and the test expects a to
            ' replace b.
            Dim ersetzt = ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu))
            ' From here, the replace question gets No and the append question gets Yes. This
            ' steers the next click into appending.
            m.AnswerFor = Function(t) If(t.StartsWith("Soll dieser Anhang an"), DialogResult.Yes, DialogResult.No)
            FileDialogs.Answer(b)                             ' appended to the stored a
            ' The third click shows two messages: No to replacing a, then Yes to appending. The
            ' shell then opens the merged file, not b.
            Dim angefuegt = ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu))
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnAnhang))   ' "Anhang ansehen"
            session.CloseFakturen()
            Assert.Equal({"Als Anhang wurde die Datei b.pdf eingelesen." & vbCr & "Soll dieser Anhang ersetzt werden?",
                          "Als Anhang wurde die Datei a.pdf eingelesen." & vbCr & "Soll dieser Anhang ersetzt werden?",
                          "Soll dieser Anhang an die Datei a.pdf angefügt werden?" & vbCr & "Bitte beachten, dass nur PDF-Dateien zusammengefügt werden können."}, m.Texts)
            ' Expected shell opens in order: b after reading in, a after replacing, and the merged
            ' file after appending and after viewing.
            Assert.Equal({b, a, div, div}, eingelesen.Concat(ersetzt).Concat(angefuegt).Concat(geoeffnet))
            ' Import mode only reads the file. 2 pages of a plus 1 of b gives 3.
            Using d = PdfSharp.Pdf.IO.PdfReader.Open(div, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(3, d.PageCount)
            End Using
        End Using
        ' After appending, the stored attachment carries the merged file's name. The inner join
        ' also requires a data row linked through AnhangDatenId.
        Assert.Equal("Div_RE_" & nr & ".pdf", session.Scalar("SELECT a.DateiName FROM mAnhang a INNER JOIN mAnhangDaten d ON d.AnhangDatenId = a.AnhangDatenId WHERE a.FakturenNummer = @p0", nr))
        ' appending, but cancelling the file dialog, keeps the stored attachment
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            m.AnswerFor = Function(t) If(t.StartsWith("Soll dieser Anhang an"), DialogResult.Yes, DialogResult.No)
            ' Nothing queued means the file dialog reports cancel.
            FileDialogs.Answer(Nothing)
            ProgramSession.Click(f.btnAnhangNeu)
            session.CloseFakturen()
        End Using
        ' The name is still the merged one, so a cancelled append changed nothing.
        Assert.Equal("Div_RE_" & nr & ".pdf", session.Scalar("SELECT a.DateiName FROM mAnhang a INNER JOIN mAnhangDaten d ON d.AnhangDatenId = a.AnhangDatenId WHERE a.FakturenNummer = @p0", nr))
    End Sub

    <Fact>
    Public Sub F03a_EMailMitRechnungAnLokalenSmtpServer()
        Dim nr = NeueFaktura("R1-MAIL", 1, 100)
        ' The invoice's address needs an e-mail for the dialog to prefill To. The code given to
        ' NeueFaktura is also the address's Suchschluessel.
        session.Scalar("UPDATE mAdressen SET EMail1 = 'kunde@r1.test' WHERE Suchschluessel = 'R1-MAIL'")
        Dim fak = ordner & "R1-MAIL" & Path.DirectorySeparatorChar & "Fakturen" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(fak)
        ' The invoice PDF must already exist as RE<nr>.PDF in the Fakturen folder to be attached.
        ' The Beilage has 2 pages so its content differs from the invoice.
        Dim rechnung = ProgramSession.Pdf(fak & "RE" & nr & ".PDF", 1), beilage = ProgramSession.Pdf(ordner & "Beilage.pdf", 2)
        ProgramSession.Pdf(fak & "PDF" & nr & "ES.pdf", 1)                ' the payment slip as the invoicing saves it, found as the second attachment
        ' Port 0 lets the system pick a free port, which the dialog is later pointed at.
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        Dim post As New Text.StringBuilder
        ' The receiver runs on a worker thread because the send happens inside the click on the
        ' test thread.
        Dim empfang = Threading.Tasks.Task.Run(Sub() SmtpEmpfang(server, post))
        Dim anhang2 = ""
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            ' ModalDialog runs this callback when frmEMail is shown modally during the btnEmail
            ' click.
            Using New ModalDialog(Of frmEMail)(Sub(d)
                                                   Dim an = d.txtTo.Text
                                                   ' An empty To with OK gives the first expected
                                                   ' message while the dialog stays open, so To is then
                                                   ' restored.
                                                   d.txtTo.Text = ""
                                                   ProgramSession.Click(d.btnOK)
                                                   d.txtTo.Text = an
                                                   ' Captured before replacement: the prefilled second
                                                   ' attachment must be the payment slip.
                                                   anhang2 = d.txtAnhang2.Text
                                                   FileDialogs.Answer(beilage)                 ' "Anhang 2 wählen" puts another file in the slip's place
                                                   ProgramSession.Click(d.btnAnhang2)
                                                   d.txtFrom.Text = "buero@r1.test" : d.txtBetreff.Text = "Rechnung " & nr : d.txtMessage.Text = "Anbei die Rechnung."
                                                   ' uceEinstellungen makes the connection fields
                                                   ' count, so host and port below are used.
                                                   d.uceEinstellungen.Checked = True
                                                   d.txtHost.Text = "127.0.0.1" : d.txtPort.Text = CStr(CType(server.LocalEndpoint, Net.IPEndPoint).Port)
                                                   ' No TLS and no credentials, because SmtpEmpfang
                                                   ' speaks neither TLS nor AUTH.
                                                   d.txtEnableSsl.Text = "false" : d.txtUseDefaultCredentials.Text = "false"
                                                   ProgramSession.Click(d.btnOK)
                                               End Sub)
                ProgramSession.Click(f.btnEmail)
            End Using
            session.CloseFakturen()
            Assert.Equal({"Bitte zuerst eine E-Mail Adresse für An... erfassen!", "E-Mail gesendet!"}, m.Texts)
        End Using
        ' The receiver ends on QUIT or when the client closes. 5 seconds bound the wait.
        Assert.True(empfang.Wait(5000))
        server.Stop()
        Assert.EndsWith("Fakturen\PDF" & nr & "ES.pdf", anhang2)
        Dim text = post.ToString()
        Assert.Contains("RCPT TO:<kunde@r1.test>", text)
        Assert.Contains("Rechnung " & nr, text)
        ' the invoice PDF and the chosen file travel whole (base64) as attachments
        Dim inhalt = text.Replace(vbCr, "").Replace(vbLf, "")
        ' The invoice file name appears in the attachment headers.
        Assert.Contains("RE" & nr & ".PDF", text)
        Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(rechnung)), inhalt)
        Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(beilage)), inhalt)
    End Sub

    <Fact>
    Public Sub F03_DetailZurFakturaZeigtDieLeistungenDerFaktura()
        ' Three hours at 120 give 360 in the detail row.
        Dim nr = NeueFaktura("R1-DET", 3, 120)
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            ProgramSession.Click(f.btnDetail)
            ' The detail form opens as an MDI child preset with the invoice number. Single fails
            ' if none or several are open.
            Dim d = session.Main.MdiChildren.OfType(Of frmAusFakDetZuFak)().Single()
            Assert.Equal(CStr(nr), d.cmbVonFakNr.Text)
            ' With direct printing off, the report opens in a window whose data can be read.
            d.cbDirekt.Checked = False
            Dim r = TryCast(ProgramSession.ReportWindow(d.btnOK), frmAusFakDetZuFakRpt)
            ' On failure, the captured message texts explain why no report window came up.
            Assert.True(r IsNot Nothing, String.Join(" | ", m.Texts))
            Dim zeile = r.DsAuswertung.Tables(0).Rows.Cast(Of DataRow)().Single()
            r.Close() : d.Close()
            session.CloseFakturen()
            Assert.Empty(m.Texts)
            ' LSTBETRAG times ANSATZ_FR must give 3 × 120 = 360, to two decimals.
            Assert.Equal(360.0, CDbl(zeile("LSTBETRAG")) * CDbl(zeile("ANSATZ_FR")), 2)
            Assert.Equal("R1-DET", zeile("PROCODE"))
        End Using
    End Sub

    <Fact>
    Public Sub F03_ERechnungMachtPdfKopieUndEinzahlungsscheinAlsPdf()
        ' One hour at 200 gives 216.20 including tax, checked inside the embedded document below.
        Dim nr = NeueFaktura("R1-ESR", 1, 200)
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            ' This first run, without a payment slip, creates the invoice document the later run
            ' reuses.
            f.cbOhneEZ.Checked = True
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
        End Using
        session.Scalar("INSERT INTO dBank (Bank, BankOrt, ESR, ESR1, Konto, KundenName, KundenOrt, FirmaId) VALUES ('R1 Bank', 'Zürich', '01-99999-1', '01-99999-1', '999', 'Musterfirma', 'Zürich', 1)")
        Dim vorlagen = ordner & "Vorlagen" & Path.DirectorySeparatorChar
        Directory.CreateDirectory(vorlagen)
        ' The report file only has to exist, since Vorlage= names it.
        File.WriteAllText(vorlagen & "R1ESR.rpt", "")
        ' Copies the program's Rechnung.ini in code page 1252 and fills the empty BESR, ESR and
        ' Vorlage keys. Replace matches only if the three keys stand in this order, separated by
        ' CRLF.
        File.WriteAllText(vorlagen & "R1ESR.ini", File.ReadAllText(gPfadAnwendung & "Vorlagen" & Path.DirectorySeparatorChar & "Rechnung.ini", Text.Encoding.GetEncoding(1252)).Replace("BESR=" & vbCrLf & "ESR=" & vbCrLf & "Vorlage=", "BESR=1" & vbCrLf & "ESR=01-99999-1" & vbCrLf & "Vorlage=R1ESR.rpt"), Text.Encoding.GetEncoding(1252))
        Dim alt = gstrHauptPfad
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            gstrHauptPfad = ordner
            f.uneVorlage.Text = "R1ESR.ini"
            ' Replace off reuses the document from the first run. E-invoice on, and the payment
            ' slip on again.
            f.cbReplace.Checked = False : f.cbERechnung.Checked = True : f.cbOhneEZ.Checked = False
            f.uneAnzahl.Value = 1
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            gstrHauptPfad = alt
            Assert.Empty(m.Texts)
            ' The expected path uses forward slashes after ordner, as the program passes it to the
            ' shell.
            Assert.Equal({ordner & "R1-ESR/Fakturen/PDF" & nr & ".DOCX"}, geoeffnet)
        End Using
        Dim fak = ordner & "R1-ESR" & Path.DirectorySeparatorChar & "Fakturen" & Path.DirectorySeparatorChar
        ' the PDF copy is the PDF template with the invoice document embedded (altChunk)
        Using d = WordprocessingDocument.Open(fak & "PDF" & nr & ".DOCX", False), s = d.MainDocumentPart.AlternativeFormatImportParts.Single().GetStream(), ms As New MemoryStream
            ' Copied into a MemoryStream so the embedded package can be opened on its own.
            s.CopyTo(ms)
            Using innen = WordprocessingDocument.Open(ms, False)
                Assert.Contains("Total inkl. MWSTCHF216.20", innen.MainDocumentPart.Document.Body.InnerText)
            End Using
        End Using
        ' On failure, the message lists what the Fakturen folder does contain.
        Assert.True(File.Exists(fak & "PDF" & nr & "ES.pdf"), String.Join(", ", Directory.GetFiles(fak)))
        Assert.Equal(CInt(session.Scalar("SELECT BankId FROM dBank WHERE ESR = '01-99999-1'")), CInt(session.Scalar("SELECT BankId FROM mRechnung WHERE FakturenNummer = @p0", nr)))
    End Sub

    <Fact>
    Public Sub F03_FixerBetragBleibtBeimZweitenVerlassenDerAnzahl()
        Dim nr = NeueFaktura("R1-FIX", 1, 100)
        Using m As New MessageBoxes
            Dim f = Bearbeiten(nr)
            f.cbFix.Checked = True
            ' The fixed total is 1000. The number of payment slips follows.
            f.uneBetrag99.Value = 1000                        ' the fixed amount, split into 3 payment slips
            f.uneAnzahl.Value = 3
            ProgramSession.Leave(f.uneAnzahl)
            ' Leaving must not split again: 1000 / 3 gives 333 per slip, and the last slip takes
            ' 1000 − 2 × 333 = 334.
            ProgramSession.Leave(f.uneAnzahl)                 ' left a second time: still 1000 in three
            ' uneBetrag shows the amount per slip and uneBetrag99 the last slip's amount.
            Dim rate = CDbl(f.uneBetrag.Value), letzte = CDbl(f.uneBetrag99.Value)
            session.CloseFakturen()
            Assert.Equal({333.0, 334.0}, {rate, letzte})
        End Using
    End Sub

    ' ---- helpers ----------------------------------------------------------------------------

    ''' <summary>Opens Fakturen > Fakturen bearbeiten as its menu does, with the invoice, the template Rechnung.ini and a folder of this test.</summary>
    Private Function Bearbeiten(nr As Integer) As frmFakturenBearbeiten
        ' MenuChild opens the form through the given menu item, as a user would.
        Dim f = session.MenuChild(Of frmFakturenBearbeiten)(session.Main.mnuFakBea)
        f.txtOrdner.Text = ordner
        f.uneVonFakNr.Text = CStr(nr)
        f.uneVorlage.Text = "Rechnung.ini"
        ' Replace on so documents are rebuilt. Direct print, payment slip and e-invoice off, each
        ' test switching on what it needs.
        f.cbReplace.Checked = True : f.cbDirekt.Checked = False : f.cbEZ.Checked = False : f.cbERechnung.Checked = False
        Return f
    End Function

    Private Shared Function DokumentText(doc As String) As String
        ' Opened read-only. Only the body text is returned, not headers or footers.
        Using d = WordprocessingDocument.Open(doc, False)
            Return d.MainDocumentPart.Document.Body.InnerText
        End Using
    End Function

    ''' <summary>A plain SMTP receiver on 127.0.0.1: takes one message and keeps the whole dialogue.</summary>
    Private Shared Sub SmtpEmpfang(server As Net.Sockets.TcpListener, post As Text.StringBuilder)
        ' AutoFlush sends each reply at once. CRLF line ends are what SMTP clients expect.
        Using c = server.AcceptTcpClient(), s = c.GetStream(), r As New StreamReader(s), w As New StreamWriter(s) With {.AutoFlush = True, .NewLine = vbCrLf}
            ' The 220 greeting must come first, before the client sends anything.
            w.WriteLine("220 r1 test")
            ' daten is True between DATA and the line holding a single dot.
            Dim daten = False
            Do
                Dim z = r.ReadLine()
                ' Nothing means the client closed the connection.
                If z Is Nothing Then Exit Do
                ' Locked because the test thread reads post after the wait.
                SyncLock post : post.AppendLine(z) : End SyncLock
                If daten Then
                    ' Inside the message every line is recorded and none answered. Only the lone
                    ' dot ends the message with 250.
                    If z = "." Then daten = False : w.WriteLine("250 OK")
                ElseIf z.StartsWith("DATA") Then
                    ' 354 tells the client to send the message body.
                    daten = True : w.WriteLine("354 go")
                ElseIf z.StartsWith("QUIT") Then
                    ' Answer QUIT and stop. Leaving Using closes the connection.
                    w.WriteLine("221 bye") : Exit Do
                Else
                    ' Every other command, such as EHLO, MAIL FROM and RCPT TO, is accepted with
                    ' 250.
                    w.WriteLine("250 OK")
                End If
            Loop
        End Using
    End Sub

    ''' <summary>A project with its own address, one open service (anzahl h at ansatz) invoiced through Fakturen > Fakturieren; returns the invoice number.</summary>
    Private Function NeueFaktura(code As String, anzahl As Double, ansatz As Double) As Integer
        Dim mwst = session.NewInvoiceServices("R1 Normalsatz", 61)
        ' One open service on a new client project: anzahl hours at rate ansatz, using the tax
        ' service just created.
        session.NewOpenService(session.NewClientProject(code), anzahl, ansatz, mwst)
        ' Faktura invoices the project by its code and returns the new invoice number.
        Return session.Faktura(code)
    End Function
End Class
