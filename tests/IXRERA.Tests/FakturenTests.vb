''' <summary>Fakturen jobs F-01..F-10, run behind the login on data of their own (projects "P5-...").</summary>
<Collection("Program")>
Public Class FakturenTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
        ' xUnit builds a new instance for each test, so this runs before every test. It resets the
        ' invoice services to the plain form, with no spesen, rabatt or skonto arguments. A test
        ' that sets extras for one invoice then leaves none behind for the next.
        session.NewInvoiceServices("P5 Normalsatz", 51)
    End Sub

    ' ---- F-01 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F01_FakturierenEinesProjektsErstelltDieFakturaMitMwst()
        ' The returned project id is what the SQL checks after the run filter on, next to the
        ' invoice number.
        Dim pro = session.NewClientProject("P5-F01")
        session.NewOpenService(pro, 2, 150, 2)          ' 2 h at 150
        Dim nr As Integer
        ' The helpers only act inside this Using scope. MessageBoxes collects the texts the
        ' program shows, and each ModalDialog answers its dialog type by clicking OK, so the
        ' invoicing run passes its dialogs without a user.
        Using boxes As New MessageBoxes, ueLst As New ModalDialog(Of frmFakturenFakturierenUeLst)(Sub(d) ProgramSession.Click(d.btnOK)),
              projekte As New ModalDialog(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = session.Fakturieren("P5-F01")
            ' The proposed invoice number is read before OK, because afterwards the new rows are
            ' found only by this number.
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            ' Invoicing one project shows a message about single invoicing; the merged case below
            ' looks for its own text instead.
            Assert.Contains(boxes.Texts, Function(t) t.Contains("einzeln fakturieren"))
        End Using
        ' 300.00 net plus 8.1 % VAT (rate of the service date)
        Assert.Equal(324.3, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '1'", nr, pro)), 2)
        ' MWSTB1 holds the VAT of the invoice: 300.00 * 8.1 % = 24.30, the gap between total and
        ' net.
        Assert.Equal(24.3, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        ' There is no invoice-number filter because the project has just this one service row;
        ' FakturenArt '1' on it marks it as invoiced.
        Assert.Equal("1", session.Scalar("SELECT FakturenArt FROM mRapporte WHERE ProjekteId = @p0", pro))
    End Sub

    <Fact>
    Public Sub F01_FakturierenMehrererProjekteZuEinerFaktura()
        ' The two project codes bound the range of projects to invoice, from P5-R1 to P5-R2.
        Dim p1 = session.NewClientProject("P5-R1"), p2 = session.NewClientProject("P5-R2")
        session.NewOpenService(p1, 2, 150, 2)
        ' By the same pattern as above, this is 1 h at 100, so the two projects give 300 + 100 =
        ' 400.00 net.
        session.NewOpenService(p2, 1, 100, 2)
        Dim nr As Integer
        Using boxes As New MessageBoxes, projekte As New ModalDialog(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = session.Fakturieren("P5-R1")
            ' Widening the end of the range to the second project is what brings P5-R2 into the
            ' run.
            f.cmbBisPro.Text = "P5-R2"
            ' With this box ticked, both projects' services go onto one invoice instead of one
            ' invoice each.
            f.cbAlleZuEinerFaktura.Checked = True
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            Assert.Contains(boxes.Texts, Function(t) t.Contains("zu EINER Faktura"))
        End Using
        ' one invoice on the first project (billing address): 400.00 net + 8.1 % VAT
        Assert.Equal(432.4, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '1'", nr, p1)), 2)
        ' Both projects' service rows carry the single invoice number, so no second invoice was
        ' made for P5-R2.
        Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE FakturenNummer = @p0 AND ProjekteId IN (@p1, @p2) AND FakturenArt = '1'", nr, p1, p2)))
    End Sub

    <Fact>
    Public Sub F01_FakturierenPrueftNummerDatumUndOffeneLeistungen()
        Dim pro = session.NewClientProject("P5-F01C")
        session.NewOpenService(pro, 1, 100, 2)
        session.NewClientProject("P5-F01G")
        ' Each click below must raise exactly one message and stop the run. The exact list
        ' asserted at the end fixes both the texts and their order.
        Using boxes As New MessageBoxes
            Dim f = session.Fakturieren("P5-F01C")
            f.uneFakNr.Value = Nothing
            ProgramSession.Click(f.btnOK)
            ' Once a number is given, a start date after the end date is the next check.
            f.uneFakNr.Value = 99999
            f.dtpVonDat.Value = Date.Today.AddDays(1) : f.dtpBisDat.Value = Date.Today
            ProgramSession.Click(f.btnOK)
            ' Code 700300 is moved away while OK is clicked, so the check for the Rabatt service
            ' code fails. It is moved back straight after, because later clicks and other tests
            ' need the code.
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #1/31/2018#
            session.Scalar("UPDATE mLeistungen SET LeistungenCode = 700399 WHERE LeistungenCode = 700300")
            ProgramSession.Click(f.btnOK)
            session.Scalar("UPDATE mLeistungen SET LeistungenCode = 700300 WHERE LeistungenCode = 700399")
            ' With the code back, the January 2018 range holds none of the project's open
            ' services.
            ProgramSession.Click(f.btnOK)
            f.cmbVonPro.Text = "P5-F01G"                            ' a range that holds no project, with a group chosen
            f.lbProjektgruppen.Items.Add("01A")
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            Assert.Equal({"Bitte Faktura-Nr. eingeben!", "Von Datum im Zeitbereich ist grösser als bis Datum! Bitte korrigieren.",
                          "Bitte zuerst Leistungscode 700300 für Rabatte erfassen!", "Keine offenen Leistungen für P5-F01C vorhanden!",
                          "Keine Projekte mit diesen Kriterien vorhanden!"}, boxes.Texts)
        End Using
        ' None of the refused runs created an invoice under the number typed in.
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = 99999")))
    End Sub

    <Fact>
    Public Sub F01_ZuschlagAlsSpezialleistungAufDieMitarbeiterVerteilt()
        Dim pro = session.NewClientProject("P5-F01Z")
        session.NewOpenService(pro, 2, 150, 2)                                                  ' ADM: 300.00
        session.NewEmployee("P5Z")
        session.NewEntry("P5Z", 1, Date.Today.AddDays(-3), "P5-F01Z", 100100, 1, "Arbeit")    ' P5Z: 150.00
        ' verteilung and rabatt are filled by the dialog handler while the OK click is processed;
        ' they are asserted after the Using.
        Dim nr As Integer, verteilung As New List(Of String), rabatt As Double
        Using boxes As New MessageBoxes,
              vert As New ModalDialog(Of frmFakturenFakturierenUeLstBearbeitenVert)(
                Sub(d)
                    ' The combo lists codes together with their text, so the Rabatt code 700300 is
                    ' picked by its prefix.
                    d.cmbLeistungscode.Text = d.cmbLeistungscode.Items.Cast(Of Object)().Select(Function(x) x.ToString()).First(Function(x) x.StartsWith("700300"))
                    ProgramSession.TypeInto(d.uneBetragExklNeu, 400)
                    ProgramSession.Leave(d.uneBetragExklNeu)         ' 50 below the total of 450: a Rabatt of 50 less its VAT
                    ' Anzahl now holds the computed Rabatt, taken here before the code is
                    ' switched.
                    rabatt = CDbl(d.uneAnzahl.Value)
                    ' Switching to 700100 and typing 30 makes a surcharge of 30.00 that is shared
                    ' out.
                    d.cmbLeistungscode.Text = d.cmbLeistungscode.Items.Cast(Of Object)().Select(Function(x) x.ToString()).First(Function(x) x.StartsWith("700100"))
                    ProgramSession.TypeInto(d.uneAnzahl, 30)
                    ProgramSession.Leave(d.uneAnzahl)                ' leaving Anzahl splits the amount across the employees
                    ' Rows 0 and 1 are the two employees. Columns 0, 2 and 3 hold the short sign,
                    ' the share in percent and the amount, as the expected strings show.
                    For i = 0 To 1
                        verteilung.Add(String.Format("{0} {1:0.00} {2:0.00}", d.DataGridVerteilung(i, 0), d.DataGridVerteilung(i, 2), d.DataGridVerteilung(i, 3)))
                    Next
                    ' Ticking Verteilung makes saving write one surcharge line per employee, which
                    ' the query per employee below checks.
                    d.cbVerteilung.Checked = True
                    ProgramSession.Click(d.btnSpeichern)
                End Sub),
              ueLst As New ModalDialog(Of frmFakturenFakturierenUeLst)(
                Sub(d)
                    ProgramSession.Click(d.btnNeu)                   ' "Neu": a special service line for this invoice
                    ProgramSession.Click(d.btnOK)
                End Sub),
              projekte As New ModalDialog(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = session.Fakturieren("P5-F01Z")
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
        End Using
        ' 46.25 = 50 / 1.081: the cut of 50 from 450.00 to 400.00, taken without its 8.1 % VAT.
        Assert.Equal(46.25, rabatt, 2)
        ' The shares follow each employee's part of the 450.00: ADM 300 / 450 = 66.67 % of 30 =
        ' 20.00, and P5Z 150 / 450 = 33.33 % = 10.00.
        Assert.Equal({"ADM 66.67 20.00", "P5Z 33.33 10.00"}, verteilung)
        ' one surcharge line per employee; 450.00 + 30.00 = 480.00 net; VAT 8.1 % = 38.88; total 518.88 (to 0.05: 518.90)
        Assert.Equal({"ADM 20", "P5Z 10"}, From k In {"ADM", "P5Z"} Select k & " " & CStr(session.Scalar("SELECT r.Anzahl FROM (mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId) INNER JOIN mMitarbeiter m ON m.MitarbeiterId = r.MitarbeiterId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = 700100 AND r.FakturenNummer = @p1 AND m.Kurzzeichen = @p2", pro, nr, k)))
        Assert.Equal(518.9, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
    End Sub

    <Fact>
    Public Sub F01_SpesenRabattSkontoUndFremdwaehrung()
        Dim pro = session.NewClientProject("P5-F01R")
        Dim eur = CInt(session.Scalar("SELECT WaehrungId FROM mWaehrung WHERE Code = 'EUR' AND FirmaId = 1"))    ' factor 1.05
        ' With EUR as the project currency, the invoice also stores a euro amount in
        ' FakturenBetragFW.
        session.Scalar("UPDATE mProjekte SET WaehrungId = @p1 WHERE ProjekteId = @p0", pro, eur)
        session.NewOpenService(pro, 2, 150, 2)                          ' 300.00 net
        ' Spesen, Rabatt and Skonto in percent are set only for this one invoice; the plain call
        ' right after restores the defaults.
        session.NewInvoiceServices("P5 Normalsatz", 51, spesen:=3, rabatt:=5, skonto:=2)
        Dim nr = session.Faktura("P5-F01R")
        session.NewInvoiceServices("P5 Normalsatz", 51)
        ' Spesen 3 % of 300 = 9.00; Rabatt 5 % of 309 = 15.45; Skonto 2 % of 293.55 = 5.87 -> 5.85 (to 0.05): net 287.70;
        ' VAT 8.1 % of (300 + 9 - 15.45 - 5.85) = 23.30; total 311.00, in EUR 311.00 * 1.05 = 326.55
        Assert.Equal(311.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(23.3, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(326.55, CDbl(session.Scalar("SELECT FakturenBetragFW FROM mRechnung WHERE FakturenNummer = @p0 AND WaehrungId = @p1", nr, eur)), 2)
        ' Each extra is its own service row of the project, with its amount in Anzahl: 700000
        ' Spesen, 700300 Rabatt and 700400 Skonto, in the order of the amounts worked out above.
        Assert.Equal({9.0, 15.45, 5.85}, {700000, 700300, 700400}.Select(Function(c) CDbl(session.Scalar("SELECT r.Anzahl FROM mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = @p1 AND r.FakturenNummer = @p2", pro, c, nr))))
    End Sub

    <Fact>
    Public Sub F01_AuslandprojektRabattUndSkontoMindernMwstb3()
        Dim pro = session.NewClientProject("P5-F01A")
        session.Scalar("UPDATE mProjekte SET MWSTBerechnen = '1' WHERE ProjekteId = @p0", pro)     ' foreign: no VAT, all into MWSTB3
        session.NewOpenService(pro, 2, 150, 2)                          ' 300.00 net
        ' There are no Spesen here, so the Rabatt is taken from the 300.00 itself.
        session.NewInvoiceServices("P5 Normalsatz", 51, rabatt:=5, skonto:=2)
        Dim nr = session.Faktura("P5-F01A")
        session.NewInvoiceServices("P5 Normalsatz", 51)
        ' Rabatt 5 % of 300 = 15.00; Skonto 2 % of 285 = 5.70: base 300 - 15 - 5.70 = 279.30
        Assert.Equal(279.3, CDbl(session.Scalar("SELECT MWSTB3 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
    End Sub

    ' ---- F-04 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F04_ZahlungErfassenUndZurueckstellenVerweigert()
        Dim pro = session.NewClientProject("P5-F04")
        session.NewOpenService(pro, 1, 100, 2)
        Dim nr = session.Faktura("P5-F04")
        Using boxes As New MessageBoxes
            ' The handler runs inside the payment dialog. The first save, with no bank chosen, is
            ' refused; the second, with the first bank and 60.00, is stored.
            session.ZahlungNeu(nr, Sub(d)
                                       d.cmbBanken.SelectedIndex = -1
                                       ProgramSession.Click(d.btnSpeichern)
                                       d.cmbBanken.SelectedIndex = 0
                                       d.uneAnzahl.Value = 60
                                       ProgramSession.Click(d.btnSpeichern)
                                   End Sub)
            ' Putting back an invoice that already has a payment must be refused.
            Dim r = session.MenuChild(Of frmFakturenZurueckstellen)(session.Main.mnuFakZur)
            r.cmbFakNr.Text = CStr(nr)
            ProgramSession.Click(r.btnOK)
            session.CloseFakturen()
            ' The missing-bank message comes first, since it is raised before any payment exists.
            Assert.Equal("Bitte Geldkonto angeben!", boxes.Texts(0))
            Assert.Contains("Bitte zuerst alle Zahlungen dieser Faktura löschen!", boxes.Texts)
        End Using
        ' The 60.00 payment is the invoice's row with FakturenArt '3'.
        Assert.Equal(60.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
    End Sub

    <Fact>
    Public Sub F04_AbzugMindertSaldoUndZahlungLoeschen()
        Dim pro = session.NewClientProject("P5-F04A")
        session.NewOpenService(pro, 1, 100, 2)
        Dim nr = session.Faktura("P5-F04A")                            ' 108.10 incl. 8.10 VAT
        Using boxes As New MessageBoxes
            ' ZahlungNeu returns the payment form still open, so its grid can be checked and used
            ' below.
            Dim z = session.ZahlungNeu(nr, Sub(d)
                                               d.cmbBanken.SelectedIndex = 0
                                               d.cbAbzuege.Checked = True
                                               ' 10.81 is 10 % of the 108.10 total, entered as a
                                               ' deduction because Abzüge is ticked.
                                               d.uneAnzahl.Value = 10.81
                                               ProgramSession.Click(d.btnSpeichern)
                                           End Sub)
            Dim grid = z.Panel1.Controls.OfType(Of DataGridView)().Single()
            ' a deduction is stored as a negative payment with its VAT share and lowers the balance as a payment does
            Assert.Equal(-10.81, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
            ' The VAT share follows the invoice's ratio: 10.81 * 8.10 / 108.10 = 0.81, stored
            ' negative.
            Assert.Equal(-0.81, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
            ' Row 1 is the deduction, and its column 6 shows the remaining balance: 108.10 - 10.81
            ' = 97.29.
            Assert.Equal(97.29, CDbl(grid.Rows(1).Cells(6).Value), 2)
            grid.CurrentCell = grid.Rows(0).Cells(1)
            ProgramSession.Click(z.btnDel)                           ' the invoice row: refused
            grid.CurrentCell = grid.Rows(1).Cells(1)
            ' Deleting the deduction asks for confirmation, and the counts after the block show
            ' that the deletion went through.
            ProgramSession.Click(z.btnDel)
            session.CloseFakturen()
            Assert.Equal({"Die Rechnung kann nicht geändert werden!", "Wollen Sie die Zahlung zur Rechnung-Nr. " & nr & " wirklich löschen?"}, boxes.Texts)
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)))
        ' Only the invoice row itself is left.
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
    End Sub

    ' ---- F-09 / F-10 ------------------------------------------------------------------------

    <Fact>
    Public Sub F09_ZurueckstellenSetztLeistungenWiederOffen()
        Dim pro = session.NewClientProject("P5-F09")
        session.NewOpenService(pro, 1, 100, 2)
        session.NewInvoiceServices("P5 Normalsatz", 51, spesen:=3, rabatt:=5)                  ' the invoice gets a Spesen and a Rabatt line
        Dim nr = session.Faktura("P5-F09")
        ' The defaults are restored before the form runs, so only this invoice carries the extra
        ' lines.
        session.NewInvoiceServices("P5 Normalsatz", 51)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmFakturenZurueckstellen)(session.Main.mnuFakZur)
            f.cmbFakNr.Text = CStr(nr)
            ' Spesen lines are to be deleted, while Rabatt and Skonto lines are kept and opened
            ' again.
            f.cbSpeDel.Checked = True : f.cbRabSkoDel.Checked = False
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            Assert.Equal({"Wollen Sie die Faktura-Nr. " & nr & " wirklich zurückstellen?", "Faktura wurde erfolgreich zurückgestellt!"}, boxes.Texts)
        End Using
        ' Putting the invoice back removes all of its rows from mRechnung.
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
        ' the Spesen line is deleted (box ticked), the service and the Rabatt line are open again, without invoice data
        Dim offen = From c In {100100, 700000, 700300} Select CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = @p1 AND r.FakturenArt = '0' AND r.FakturenNummer IS NULL AND r.WaehrungFaktor IS NULL", pro, c))
        Assert.Equal({1, 0, 1}, offen)
        ' Only the service and the Rabatt line remain, so the Spesen row was deleted rather than
        ' reopened.
        Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE ProjekteId = @p0", pro)))
    End Sub

    <Fact>
    Public Sub F10_LoeschenEntferntFakturaUndLeistungen()
        Dim pro = session.NewClientProject("P5-F10")
        session.NewOpenService(pro, 1, 100, 2)
        Dim nr = session.Faktura("P5-F10")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmFakturenLoeschen)(session.Main.mnuFakDel)
            ' With both ends empty, the check for the start number comes first.
            f.cmbVonFakNr.Text = "" : f.cmbBisFakNr.Text = ""
            ProgramSession.Click(f.btnOK)
            ' With only the start given, the form asks for the end number.
            f.cmbVonFakNr.Text = CStr(nr)
            ProgramSession.Click(f.btnOK)
            f.cmbBisFakNr.Text = CStr(nr - 1)                       ' von above bis: no invoice in the range
            ProgramSession.Click(f.btnOK)
            f.cmbBisFakNr.Text = CStr(nr)
            ' Ticking both boxes deletes the invoice together with the service rows it covered.
            f.cbFakturen.Checked = True : f.cbLeistungen.Checked = True
            ProgramSession.Click(f.btnOK)
            session.CloseFakturen()
            ' Only the first three messages are fixed; what the real deletion shows after them is
            ' not checked.
            Assert.Equal({"Bitte von Faktura wählen!", "Bitte bis Faktura wählen!", "Keine Faktura im gewählten Bereich!"}, boxes.Texts.Take(3))
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE ProjekteId = @p0", pro)))
    End Sub
End Class
