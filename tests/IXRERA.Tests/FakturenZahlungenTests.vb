''' <summary>Fakturen jobs F-02 (Akontofakturen) and F-05 (ESR-Datei einlesen, V11 and camt.054), run behind the login on data of their own (projects "R2-...").</summary>
<Collection("Program")>
Public Class FakturenZahlungenTests
    ''' <summary>
    ''' The session is shared through the "Program" collection. Each test here works on its own R2-
    ''' projects and on one test bank with code 77.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    ''' <summary>The Akonto service codes 800000 (seed VAT id 2, "Normalsatz") and 800100 (seed VAT id 3, "Reduzierter Satz").</summary>
    Public Sub New(s As ProgramSession)
        session = s
        ' The constructor runs before every test against the same database, so each code is
        ' inserted only when it is missing; an unconditional insert would add a duplicate each
        ' time.
        For Each l In {New With {.Code = 800000, .Mwst = 2}, New With {.Code = 800100, .Mwst = 3}}
            If CInt(session.Scalar("SELECT COUNT(*) FROM mLeistungen WHERE LeistungenCode = @p0", l.Code)) = 0 Then
                ' The row gets unit 'Fr.', factor 1, Gesperrt and Status '0', FibuKonto 3200, and
                ' the VAT id that sets the rate for that Akonto code.
                session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, MWSTId, Gesperrt, Status, FibuKonto) VALUES (1, @p0, @p1, @p1, 'Fr.', 1, @p2, '0', '0', 3200)", l.Code, "Akonto " & l.Code, l.Mwst)
            End If
        Next
    End Sub

    ' ---- F-02 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F02_AkontofakturaMitNormalsatz()
        Dim pro = session.NewClientProject("R2-F02")
        Dim nr As Integer
        Using mb As New MessageBoxes
            Dim f = Akonto("R2-F02", "800000")
            nr = CInt(f.uneFakNr.Value)
            f.uneAnzahl.Value = 1000
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            ' Creating asks for confirmation first. The success message then names the number read
            ' before OK, which shows that number was kept.
            Assert.Equal({"Wollen Sie die Akontofaktura definitiv erstellen?", "Faktur-Nr. " & nr & " wurde erfolgreich erstellt!"}, mb.Texts)
        End Using
        ' 1000 net plus 8.1 % (seed "Normalsatz", VAT code 2, rate of today) into MWSTB1
        Assert.Equal(1081.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '2'", nr, pro)), 2)
        Assert.Equal(81.0, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0", nr)), 2)
        ' The Akonto service row gets FakturenArt '2', the same mark as the invoice row in
        ' mRechnung.
        Assert.Equal("2", session.Scalar("SELECT FakturenArt FROM mRapporte WHERE ProjekteId = @p0 AND FakturenNummer = @p1", pro, nr))
    End Sub

    <Fact>
    Public Sub F02_AkontofakturaReduzierterSatzUndPruefungen()
        Dim pro = session.NewClientProject("R2-F02B")
        ' An earlier Akontofaktura on the project supplies a number that is already taken.
        Dim vorhanden = AkontoFaktura("R2-F02B", 100)
        Dim nr As Integer
        Using mb As New MessageBoxes
            Dim f = Akonto("R2-F02B", "800100")
            ' With no amount, the form refuses with the first message and creates nothing.
            f.uneAnzahl.Value = Nothing
            ProgramSession.Click(f.btnOK)
            f.uneAnzahl.Value = 200
            f.uneFakNr.Value = vorhanden
            ' Answering No to the confirmation stops the run, so this click shows only the
            ' confirmation.
            mb.Answer = DialogResult.No
            ProgramSession.Click(f.btnOK)
            ' With Yes, the form finds the number taken, generates a new one and creates the
            ' invoice under it.
            mb.Answer = DialogResult.Yes
            ProgramSession.Click(f.btnOK)
            ' The generated number differs from the one typed in, so it is read from the table as
            ' the highest invoice number.
            nr = CInt(session.Scalar("SELECT MAX(FakturenNummer) FROM mRechnung"))
            session.CloseFakturen()
            Assert.Equal({"Bitte einen Betrag für die Akontofaktura erfassen!", "Wollen Sie die Akontofaktura definitiv erstellen?", "Wollen Sie die Akontofaktura definitiv erstellen?",
                          "Faktura-Nr. bereits vorhanden => neue Faktura-Nr. generiert!", "Faktur-Nr. " & nr & " wurde erfolgreich erstellt!"}, mb.Texts)
        End Using
        ' a taken number gets the next free one; 200 net plus 2.6 % (seed "Reduzierter Satz", VAT code 3) into MWSTB2
        Assert.NotEqual(vorhanden, nr)
        Assert.Equal(205.2, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '2'", nr, pro)), 2)
        Assert.Equal(5.2, CDbl(session.Scalar("SELECT MWSTB2 FROM mRechnung WHERE FakturenNummer = @p0", nr)), 2)
        ' The existing invoice keeps its single row; nothing was written over it.
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", vorhanden)))
    End Sub

    <Fact>
    Public Sub F02_AkontofakturaInFremdwaehrungNimmtDenBetragFW()
        Dim pro = session.NewClientProject("R2-F02FW")
        session.Scalar("UPDATE mProjekte SET WaehrungId = (SELECT WaehrungId FROM mWaehrung WHERE Code = 'EUR') WHERE ProjekteId = @p0", pro)
        Dim nr As Integer
        Using mb As New MessageBoxes
            Dim f = Akonto("R2-F02FW", "800000")
            nr = CInt(f.uneFakNr.Value)
            ' The amounts are 1050.00 in francs and 1000.00 in EUR, which fit the EUR factor of
            ' 1.05.
            f.uneAnzahl.Value = 1050
            f.uneAnzahlFW.Value = 1000                       ' the amount in EUR, as the form shows its field
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
        End Using
        ' Both the invoice and its service row store the euro amount of 1000.00 in their FW
        ' fields.
        Assert.Equal(1000.0, CDbl(session.Scalar("SELECT FakturenBetragFW FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1", nr, pro)), 2)
        Assert.Equal(1000.0, CDbl(session.Scalar("SELECT AnzahlFW FROM mRapporte WHERE ProjekteId = @p0 AND FakturenNummer = @p1", pro, nr)), 2)
    End Sub

    ' ---- F-05 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F05_V11DateiBuchtZahlungNachReferenz()
        Dim pro = session.NewClientProject("R2-F05V")
        ' The invoice leaves 1081.00 open (1000 plus 8.1 % VAT).
        Dim nr = AkontoFaktura("R2-F05V", 1000)
        ' The second record refers to invoice 99999998, which does not exist, so it is logged and
        ' skipped.
        Dim datei = V11Datei({V11Zahlung(nr, pro, 500), V11Zahlung(99999998, pro, 20)})
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 0)
            ' ShellOpened returns the files opened through the shell during the click; here that
            ' is only the V11 log, logBesr.txt in the Temp folder.
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            ' The unknown reference raises no message box; it shows only in the log.
            Assert.Empty(mb.Texts)
            Assert.Equal({Path.Combine(Ordner, "Temp", "logBesr.txt")}, geoeffnet)
        End Using
        ' The 500.00 is booked as a payment row of the invoice on the test bank.
        Assert.Equal(500.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3' AND ProjekteId = @p1 AND BankId = @p2", nr, pro, BankId)), 2)
        Assert.Equal("Zahlung Konto", CStr(session.Scalar("SELECT FakturenText FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)).Trim())
        Dim log = File.ReadAllText(Path.Combine(Ordner, "Temp", "logBesr.txt"), Text.Encoding.Default)
        Assert.Contains("Protokoll ESR-Datei (V11)", log)
        Assert.Contains("Faktura-Nr. 99999998 nicht vorhanden!", log)
        Assert.Contains("1 Zahlungen nicht eingelesen!", log)
        ' After a run, the file is renamed with a suffix and today's date in dd.MM.yyyy form, so
        ' the original name no longer exists.
        Assert.False(File.Exists(datei))
        Assert.True(File.Exists(datei & "_eingelesen_am_" & Date.Today.ToString("dd.MM.yyyy")))
    End Sub

    <Fact>
    Public Sub F05_V11DateiOhneLetztenZeilenumbruch()
        Dim pro = session.NewClientProject("R2-F05N")
        Dim nr = AkontoFaktura("R2-F05N", 1000)
        Dim datei = V11Datei({V11Zahlung(nr, pro, 300)})
        ' The CR LF after the total record is stripped, so the file ends right after the last
        ' character of the total record.
        File.WriteAllText(datei, File.ReadAllText(datei).TrimEnd(ControlChars.Cr, ControlChars.Lf))
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 0)
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
        End Using
        ' the total record ends the file without a line break: the payment before it is booked all the same
        Assert.Equal(300.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
    End Sub

    <Fact>
    Public Sub F05_Camt054DateiBuchtZahlungNachReferenz()
        Dim pro = session.NewClientProject("R2-F05C")
        Dim nr = AkontoFaktura("R2-F05C", 1000)
        ' The file holds one transaction of 400.00 with the invoice's reference, and an entry sum
        ' of 400.00.
        Dim datei = CamtDatei({CamtTx(400, CamtRef(nr, pro))}, 400)
        Using mb As New MessageBoxes
            ' Format 1 selects camt.054, whose log is logESR.txt rather than the V11 log.
            Dim f = EsrEinlesen(datei, 1)
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
            Assert.Equal({Path.Combine(Ordner, "Temp", "logESR.txt")}, geoeffnet)
        End Using
        ' the payment's VAT share follows the invoice: 400 * 81 / 1081 = 29.97 -> 29.95
        Assert.Equal(400.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3' AND ProjekteId = @p1", nr, pro)), 2)
        Assert.Equal(29.95, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
        Dim log = File.ReadAllText(Path.Combine(Ordner, "Temp", "logESR.txt"), Text.Encoding.Default)
        Assert.Contains("Protokoll ESR-Datei (camt.054)", log)
        Assert.Contains("Transfer OK!", log)
        Assert.False(File.Exists(datei))
        ' A camt file is renamed like a V11 file but keeps an .xml ending.
        Assert.True(File.Exists(datei & "_eingelesen_am_" & Date.Today.ToString("dd.MM.yyyy") & ".xml"))
    End Sub

    <Fact>
    Public Sub F05_Camt054OhneTempOrdner()
        Dim pro = session.NewClientProject("R2-F05D")
        Dim nr = AkontoFaktura("R2-F05D", 1000)
        Dim datei = CamtDatei({CamtTx(400, CamtRef(nr, pro))}, 400)
        ' The Temp folder is removed, so the run itself must create it to write its log.
        If Directory.Exists(Path.Combine(Ordner, "Temp")) Then Directory.Delete(Path.Combine(Ordner, "Temp"), True)
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 1)
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
            Assert.Equal({Path.Combine(Ordner, "Temp", "logESR.txt")}, geoeffnet)
        End Using
        ' the document folder has no Temp folder yet (no V11 file was read before): the camt.054 file is read in all the same
        Assert.Equal(400.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
        Assert.Contains("Transfer OK!", File.ReadAllText(Path.Combine(Ordner, "Temp", "logESR.txt"), Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub F05_Camt054OhneReferenzBuchtNichtAufVorherigeFaktura()
        Dim pro = session.NewClientProject("R2-F05O")
        Dim nr = AkontoFaktura("R2-F05O", 1000)
        ' The second transaction has only unstructured text. No sum is passed, so the entry amount
        ' is 0.00.
        Dim datei = CamtDatei({CamtTx(400, CamtRef(nr, pro)), CamtTx(50, "<RmtInf><Ustrd>Rechnung Juni</Ustrd></RmtInf>")})
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 1)
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
        End Using
        ' the second transaction carries only a text: it is logged as faulty, not booked on the first one's invoice
        Assert.Equal(400.0, CDbl(session.Scalar("SELECT SUM(FakturenBetrag) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
        ' Transfers are counted from 1, so the text-only transaction is number 2.
        Assert.Contains("Fehler in Transfer Nr. 2", File.ReadAllText(Path.Combine(Ordner, "Temp", "logESR.txt"), Text.Encoding.Default))
    End Sub

    <Fact>
    Public Sub F05_Camt054MitUeber1000Zahlungen()
        Dim pro = session.NewClientProject("R2-F05T")
        ' 2000 net gives 2162.00 open, more than the 1011 francs paid in, so no overpayment
        ' question stops the run.
        Dim nr = AkontoFaktura("R2-F05T", 2000)
        ' The file holds 1011 identical transactions of 1.00, all carrying the same reference,
        ' with no entry sum passed.
        Dim datei = CamtDatei(Enumerable.Repeat(CamtTx(1, CamtRef(nr, pro)), 1011))
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 1)
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
        End Using
        ' every one of the 1011 partial payments is booked, also those past the thousandth
        Assert.Equal(1011, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)))
    End Sub

    <Fact>
    Public Sub F05_Camt054OhneRmtInfBrichtNichtAb()
        Dim pro = session.NewClientProject("R2-F05I")
        Dim nr = AkontoFaktura("R2-F05I", 1000)
        ' An empty string leaves the second transaction without any RmtInf element.
        Dim datei = CamtDatei({CamtTx(400, CamtRef(nr, pro)), CamtTx(50, "")})
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(datei, 1)
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
        End Using
        ' a transaction without remittance information is logged as faulty; the run goes on and the file is marked as read in
        Assert.Equal(400.0, CDbl(session.Scalar("SELECT SUM(FakturenBetrag) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
        Assert.Contains("Fehler in Transfer Nr. 2", File.ReadAllText(Path.Combine(Ordner, "Temp", "logESR.txt"), Text.Encoding.Default))
        ' The file is renamed even though one transaction failed.
        Assert.False(File.Exists(datei))
    End Sub

    <Fact>
    Public Sub F05_OhneLogDateiMeldetFehler()
        Dim pro = session.NewClientProject("R2-F05L")
        Dim nr = AkontoFaktura("R2-F05L", 1000)
        Dim camt = CamtDatei({CamtTx(400, CamtRef(nr, pro))}, 400)
        ' Two files pay the same invoice, so both formats are run against a log folder that cannot
        ' be created.
        Dim v11 = V11Datei({V11Zahlung(nr, pro, 400)})
        Dim temp = Path.Combine(Ordner, "Temp")
        If Directory.Exists(temp) Then Directory.Delete(temp, True)
        File.WriteAllText(temp, "")                     ' a file where the log folder belongs: the log cannot be written
        ' Finally deletes the blocking file whatever the outcome, so later tests can create the
        ' Temp folder.
        Try
            Using mb As New MessageBoxes
                Dim f = EsrEinlesen(camt, 1)
                ShellOpened(Sub() ProgramSession.Click(f.btnOK))
                ' The same form is reused for the V11 file by changing its name and format.
                f.txtFileName.Text = v11 : f.rbFormat.Items.ValueList.SelectedIndex = 0
                ShellOpened(Sub() ProgramSession.Click(f.btnOK))
                session.CloseFakturen()
                ' There are three messages: the camt run's error, then for the V11 run a message
                ' naming the folder, followed by its error.
                Assert.Equal(3, mb.Texts.Count)
                Assert.StartsWith("Fehler beim Einlesen der Zahlungen", mb.Texts(0))
                Assert.StartsWith("Bitte Verzeichnis ", mb.Texts(1))
                Assert.StartsWith("Fehler beim Einlesen der Zahlungen", mb.Texts(2))
            End Using
        Finally
            File.Delete(temp)
        End Try
        ' both runs end with their error message; nothing is booked and both files stay
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)))
        ' Both files keep their old names.
        Assert.True(File.Exists(camt) And File.Exists(v11))
    End Sub

    <Fact>
    Public Sub F05_SteueranteilMitRappen()
        Dim pro = session.NewClientProject("R2-F05M")
        Dim nr = AkontoFaktura("R2-F05M", 100)         ' 108.10, VAT 8.10
        Dim camt = CamtDatei({CamtTx(50, CamtRef(nr, pro))}, 50)
        ' 58.10 is the exact rest after the camt payment: 108.10 - 50.00.
        Dim v11 = V11Datei({V11Zahlung(nr, pro, 58.1)})
        Using mb As New MessageBoxes
            Dim f = EsrEinlesen(camt, 1)
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            f.txtFileName.Text = v11 : f.rbFormat.Items.ValueList.SelectedIndex = 0
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            session.CloseFakturen()
            Assert.Empty(mb.Texts)
        End Using
        ' the V11 payment is the exact rest (108.10 - 50), so no overpayment is asked about;
        ' the VAT share follows the invoice with its cents: 50 * 8.10 / 108.10 = 3.7465 -> 3.75, 58.10 * 8.10 / 108.10 = 4.3535 -> 4.35
        Assert.Equal(3.75, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3' AND FakturenBetrag = 50", nr)), 2)
        ' The two payment rows are told apart by their amounts, 50 and 58.1.
        Assert.Equal(4.35, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3' AND FakturenBetrag = 58.1", nr)), 2)
    End Sub

    ''' <summary>A camt.054 transaction (TxDtls) of the amount with its remittance information as given (an RmtInf element, or "" for none).</summary>
    Private Shared Function CamtTx(betrag As Double, rmtInf As String) As String
        ' The amount uses the invariant culture, so its decimal separator is a point on any
        ' machine. CRDT marks the transaction as a credit, and the rmtInf text is inserted as it
        ' stands.
        Return "<TxDtls><Amt Ccy=""CHF"">" & betrag.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "</Amt><CdtDbtInd>CRDT</CdtDbtInd>" &
            "<BkTxCd><Domn><Cd>PMNT</Cd><Fmly><Cd>RCDT</Cd><SubFmlyCd>VCOM</SubFmlyCd></Fmly></Domn></BkTxCd>" & rmtInf & "</TxDtls>"
    End Function

    ''' <summary>The RmtInf element with the ESR reference of the invoice.</summary>
    Private Shared Function CamtRef(nr As Integer, pro As Integer) As String
        ' The reference is a structured creditor reference of proprietary type ISR Reference,
        ' holding the 27 digits built by Referenz.
        Return "<RmtInf><Strd><CdtrRefInf><Tp><CdOrPrtry><Prtry>ISR Reference</Prtry></CdOrPrtry></Tp><Ref>" & Referenz(nr, pro) & "</Ref></CdtrRefInf></Strd></RmtInf>"
    End Function

    ''' <summary>Writes a camt.054 notification with one entry of the amount given holding the transactions.</summary>
    Private Function CamtDatei(transaktionen As IEnumerable(Of String), Optional summe As Double = 0) As String
        ' Today's date serves as both the creation time and the value date.
        Dim tag = Date.Today.ToString("yyyy-MM-dd")
        ' A GUID in the name keeps the files of repeated calls apart in the shared folder.
        Dim datei = Path.Combine(Ordner, "camt-" & Guid.NewGuid().ToString("N") & ".xml")
        ' All transactions sit in one Ntry, in the order given. summe only fills the entry amount
        ' and is 0.00 when it is not passed.
        File.WriteAllText(datei, "<?xml version=""1.0"" encoding=""UTF-8""?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:camt.054.001.04""><BkToCstmrDbtCdtNtfctn>" &
            "<GrpHdr><MsgId>R2</MsgId><CreDtTm>" & tag & "T08:00:00</CreDtTm></GrpHdr><Ntfctn><Ntry><Amt Ccy=""CHF"">" & summe.ToString("0.00", Globalization.CultureInfo.InvariantCulture) & "</Amt><CdtDbtInd>CRDT</CdtDbtInd>" &
            "<ValDt><Dt>" & tag & "</Dt></ValDt><NtryDtls>" & String.Concat(transaktionen) & "</NtryDtls></Ntry></Ntfctn></BkToCstmrDbtCdtNtfctn></Document>")
        Return datei
    End Function

    <Fact>
    Public Sub F05_EsrVerweigertUndFragtBeiUeberzahlung()
        Dim pro = session.NewClientProject("R2-F05R")
        Dim nr = AkontoFaktura("R2-F05R", 100)     ' 108.10 open
        Dim v11 = V11Datei({V11Zahlung(nr, pro, 50)})
        Dim hoch = V11Datei({V11Zahlung(nr, pro, 500)})
        ' The file is cut off after two opening tags, so it is not well-formed XML.
        Dim kaputt = Path.Combine(Ordner, "camt-" & nr & ".xml")
        File.WriteAllText(kaputt, "<Document><BkToCstmrDbtCdtNtfctn>")
        Using mb As New MessageBoxes
            ' With no file name, the message names the selected bank, whose text is captured next.
            Dim f = EsrEinlesen("", 0)
            Dim bank = f.cmbBanken.Text
            ProgramSession.Click(f.btnOK)
            ' The path points to a file that does not exist.
            f.txtFileName.Text = v11 & ".fehlt"
            ProgramSession.Click(f.btnOK)
            ' A .v11 file with the camt.054 format chosen is refused because of its ending.
            f.txtFileName.Text = v11 : f.rbFormat.Items.ValueList.SelectedIndex = 1
            ProgramSession.Click(f.btnOK)
            ' The preview reads the V11 file without booking it and without any message box, as
            ' the exact list of the first four messages shows.
            f.rbFormat.Items.ValueList.SelectedIndex = 0 : f.cbVorschau.Checked = True
            ProgramSession.Click(f.btnOK)                       ' preview: nothing booked, file stays
            Assert.True(File.Exists(v11))
            ' 500.00 is more than the 108.10 still open, so the form asks whether to book it
            ' anyway.
            f.cbVorschau.Checked = False : f.txtFileName.Text = hoch
            ' Answering No leaves the payment unbooked; the V11 log counts it as not read in.
            mb.Answer = DialogResult.No
            ProgramSession.Click(f.btnOK)
            f.txtFileName.Text = kaputt : f.rbFormat.Items.ValueList.SelectedIndex = 1
            Dim geoeffnet = ShellOpened(Sub() ProgramSession.Click(f.btnOK))     ' an unreadable camt.054 file: its own log is shown
            session.CloseFakturen()
            Assert.Equal({"Datei für die gewählte Bank nicht gefunden : " & bank, "Zahlungsdatei nicht vorhanden! Bitte eine gültige Zahlungsdatei wählen.",
                          "Die camt.054 Datei muss die Endung XML haben!", "Die Zahlung ist höher als der offene Betrag der Faktura-Nr. " & nr & "!" & vbCr & "Soll die Zahlung trotzdem eingelesen werden?"}, mb.Texts.Take(4))
            ' The fifth message is the read error of the broken camt file.
            Assert.StartsWith("Fehler beim Einlesen der Zahlungen", mb.Texts(4))
            Assert.Equal({Path.Combine(Ordner, "Temp", "logESR.txt")}, geoeffnet)
        End Using
        Assert.True(File.Exists(kaputt))
        ' No payment was booked by the preview, by the refused overpayment or by the broken file.
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)))
        Assert.Contains("* 1 Zahlungen wurden nicht eingelesen!", File.ReadAllText(Path.Combine(Ordner, "Temp", "logBesr.txt"), Text.Encoding.Default))
    End Sub

    ' ---- helpers ----------------------------------------------------------------------------

    Private ReadOnly Property Ordner As String
        Get
            ' The folder sits under the session's data folder. CreateDirectory does nothing when
            ' the folder exists, so every access can call it.
            Dim p = Path.Combine(session.DataFolder, "r2esr")
            Directory.CreateDirectory(p)
            Return p
        End Get
    End Property

    Private Const BankEsr1 As String = "00010012345"     ' the bank's ESR participant; columns 4-12 of a V11 record hold its chars 3-11
    Private Const BankEsrId As String = "123456"         ' the bank's ESR id: the first digits of the reference

    Private ReadOnly Property BankId As Integer
        Get
            ' The test bank with code 77 is inserted on first use and found by its code from then
            ' on. Its ESR and ESR1 columns get the two constants above, which the references and
            ' V11 records are also built from.
            If CInt(session.Scalar("SELECT COUNT(*) FROM dBank WHERE BankCode = 77")) = 0 Then
                session.Scalar("INSERT INTO dBank (Bank, BankCode, BankFlag, BankNummer, ESR, ESR1, FirmaId, UpdatedBy, UpdatedDate) VALUES ('R2 Bank', 77, '0', '7700', @p0, @p1, 1, 1, GETDATE())", BankEsrId, BankEsr1)
            End If
            Return CInt(session.Scalar("SELECT BankId FROM dBank WHERE BankCode = 77"))
        End Get
    End Property

    ''' <summary>Opens Fakturen > Akontofakturen as its menu does and chooses the project and the service code.</summary>
    Private Function Akonto(code As String, leistung As String) As frmFakturenAkonto
        Dim f = session.MenuChild(Of frmFakturenAkonto)(session.Main.mnuFakAko)
        f.cmbProjekteCode.Text = code
        ' Choose the first employee in the list.
        f.cmbMitarbeiter.SelectedIndex = 0
        ' The combo shows codes with their text, so the entry is found by its prefix; First throws
        ' if the code is not listed.
        f.cmbLeistungsCode.Text = f.cmbLeistungsCode.Items.Cast(Of Object)().Select(Function(x) x.ToString()).First(Function(x) x.StartsWith(leistung))
        f.uneRapNr.Value = 1
        Return f
    End Function

    ''' <summary>An Akontofaktura (normal VAT) of the amount through the form; returns its number.</summary>
    Private Function AkontoFaktura(code As String, betrag As Double) As Integer
        ' Its own MessageBoxes scope takes this invoice's confirmation and success boxes, so the
        ' caller's later list of messages starts empty.
        Using mb As New MessageBoxes
            Dim f = Akonto(code, "800000")
            ' The number is read before OK and returned by assigning to the function's name.
            AkontoFaktura = CInt(f.uneFakNr.Value)
            f.uneAnzahl.Value = betrag
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
        End Using
        ' The invoice must exist with FakturenArt '2', so a failed setup stops the test here.
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '2'", AkontoFaktura)))
    End Function

    ''' <summary>Opens Fakturen > ESR-Datei einlesen as its menu does, with the test bank, the file and the format (0 V11, 1 camt.054).</summary>
    Private Function EsrEinlesen(datei As String, format As Integer) As frmFakturenZahlungenESR
        ' The company's document path is pointed at Ordner with a trailing backslash; the runs'
        ' logs are then expected in its Temp folder.
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente = @p0 WHERE FirmaId = 1", Ordner & "\")
        ' Reading BankId creates the test bank before the form fills its bank list.
        Dim bank = BankId
        Dim f = session.MenuChild(Of frmFakturenZahlungenESR)(session.Main.mnuFakZahESR)
        ' Bank entries start with the bank code, so the prefix "77 " picks the test bank.
        f.cmbBanken.Text = f.cmbBanken.Items.Cast(Of Object)().Select(Function(x) x.ToString()).First(Function(x) x.StartsWith("77 "))
        f.txtFileName.Text = datei
        f.rbFormat.Items.ValueList.SelectedIndex = format
        ' Preview is off, so a run books its payments unless a test turns preview on.
        f.cbVorschau.Checked = False
        Return f
    End Function

    ''' <summary>The 27-digit ESR reference: bank ESR id, zeros, invoice number (8), project id (6), check digit.</summary>
    Private Shared Function Referenz(nr As Integer, pro As Integer) As String
        ' The parts add up to 6 + 6 + 8 + 6 + 1 = 27 digits. For example, invoice 42 on project 7
        ' gives 123456, 000000, 00000042, 000007 and the final 0.
        Return (BankEsrId & New String("0"c, 6) & nr.ToString("00000000") & pro.ToString("000000") & "0")
    End Function

    ''' <summary>A V11 credit record (type 002) of 126 characters.</summary>
    Private Shared Function V11Zahlung(nr As Integer, pro As Integer, betrag As Double) As String
        Dim heute = Date.Today.ToString("yyMMdd")
        ' Characters 0-2 hold the type, 3-11 the participant, 12-38 the reference, 39-48 the
        ' amount in cents, 49-58 zeros, then three dates. CLng rounds to the nearest cent, so 58.1
        ' * 100, a little below 5810 in floating point, still gives 0000005810.
        Return ("002" & BankEsr1.Substring(2, 9) & Referenz(nr, pro) & CLng(betrag * 100).ToString("0000000000") & "0000000000" & heute & heute & heute).PadRight(126)
    End Function

    ''' <summary>Writes a V11 file of the records plus its total record (999), each 126 characters and CRLF.</summary>
    Private Function V11Datei(zeilen As String()) As String
        ' The amounts are read back from characters 39-48 of each record and summed in cents;
        ' records of 500.00 and 20.00 give 50000 + 2000 = 52000.
        Dim total = zeilen.Sum(Function(z) CLng(z.Substring(39, 10)))
        ' The total record holds type 999, the participant, 27 nines, the total and the record
        ' count in 12 digits each, and today's date.
        Dim ende = ("999" & BankEsr1.Substring(2, 9) & New String("9"c, 27) & total.ToString("000000000000") & zeilen.Length.ToString("000000000000") & Date.Today.ToString("yyMMdd")).PadRight(126)
        Dim datei = Path.Combine(Ordner, "esr-" & Guid.NewGuid().ToString("N") & ".v11")
        ' Records and total record are joined by CR LF, with one after the last record as well.
        File.WriteAllText(datei, String.Join(vbCrLf, zeilen.Concat({ende})) & vbCrLf)
        Return datei
    End Function
End Class
