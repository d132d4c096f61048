Imports System.Reflection

''' <summary>Fakturen jobs F-01..F-10, run behind the login on data of their own (projects "P5-...").</summary>
<Collection("Program")>
Public Class FakturenTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ' ---- F-01 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F01_FakturierenEinesProjektsErstelltDieFakturaMitMwst()
        Dim pro = P5Projekt("P5-F01")
        P5Leistung(pro, 100100, 2, 150)          ' 2 h at 150
        Dim nr As Integer
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenFakturierenUeLst)(Sub(d) ProgramSession.Click(d.btnOK))
            dlg.Formular(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = P5Fakturieren("P5-F01", dlg)
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
            Assert.Contains(dlg.Texte, Function(t) t.Contains("einzeln fakturieren"))
        End Using
        ' 300.00 net plus 8.1 % VAT (rate of the service date)
        Assert.Equal(324.3, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '1'", nr, pro)), 2)
        Assert.Equal(24.3, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal("1", session.Scalar("SELECT FakturenArt FROM mRapporte WHERE ProjekteId = @p0", pro))
    End Sub

    <Fact>
    Public Sub F01_FakturierenMehrererProjekteZuEinerFaktura()
        Dim p1 = P5Projekt("P5-R1"), p2 = P5Projekt("P5-R2")
        P5Leistung(p1, 100100, 2, 150)
        P5Leistung(p2, 100100, 1, 100)
        Dim nr As Integer
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = P5Fakturieren("P5-R1", dlg)
            f.cmbBisPro.Text = "P5-R2"
            f.cbAlleZuEinerFaktura.Checked = True
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
            Assert.Contains(dlg.Texte, Function(t) t.Contains("zu EINER Faktura"))
        End Using
        ' one invoice on the first project (billing address): 400.00 net + 8.1 % VAT
        Assert.Equal(432.4, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND ProjekteId = @p1 AND FakturenArt = '1'", nr, p1)), 2)
        Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE FakturenNummer = @p0 AND ProjekteId IN (@p1, @p2) AND FakturenArt = '1'", nr, p1, p2)))
    End Sub

    <Fact>
    Public Sub F01_FakturierenPrueftNummerDatumUndOffeneLeistungen()
        Dim pro = P5Projekt("P5-F01C")
        P5Leistung(pro, 100100, 1, 100)
        Using dlg As New P5Dialoge
            Dim f = P5Fakturieren("P5-F01C", dlg)
            f.uneFakNr.Value = Nothing
            ProgramSession.Click(f.btnOK)
            f.uneFakNr.Value = 99999
            f.dtpVonDat.Value = Date.Today.AddDays(1) : f.dtpBisDat.Value = Date.Today
            ProgramSession.Click(f.btnOK)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #1/31/2018#
            session.Scalar("UPDATE mLeistungen SET LeistungenCode = 700399 WHERE LeistungenCode = 700300")
            ProgramSession.Click(f.btnOK)
            session.Scalar("UPDATE mLeistungen SET LeistungenCode = 700300 WHERE LeistungenCode = 700399")
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
            Assert.Equal({"Bitte Faktura-Nr. eingeben!", "Von Datum im Zeitbereich ist grösser als bis Datum! Bitte korrigieren.",
                          "Bitte zuerst Leistungscode 700300 für Rabatte erfassen!", "Keine offenen Leistungen für P5-F01C vorhanden!"}, dlg.Texte)
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = 99999")))
    End Sub

    <Fact>
    Public Sub F01_ZuschlagAlsSpezialleistungBeimFakturieren()
        Dim pro = P5Projekt("P5-F01Z")
        P5Leistung(pro, 100100, 2, 150)
        Dim nr As Integer
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenFakturierenUeLstBearbeitenVert)(
                Sub(d)
                    d.cmbLeistungscode.Text = d.cmbLeistungscode.Items.Cast(Of Object)().Select(Function(x) x.ToString()).First(Function(x) x.StartsWith("700100"))
                    d.uneAnzahl.Value = 30
                    ProgramSession.Click(d.btnSpeichern)
                End Sub)
            dlg.Formular(Of frmFakturenFakturierenUeLst)(
                Sub(d)
                    ProgramSession.Click(d.btnNeu)                   ' "Neu": a special service line for this invoice
                    ProgramSession.Click(d.btnOK)
                End Sub)
            dlg.Formular(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = P5Fakturieren("P5-F01Z", dlg)
            nr = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
        End Using
        ' 300.00 + surcharge 30.00 = 330.00 net; VAT 8.1 % = 26.73 (to 0.05: 26.75); total 356.75
        Assert.Equal(356.75, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(26.73, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(30.0, CDbl(session.Scalar("SELECT r.Anzahl FROM mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = 700100 AND r.FakturenNummer = @p1", pro, nr)), 2)
    End Sub

    <Fact>
    Public Sub F01_SpesenRabattSkontoUndFremdwaehrung()
        Dim pro = P5Projekt("P5-F01R")
        Dim eur = CInt(session.Scalar("SELECT WaehrungId FROM mWaehrung WHERE Code = 'EUR' AND FirmaId = 1"))    ' factor 1.05
        session.Scalar("UPDATE mProjekte SET WaehrungId = @p1 WHERE ProjekteId = @p0", pro, eur)
        P5Leistung(pro, 100100, 2, 150)                          ' 300.00 net
        P5Sonderleistungen(spesen:=3, rabatt:=5, skonto:=2)
        Dim nr = P5Faktura("P5-F01R")
        P5Sonderleistungen()
        ' Spesen 3 % of 300 = 9.00; Rabatt 5 % of 309 = 15.45; Skonto 2 % of 293.55 = 5.87 -> 5.85 (to 0.05): net 287.70;
        ' VAT 8.1 % of (300 + 9 - 15.45 - 5.85) = 23.30; total 311.00, in EUR 311.00 * 1.05 = 326.55
        Assert.Equal(311.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(23.3, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr)), 2)
        Assert.Equal(326.55, CDbl(session.Scalar("SELECT FakturenBetragFW FROM mRechnung WHERE FakturenNummer = @p0 AND WaehrungId = @p1", nr, eur)), 2)
        Assert.Equal({9.0, 15.45, 5.85}, {700000, 700300, 700400}.Select(Function(c) CDbl(session.Scalar("SELECT r.Anzahl FROM mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = @p1 AND r.FakturenNummer = @p2", pro, c, nr))))
    End Sub

    ' ---- F-04 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F04_ZahlungErfassenUndZurueckstellenVerweigert()
        Dim pro = P5Projekt("P5-F04")
        P5Leistung(pro, 100100, 1, 100)
        Dim nr = P5Faktura("P5-F04")
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenZahlungenBearbeiten)(
                Sub(d)
                    d.cmbBanken.SelectedIndex = -1
                    ProgramSession.Click(d.btnSpeichern)
                    d.cmbBanken.SelectedIndex = 0
                    d.uneAnzahl.Value = 60
                    ProgramSession.Click(d.btnSpeichern)
                End Sub)
            session.Main.mnuFakZah.PerformClick()
            Application.DoEvents()
            Dim z = session.Main.MdiChildren.OfType(Of frmFakturenZahlungenUe)().Single()
            z.cmbFakNr.Text = CStr(nr)
            ProgramSession.Click(z.btnNeu)
            For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(25) : Next
            session.Main.mnuFakZur.PerformClick()
            Application.DoEvents()
            Dim r = session.Main.MdiChildren.OfType(Of frmFakturenZurueckstellen)().Single()
            r.cmbFakNr.Text = CStr(nr)
            ProgramSession.Click(r.btnOK)
            P5Schliessen()
            Assert.Equal("Bitte Geldkonto angeben!", dlg.Texte(0))
            Assert.Contains("Bitte zuerst alle Zahlungen dieser Faktura löschen!", dlg.Texte)
        End Using
        Assert.Equal(60.0, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
    End Sub

    <Fact>
    Public Sub F04_AbzugMindertSaldoUndZahlungLoeschen()
        Dim pro = P5Projekt("P5-F04A")
        P5Leistung(pro, 100100, 1, 100)
        Dim nr = P5Faktura("P5-F04A")                            ' 108.10 incl. 8.10 VAT
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenZahlungenBearbeiten)(
                Sub(d)
                    d.cmbBanken.SelectedIndex = 0
                    d.cbAbzuege.Checked = True
                    d.uneAnzahl.Value = 10.81
                    ProgramSession.Click(d.btnSpeichern)
                End Sub)
            session.Main.mnuFakZah.PerformClick()
            Application.DoEvents()
            Dim z = session.Main.MdiChildren.OfType(Of frmFakturenZahlungenUe)().Single()
            z.cmbFakNr.Text = CStr(nr)
            ProgramSession.Click(z.btnNeu)
            For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(25) : Next
            Dim grid = z.Panel1.Controls.OfType(Of DataGridView)().Single()
            ' a deduction is stored as a negative payment with its VAT share and lowers the balance as a payment does
            Assert.Equal(-10.81, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
            Assert.Equal(-0.81, CDbl(session.Scalar("SELECT MWSTB1 FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
            Assert.Equal(97.29, CDbl(grid.Rows(1).Cells(6).Value), 2)
            grid.CurrentCell = grid.Rows(0).Cells(1)
            ProgramSession.Click(z.btnDel)                           ' the invoice row: refused
            grid.CurrentCell = grid.Rows(1).Cells(1)
            ProgramSession.Click(z.btnDel)
            P5Schliessen()
            Assert.Equal({"Die Rechnung kann nicht geändert werden!", "Wollen Sie die Zahlung zur Rechnung-Nr. " & nr & " wirklich löschen?"}, dlg.Texte)
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)))
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
    End Sub

    ' ---- F-09 / F-10 ------------------------------------------------------------------------

    <Fact>
    Public Sub F09_ZurueckstellenSetztLeistungenWiederOffen()
        Dim pro = P5Projekt("P5-F09")
        P5Leistung(pro, 100100, 1, 100)
        P5Sonderleistungen(spesen:=3, rabatt:=5)                  ' the invoice gets a Spesen and a Rabatt line
        Dim nr = P5Faktura("P5-F09")
        P5Sonderleistungen()
        Using dlg As New P5Dialoge
            session.Main.mnuFakZur.PerformClick()
            Application.DoEvents()
            Dim f = session.Main.MdiChildren.OfType(Of frmFakturenZurueckstellen)().Single()
            f.cmbFakNr.Text = CStr(nr)
            f.cbSpeDel.Checked = True : f.cbRabSkoDel.Checked = False
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
            Assert.Equal({"Wollen Sie die Faktura-Nr. " & nr & " wirklich zurückstellen?", "Faktura wurde erfolgreich zurückgestellt!"}, dlg.Texte)
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
        ' the Spesen line is deleted (box ticked), the service and the Rabatt line are open again, without invoice data
        Dim offen = From c In {100100, 700000, 700300} Select CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte r INNER JOIN mLeistungen l ON l.LeistungenId = r.LeistungenId WHERE r.ProjekteId = @p0 AND l.LeistungenCode = @p1 AND r.FakturenArt = '0' AND r.FakturenNummer IS NULL AND r.WaehrungFaktor IS NULL", pro, c))
        Assert.Equal({1, 0, 1}, offen)
        Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE ProjekteId = @p0", pro)))
    End Sub

    <Fact>
    Public Sub F10_LoeschenEntferntFakturaUndLeistungen()
        Dim pro = P5Projekt("P5-F10")
        P5Leistung(pro, 100100, 1, 100)
        Dim nr = P5Faktura("P5-F10")
        Using dlg As New P5Dialoge
            session.Main.mnuFakDel.PerformClick()
            Application.DoEvents()
            Dim f = session.Main.MdiChildren.OfType(Of frmFakturenLoeschen)().Single()
            f.cmbVonFakNr.Text = "" : f.cmbBisFakNr.Text = ""
            ProgramSession.Click(f.btnOK)
            f.cmbVonFakNr.Text = CStr(nr)
            ProgramSession.Click(f.btnOK)
            f.cmbBisFakNr.Text = CStr(nr)
            f.cbFakturen.Checked = True : f.cbLeistungen.Checked = True
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
            Assert.Equal({"Bitte von Faktura wählen!", "Bitte bis Faktura wählen!"}, dlg.Texte.Take(2))
        End Using
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", nr)))
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE ProjekteId = @p0", pro)))
    End Sub

    ' ---- helpers ----------------------------------------------------------------------------

    ''' <summary>Opens Fakturen > Fakturieren as its menu does and chooses the project and all services.</summary>
    Private Function P5Fakturieren(code As String, dlg As P5Dialoge) As frmFakturenFakturieren
        session.Main.mnuFakFak.PerformClick()
        Application.DoEvents()
        Dim f = session.Main.MdiChildren.OfType(Of frmFakturenFakturieren)().SingleOrDefault()
        Assert.True(f IsNot Nothing, String.Join(" | ", dlg.Texte))
        f.cmbVonPro.Text = code : f.cmbBisPro.Text = code
        f.cmbVonLst.SelectedIndex = 0 : f.cmbBisLst.SelectedIndex = f.cmbBisLst.Items.Count - 1
        f.cmbVonMit.SelectedIndex = 0 : f.cmbBisMit.SelectedIndex = f.cmbBisMit.Items.Count - 1
        f.dtpVonDat.Value = #1/1/2018#
        Return f
    End Function

    ''' <summary>Invoices the open services of one project through Fakturen > Fakturieren; returns the invoice number.</summary>
    Private Function P5Faktura(code As String) As Integer
        Using dlg As New P5Dialoge
            dlg.Formular(Of frmFakturenFakturierenUeLst)(Sub(d) ProgramSession.Click(d.btnOK))
            dlg.Formular(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            Dim f = P5Fakturieren(code, dlg)
            P5Faktura = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            P5Schliessen()
        End Using
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", P5Faktura)))
    End Function

    ''' <summary>Closes the Fakturen windows a test opened (the invoicing opens Fakturen bearbeiten after it).</summary>
    Private Sub P5Schliessen()
        For Each c In session.Main.MdiChildren.Where(Function(x) x.Name.StartsWith("frmFakturen")).ToList()
            c.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A project with its own address (created as master data), VAT on; returns its id.</summary>
    Private Function P5Projekt(code As String) As Integer
        P5Sonderleistungen()
        session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Strasse, PLZ, Ort, SpracheId, Gesperrt) VALUES (1, @p0, 'Test', @p0, 'Weg 1', '8000', 'Zürich', 1, '0')", code)
        Dim adr = CInt(session.Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = @p0", code))
        session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, RechId, WaehrungId, MWSTBerechnen, Gesperrt, Status, RabattLeistungen, RabattRechnungen) VALUES (1, @p0, @p0, @p1, @p1, 1, '0', '0', '0', 0, 0)", code, adr)
        Return CInt(session.Scalar("SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p0", code))
    End Function

    ''' <summary>An open service entry of employee ADM on the project.</summary>
    Private Sub P5Leistung(pro As Integer, code As Integer, anzahl As Double, ansatz As Double)
        Dim lst = CInt(session.Scalar("SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = @p0", code))
        session.Scalar("INSERT INTO mRapporte (ProjekteId, LeistungenId, MitarbeiterId, RapporteDatum, Anzahl, AnsatzBetrag, LeistungenFaktor, ProAnzahl, Rabatt, FakturenArt, FakturenNummer, MWSTId, WaehrungId, WaehrungFaktor, Jahr, Kommentar) VALUES (@p0, @p1, 1, @p2, @p3, @p4, 1, 1, 0, '0', 0, 2, 1, 1, '2018', 'P5 Arbeit')", pro, lst, Date.Today.AddDays(-3), anzahl, ansatz)
    End Sub

    ''' <summary>
    ''' The services the invoicing needs: an hour rate 100100 and the special codes 700000-700400, whose
    ''' factor is the percentage of Spesenpauschale/Zuschlag/Abschlag/Rabatt/Skonto (given here, 0 = none),
    ''' all with the VAT code 2 (normal rate exclusive) that the invoicing computes.
    ''' </summary>
    Private Sub P5Sonderleistungen(Optional spesen As Double = 0, Optional rabatt As Double = 0, Optional skonto As Double = 0)
        If CInt(session.Scalar("SELECT COUNT(*) FROM dMWST WHERE Bezeichnung = 'P5 Normalsatz'")) = 0 Then
            session.Scalar("INSERT INTO dMWST (MWSTId, MWSTCode, Bezeichnung, Satz, Satz2, VonDatumSatz, BisDatumSatz, VonDatumSatz2, BisDatumSatz2, InklExkl, FirmaId) VALUES (51, 2, 'P5 Normalsatz', 7.7, 8.1, @p0, @p1, @p2, @p3, 'E', 1)", #1/1/2018#, #12/31/2023#, #1/1/2024#, #12/31/2099#)
        End If
        Dim mwst = CInt(session.Scalar("SELECT MWSTId FROM dMWST WHERE Bezeichnung = 'P5 Normalsatz'"))
        For Each code In {100100, 700000, 700100, 700200, 700300, 700400}
            If CInt(session.Scalar("SELECT COUNT(*) FROM mLeistungen WHERE LeistungenCode = @p0", code)) = 0 Then
                session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, MWSTId, Gesperrt, Status, StundenAnsatz1, FibuKonto) VALUES (1, @p0, @p1, @p1, 'h', 1, @p2, '0', '0', 150, 3200)", code, "Leistung " & code, mwst)
            End If
            Dim faktor = If(code = 700000, spesen, If(code = 700300, rabatt, If(code = 700400, skonto, If(code = 100100, 1, 0))))
            session.Scalar("UPDATE mLeistungen SET Faktor = @p1, MWSTId = @p2 WHERE LeistungenCode = @p0", code, faktor, mwst)
        Next
    End Sub

    ''' <summary>Answers the modal message boxes (keeping their texts) and acts on modal forms while a test runs.</summary>
    Private Class P5Dialoge
        Implements IDisposable
        Public ReadOnly Texte As New List(Of String)
        Public Antwort As Func(Of String, DialogResult) = Function(t) DialogResult.Yes
        Private ReadOnly aktionen As New List(Of KeyValuePair(Of Type, Action(Of Form)))
        Private ReadOnly erledigt As New HashSet(Of Form)
        Private ReadOnly timer As New Timer With {.Interval = 50}
        Private Shared ReadOnly textFeld As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

        Public Sub New()
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
        End Sub

        Public Sub Formular(Of T As Form)(aktion As Action(Of T))
            aktionen.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) aktion(DirectCast(f, T))))
        End Sub

        Private Sub Tick(sender As Object, e As EventArgs)
            For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                If f.GetType() Is textFeld.DeclaringType Then
                    Dim s = CStr(textFeld.GetValue(f))
                    Texte.Add(s)
                    f.DialogResult = Antwort(s)
                ElseIf f.Modal AndAlso Not erledigt.Contains(f) Then
                    If Not aktionen.Any(Function(x) x.Key Is f.GetType()) Then
                        Texte.Add(f.Name) : f.DialogResult = DialogResult.Cancel    ' a window the test did not expect
                    End If
                    For Each a In aktionen.Where(Function(x) x.Key Is f.GetType())
                        erledigt.Add(f)
                        Dim ziel = f, tu = a.Value
                        f.BeginInvoke(New MethodInvoker(Sub() tu(ziel)))
                    Next
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class
End Class
