''' <summary>
''' Fakturen › Export Buchhaltung (F-06 Fibu, F-07 Debi, F-08 Zahlungen) through the Sage 50 stand-in, behind the
''' login, on invoices made through the program (projects "R3-..."); the store is a temp folder (IXRERA_SAGE50).
''' </summary>
<Collection("Program")>
Public Class FakturenExportTests
    Private ReadOnly session As ProgramSession
    ''' <summary>
    ''' Shared, so it is computed once per class and all tests of the class use one store root, and
    ''' so one client folder.
    ''' </summary>
    Private Shared ReadOnly wurzel As String = Path.Combine(Path.GetTempPath(), "ixrera-sage-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The client folder that KnopfVerz chooses. F06 checks that the firm's MandantBuchhaltung is
    ''' set to it.
    ''' </summary>
    Private Shared ReadOnly mandant As String = Path.Combine(wurzel, "R3Mandant")
    ''' <summary>
    ''' Tax service id used for every open service in this class.
    ''' </summary>
    Private ReadOnly mwst As Integer

    Public Sub New(s As ProgramSession)
        session = s
        ' The export is pointed at wurzel before any form opens.
        Environment.SetEnvironmentVariable("IXRERA_SAGE50", wurzel)
        Directory.CreateDirectory(mandant)
        ' The constructor runs for each test, so each test creates its own tax service with code
        ' R3N.
        mwst = session.NewInvoiceServices("R3 Normalsatz", 53, "R3N")
        ' The client's chart: every revenue account the services name, debtors 1100, bank 1020; tax code R3N.
        Dim konten As New List(Of String) From {"1100", "1020", "3200"}
        ' Reading all services, not only this class's, means revenue accounts named by other
        ' services also exist in the chart.
        Using c As New SqlConnection(myConnectionString), cmd As New SqlCommand("SELECT DISTINCT FibuKonto FROM mLeistungen WHERE FibuKonto IS NOT NULL", c)
            c.Open()
            Using r = cmd.ExecuteReader()
                While r.Read() : konten.Add(CStr(r(0))) : End While
            End Using
        End Using
        ' Distinct drops duplicates when a service names a base account. Each line is
        ' tab-separated key=value pairs, the format Buchungen also parses.
        File.WriteAllLines(Path.Combine(mandant, "Konten.txt"), konten.Distinct().Select(Function(k) "KontoNr=" & k & vbTab & "Bezeichnung=Konto " & k))
        ' R3N is the only known tax key. Replacing it later makes the tax booking fail.
        File.WriteAllLines(Path.Combine(mandant, "Steuern.txt"), {"SteuerID=R3N"})
    End Sub

    ' ---- F-06 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F06_LeistungenInFibuBuchenRoundTrip()
        Dim pro = session.NewClientProject("R3-F06", 0)
        session.NewOpenService(pro, 2, 150, mwst)
        ' 2 × 150 = 300 net, 324.30 gross.
        Dim nr = session.Faktura("R3-F06")
        Using boxes As New MessageBoxes
            ' 1 selects the Fibu setting the export form needs.
            Dim f = Oeffnen(Of frmFakturenExportFibu)(1, session.Main.mnuFakExpFibu)
            ' KnopfVerz chooses the store's client, which is the mandant folder.
            ProgramSession.Click(f.KnopfVerz)                  ' Sage 50 Mandant wählen: the store's client
            ' The same from and to number limits the run to this one invoice.
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            ' "...OK" in the log marks a successful transfer. On failure, the log and message
            ' texts are shown.
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", boxes.Texts))
            Assert.DoesNotContain(boxes.Texts, Function(t) t.Contains("Fehler") OrElse t.Contains("nicht"))
        End Using
        ' BuchungFibu is kept on the invoice row (FakturenArt '1').
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Assert.Equal(mandant, CStr(session.Scalar("SELECT MandantBuchhaltung FROM mFirma2012 WHERE FirmaId = 1 AND Version = 2018")))
        ' read back: the voucher books 324.30 on the debtors against 300.00 revenue plus 24.30 tax (R3N)
        Dim zeilen = Buchungen().Where(Function(z) z("Text").Contains("R3-F06")).ToList()
        ' The debtors line books the gross 324.30 = 300.00 + 24.30.
        Assert.Contains(zeilen, Function(z) z("KtoID") = "1100" AndAlso CDec(z("Betrag")) = 324.3D)
        Assert.Contains(zeilen, Function(z) z("KtoID") = "3200" AndAlso z("SteuerID") = "R3N")
        ' a payment recorded later is no invoice: transferring the number again books nothing twice
        Zahlung(nr, 100)
        Using New MessageBoxes
            Dim f = Oeffnen(Of frmFakturenExportFibu)(1, session.Main.mnuFakExpFibu)
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnOK)
            f.Close()
        End Using
        ' The count is unchanged: the invoice was already flagged and the payment row is not an
        ' invoice.
        Assert.Equal(zeilen.Count, Buchungen().Where(Function(z) z("Text").Contains("R3-F06")).Count())
    End Sub

    <Fact>
    Public Sub F06_FakturenFuerUebergabeWaehlenBuchtNurDieGewaehlten()
        Dim p1 = session.NewClientProject("R3-W1", 0), p2 = session.NewClientProject("R3-W2", 0)
        ' Two invoices, 100 and 200 net, so only one of them should be booked.
        session.NewOpenService(p1, 1, 100, mwst) : session.NewOpenService(p2, 1, 200, mwst)
        Dim n1 = session.Faktura("R3-W1"), n2 = session.Faktura("R3-W2")
        Using boxes As New MessageBoxes
            Dim f = Oeffnen(Of frmFakturenExportFibu)(1, session.Main.mnuFakExpFibu)
            ProgramSession.Click(f.KnopfVerz)
            f.txtFibuKontoDebi.Text = "1100"
            Using New ModalDialog(Of frmFakturenUeFakturen)(Sub(d)
                                                                ' Column 0 holds the invoice number and column 1 the
                                                                ' tick box.
                                                                For i = 0 To d.DataGridFakturen.Rows.Count - 1        ' tick invoice n2 only
                                                                    Dim zeile = d.DataGridFakturen.Rows(i)
                                                                    If CInt(zeile.Cells(0).Value) = n2 Then zeile.Cells(1).Value = True
                                                                Next
                                                                ProgramSession.Click(d.btnOK)
                                                            End Sub)
                ProgramSession.Click(f.btnAuswahl)
            End Using
            ' Read before OK: after a selection, the from/to range is disabled.
            Dim bereich = f.cmbVonFakNr.Enabled
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            Assert.False(bereich)
            ' The confirmation names only the ticked invoice.
            Assert.Contains("Wollen Sie die Fakturen " & n2 & " an Sage 50 übergeben?", boxes.Texts)
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", boxes.Texts))
        End Using
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", n2))
        ' The unticked invoice keeps flag "0".
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", n1))
        ' 200 net gives 216.20 gross.
        Assert.Contains(Buchungen(), Function(z) z("Text").Contains("R3-W2") AndAlso CDec(z("Betrag")) = 216.2D)
        Assert.DoesNotContain(Buchungen(), Function(z) z("Text").Contains("R3-W1"))
    End Sub

    ' ---- F-07 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F07_LeistungenInDebiBuchenMitPersonenkonto()
        Dim pro = session.NewClientProject("R3-F07", 0)
        session.NewOpenService(pro, 1, 100, mwst)
        Dim nr = session.Faktura("R3-F07")
        Using boxes As New MessageBoxes
            ' 0 selects the Debi setting the debtor export needs.
            Dim f = Oeffnen(Of frmFakturenExportDebi)(0, session.Main.mnuFakExpDebi)
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", boxes.Texts))
        End Using
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        ' The debtor export is expected to have set a positive PersonenKonto on the project.
        Dim pk = session.Scalar("SELECT PersonenKonto FROM mProjekte WHERE ProjekteId = @p0", pro)
        Assert.True(Not IsDBNull(pk) AndAlso CInt(pk) > 0)
        ' 100 net gives 108.10 gross.
        Assert.Contains(Buchungen(), Function(z) z("Text").Contains("R3-F07") AndAlso CDec(z("Betrag")) = 108.1D)
    End Sub

    ' ---- F-08 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F08_ZahlungenInFibuBuchen()
        Dim pro = session.NewClientProject("R3-F08", 0)
        session.NewOpenService(pro, 1, 100, mwst)
        Dim nr = session.Faktura("R3-F08")
        ' A partial payment of 60 on the invoice.
        Zahlung(nr, 60)
        Using boxes As New MessageBoxes
            Dim f = Oeffnen(Of frmFakturenExportFibuZahlungen)(1, session.Main.mnuFakExpFibuZah)
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr)
            ' Bank 1020 and credit account 3200 exist in the chart written by the constructor.
            f.txtFibuKontoDebi.Text = "1100" : f.txtFibuKontoBank.Text = "1020" : f.txtFibuKontoGutschrift.Text = "3200"
            ProgramSession.Click(f.btnOK)
            f.Close()
        End Using
        ' The payment flag is ZahlungFibu on the FakturenArt '3' row.
        Assert.Equal("1", session.Scalar("SELECT ZahlungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr))
        Dim zeilen = Buchungen().Where(Function(z) z("Text") = "Zahlung R3-F08," & nr).ToList()
        ' One bank line and one debtors line. Sorting makes the check independent of file order.
        Assert.Equal({"1020", "1100"}, zeilen.Select(Function(z) z("KtoID")).OrderBy(Function(k) k))
        ' Both lines carry the paid 60.
        Assert.All(zeilen, Sub(z) Assert.Equal(60D, CDec(z("Betrag"))))
    End Sub

    ' ---- refusals ---------------------------------------------------------------------------

    <Fact>
    Public Sub Export_VerweigertUnbekanntenMandantUndFehlendesDebitorenkonto()
        Dim pro = session.NewClientProject("R3-ERR", 0)
        session.NewOpenService(pro, 1, 100, mwst)
        Dim nr = session.Faktura("R3-ERR")
        Using boxes As New MessageBoxes
            Dim f = Oeffnen(Of frmFakturenExportFibu)(1, session.Main.mnuFakExpFibu)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ' KnopfVerz has not been clicked, so OK uses this client path, which is not in the
            ' store.
            gMandantBuchhaltung = "C:\Sage\Unbekannt"
            ProgramSession.Click(f.btnOK)
            ' Choosing the store's client replaces the bad path.
            ProgramSession.Click(f.KnopfVerz)
            ' 1199 is not in the chart.
            f.txtFibuKontoDebi.Text = "1199"
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Contains("Sage Mandant konnte nicht geöffnet werden!", boxes.Texts)
            Assert.Contains("Fibukonto Debitoren kann nicht gelesen werden! (1)", boxes.Texts)
        End Using
        ' Neither refused run may flag or book the invoice.
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Assert.DoesNotContain(Buchungen(), Function(z) z("Text").Contains("R3-ERR"))
    End Sub

    <Fact>
    Public Sub Export_BrichtAbOhneErtragskontoSteuerschluesselOderBankkonto()
        Dim pro = session.NewClientProject("R3-KTO", 0)
        session.NewOpenService(pro, 1, 100, mwst)
        Dim nr = session.Faktura("R3-KTO")
        ' A payment of 50 gives the payment export a row to work on.
        Zahlung(nr, 50)
        Dim konten = Path.Combine(mandant, "Konten.txt"), steuern = Path.Combine(mandant, "Steuern.txt")
        Using boxes As New MessageBoxes
            Dim f = Oeffnen(Of frmFakturenExportFibu)(1, session.Main.mnuFakExpFibu)
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ' The tab in the prefix removes only account 3200, not a longer number starting with
            ' 3200.
            File.WriteAllLines(konten, File.ReadAllLines(konten).Where(Function(k) Not k.StartsWith("KontoNr=3200" & vbTab)))
            ProgramSession.Click(f.btnOK)                      ' "Konti testen" finds revenue account 3200 missing
            ' The abort is written to the log, not shown as a message.
            Assert.Contains("ACHTUNG: Transfer abgebrochen!", f.RichTextBox1.Text)
            ' 3200 comes back without a description.
            File.AppendAllLines(konten, {"KontoNr=3200"})
            ' Only an unknown tax key is left, so the revenue booking fails.
            File.WriteAllLines(steuern, {"SteuerID=ANDERE"})
            ProgramSession.Click(f.btnOK)
            Assert.Contains("...Fehler beim Buchen der Erträge!", f.RichTextBox1.Text)
            f.Close()
            Dim z = Oeffnen(Of frmFakturenExportFibuZahlungen)(1, session.Main.mnuFakExpFibuZah)
            ' Account 1029 is not in the chart.
            z.cmbVonFakNr.Text = CStr(nr) : z.cmbBisFakNr.Text = CStr(nr) : z.txtFibuKontoBank.Text = "1029"
            ProgramSession.Click(z.btnOK)
            z.Close()
            ' StartsWith because the message text continues after this sentence.
            Assert.Contains(boxes.Texts, Function(t) t.StartsWith("Steuerschlüssel in Sage 50 nicht vorhanden!"))
            Assert.Contains("Fibukonto 1029 kann nicht gelesen werden!", boxes.Texts)
        End Using
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        ' Neither failed transfer may leave a booking line with the project code.
        Assert.DoesNotContain(Buchungen(), Function(z) z("Text").Contains("R3-KTO"))
    End Sub

    ' ---- helpers ----------------------------------------------------------------------------

    ''' <summary>Opens an export form through its menu with the firm's setting FibuOderDebi (0 Debi, 1 Fibu) as the login sets it.</summary>
    Private Function Oeffnen(Of T As Form)(debiOderFibu As Integer, menu As ToolStripMenuItem) As T
        ' Set the global as the login would. Zugriffsrechte then recomputes which menu items are
        ' enabled, so the item can be used.
        gDebiOderFibu = debiOderFibu
        session.Main.Zugriffsrechte()
        Oeffnen = session.MenuChild(Of T)(menu)
        ' Reset to 0 and recompute, so later tests start from the Debi setting.
        gDebiOderFibu = 0
        session.Main.Zugriffsrechte()
    End Function

    ''' <summary>The booking lines of the stand-in's store (Buchungen.txt of the client).</summary>
    Private Function Buchungen() As List(Of Dictionary(Of String, String))
        Dim datei = Path.Combine(mandant, "Buchungen.txt")
        Dim liste As New List(Of Dictionary(Of String, String))
        ' Before the first booking there is no file, which gives an empty list.
        If Not File.Exists(datei) Then Return liste
        For Each zeile In File.ReadAllLines(datei)
            ' Each line holds tab-separated key=value pairs. Splitting into at most 2 parts keeps
            ' any '=' inside a value. A repeated key would make ToDictionary throw.
            liste.Add(zeile.Split(ControlChars.Tab).Select(Function(x) x.Split({"="c}, 2)).ToDictionary(Function(x) x(0), Function(x) x(1)))
        Next
        Return liste
    End Function

    ''' <summary>Records a payment on the invoice through Fakturen › Zahlungen bearbeiten.</summary>
    Private Sub Zahlung(nr As Integer, betrag As Double)
        Using New MessageBoxes
            ' ZahlungNeu opens the payment dialog and runs this callback in it.
            session.ZahlungNeu(nr, Sub(d)
                                       d.cmbBanken.SelectedIndex = 0
                                       ' The amount is entered in uneAnzahl.
                                       d.uneAnzahl.Value = betrag
                                       ProgramSession.Click(d.btnSpeichern)
                                   End Sub)
            session.CloseFakturen()
        End Using
        ' The payment row (FakturenArt '3') must store the amount, to two decimals.
        Assert.Equal(betrag, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
    End Sub
End Class
