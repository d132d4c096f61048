Imports System.Reflection

''' <summary>
''' Fakturen › Export Buchhaltung (F-06 Fibu, F-07 Debi, F-08 Zahlungen) through the Sage 50 stand-in, behind the
''' login, on invoices made through the program (projects "R3-..."); the store is a temp folder (IXRERA_SAGE50).
''' </summary>
<Collection("Program")>
Public Class FakturenExportTests
    Private ReadOnly session As ProgramSession
    Private Shared ReadOnly r3Wurzel As String = Path.Combine(Path.GetTempPath(), "ixrera-sage-" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly r3Mandant As String = Path.Combine(r3Wurzel, "R3Mandant")

    Public Sub New(s As ProgramSession)
        session = s
        Environment.SetEnvironmentVariable("IXRERA_SAGE50", r3Wurzel)
        Directory.CreateDirectory(r3Mandant)
        R3Sonderleistungen()
        ' The client's chart: every revenue account the services name, debtors 1100, bank 1020; tax code R3N.
        Dim konten As New List(Of String) From {"1100", "1020", "3200"}
        Using c As New SqlConnection(myConnectionString), cmd As New SqlCommand("SELECT DISTINCT FibuKonto FROM mLeistungen WHERE FibuKonto IS NOT NULL", c)
            c.Open()
            Using r = cmd.ExecuteReader()
                While r.Read() : konten.Add(CStr(r(0))) : End While
            End Using
        End Using
        File.WriteAllLines(Path.Combine(r3Mandant, "Konten.txt"), konten.Distinct().Select(Function(k) "KontoNr=" & k & vbTab & "Bezeichnung=Konto " & k))
        File.WriteAllLines(Path.Combine(r3Mandant, "Steuern.txt"), {"SteuerID=R3N"})
    End Sub

    ' ---- F-06 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F06_LeistungenInFibuBuchenRoundTrip()
        Dim pro = R3Projekt("R3-F06")
        R3Leistung(pro, 2, 150)
        Dim nr = R3Faktura("R3-F06")
        Using dlg As New R3Dialoge
            Dim f = R3Oeffnen(Of frmFakturenExportFibu)(1, Sub(m) m.mnuFakExpFibu.PerformClick())
            ProgramSession.Click(f.KnopfVerz)                  ' Sage 50 Mandant wählen: the store's client
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", dlg.Texte))
            Assert.DoesNotContain(dlg.Texte, Function(t) t.Contains("Fehler") OrElse t.Contains("nicht"))
        End Using
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Assert.Equal(r3Mandant, CStr(session.Scalar("SELECT MandantBuchhaltung FROM mFirma2012 WHERE FirmaId = 1 AND Version = 2018")))
        ' read back: the voucher books 324.30 on the debtors against 300.00 revenue plus 24.30 tax (R3N)
        Dim zeilen = R3Buchungen().Where(Function(z) z("Text").Contains("R3-F06")).ToList()
        Assert.Contains(zeilen, Function(z) z("KtoID") = "1100" AndAlso CDec(z("Betrag")) = 324.3D)
        Assert.Contains(zeilen, Function(z) z("KtoID") = "3200" AndAlso z("SteuerID") = "R3N")
    End Sub

    <Fact>
    Public Sub F06_FakturenFuerUebergabeWaehlenBuchtNurDieGewaehlten()
        Dim p1 = R3Projekt("R3-W1"), p2 = R3Projekt("R3-W2")
        R3Leistung(p1, 1, 100) : R3Leistung(p2, 1, 200)
        Dim n1 = R3Faktura("R3-W1"), n2 = R3Faktura("R3-W2")
        Using dlg As New R3Dialoge
            dlg.Formular(Of frmFakturenUeFakturen)(
                Sub(d)
                    For i = 0 To d.DataGridFakturen.Rows.Count - 1        ' tick invoice n2 only
                        Dim zeile = d.DataGridFakturen.Rows(i)
                        If CInt(zeile.Cells(0).Value) = n2 Then zeile.Cells(1).Value = True
                    Next
                    ProgramSession.Click(d.btnOK)
                End Sub)
            Dim f = R3Oeffnen(Of frmFakturenExportFibu)(1, Sub(m) m.mnuFakExpFibu.PerformClick())
            ProgramSession.Click(f.KnopfVerz)
            f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnAuswahl)
            Dim bereich = f.cmbVonFakNr.Enabled
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            Assert.False(bereich)
            Assert.Contains("Wollen Sie die Fakturen " & n2 & " an Sage 50 übergeben?", dlg.Texte)
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", dlg.Texte))
        End Using
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", n2))
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", n1))
        Assert.Contains(R3Buchungen(), Function(z) z("Text").Contains("R3-W2") AndAlso CDec(z("Betrag")) = 216.2D)
        Assert.DoesNotContain(R3Buchungen(), Function(z) z("Text").Contains("R3-W1"))
    End Sub

    ' ---- F-07 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F07_LeistungenInDebiBuchenMitPersonenkonto()
        Dim pro = R3Projekt("R3-F07")
        R3Leistung(pro, 1, 100)
        Dim nr = R3Faktura("R3-F07")
        Using dlg As New R3Dialoge
            Dim f = R3Oeffnen(Of frmFakturenExportDebi)(0, Sub(m) m.mnuFakExpDebi.PerformClick())
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            ProgramSession.Click(f.btnOK)
            Dim protokoll = f.RichTextBox1.Text
            f.Close()
            Assert.True(protokoll.Contains("...OK"), protokoll & " | " & String.Join(" | ", dlg.Texte))
        End Using
        Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Dim pk = session.Scalar("SELECT PersonenKonto FROM mProjekte WHERE ProjekteId = @p0", pro)
        Assert.True(Not IsDBNull(pk) AndAlso CInt(pk) > 0)
        Assert.Contains(R3Buchungen(), Function(z) z("Text").Contains("R3-F07") AndAlso CDec(z("Betrag")) = 108.1D)
    End Sub

    ' ---- F-08 -------------------------------------------------------------------------------

    <Fact>
    Public Sub F08_ZahlungenInFibuBuchen()
        Dim pro = R3Projekt("R3-F08")
        R3Leistung(pro, 1, 100)
        Dim nr = R3Faktura("R3-F08")
        R3Zahlung(nr, 60)
        Using dlg As New R3Dialoge
            Dim f = R3Oeffnen(Of frmFakturenExportFibuZahlungen)(1, Sub(m) m.mnuFakExpFibuZah.PerformClick())
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr)
            f.txtFibuKontoDebi.Text = "1100" : f.txtFibuKontoBank.Text = "1020" : f.txtFibuKontoGutschrift.Text = "3200"
            ProgramSession.Click(f.btnOK)
            f.Close()
        End Using
        Assert.Equal("1", session.Scalar("SELECT ZahlungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr))
        Dim zeilen = R3Buchungen().Where(Function(z) z("Text") = "Zahlung R3-F08," & nr).ToList()
        Assert.Equal({"1020", "1100"}, zeilen.Select(Function(z) z("KtoID")).OrderBy(Function(k) k))
        Assert.All(zeilen, Sub(z) Assert.Equal(60D, CDec(z("Betrag"))))
    End Sub

    ' ---- refusals ---------------------------------------------------------------------------

    <Fact>
    Public Sub Export_VerweigertUnbekanntenMandantUndFehlendesDebitorenkonto()
        Dim pro = R3Projekt("R3-ERR")
        R3Leistung(pro, 1, 100)
        Dim nr = R3Faktura("R3-ERR")
        Using dlg As New R3Dialoge
            Dim f = R3Oeffnen(Of frmFakturenExportFibu)(1, Sub(m) m.mnuFakExpFibu.PerformClick())
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            gMandantBuchhaltung = "C:\Sage\Unbekannt"
            ProgramSession.Click(f.btnOK)
            ProgramSession.Click(f.KnopfVerz)
            f.txtFibuKontoDebi.Text = "1199"
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Contains("Sage Mandant konnte nicht geöffnet werden!", dlg.Texte)
            Assert.Contains("Fibukonto Debitoren kann nicht gelesen werden! (1)", dlg.Texte)
        End Using
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Assert.DoesNotContain(R3Buchungen(), Function(z) z("Text").Contains("R3-ERR"))
    End Sub

    <Fact>
    Public Sub Export_BrichtAbOhneErtragskontoSteuerschluesselOderBankkonto()
        Dim pro = R3Projekt("R3-KTO")
        R3Leistung(pro, 1, 100)
        Dim nr = R3Faktura("R3-KTO")
        R3Zahlung(nr, 50)
        Dim konten = Path.Combine(r3Mandant, "Konten.txt"), steuern = Path.Combine(r3Mandant, "Steuern.txt")
        Using dlg As New R3Dialoge
            Dim f = R3Oeffnen(Of frmFakturenExportFibu)(1, Sub(m) m.mnuFakExpFibu.PerformClick())
            ProgramSession.Click(f.KnopfVerz)
            f.cmbVonFakNr.Text = CStr(nr) : f.cmbBisFakNr.Text = CStr(nr) : f.txtFibuKontoDebi.Text = "1100"
            File.WriteAllLines(konten, File.ReadAllLines(konten).Where(Function(k) Not k.StartsWith("KontoNr=3200" & vbTab)))
            ProgramSession.Click(f.btnOK)                      ' "Konti testen" finds revenue account 3200 missing
            Assert.Contains("ACHTUNG: Transfer abgebrochen!", f.RichTextBox1.Text)
            File.AppendAllLines(konten, {"KontoNr=3200"})
            File.WriteAllLines(steuern, {"SteuerID=ANDERE"})
            ProgramSession.Click(f.btnOK)
            Assert.Contains("...Fehler beim Buchen der Erträge!", f.RichTextBox1.Text)
            f.Close()
            Dim z = R3Oeffnen(Of frmFakturenExportFibuZahlungen)(1, Sub(m) m.mnuFakExpFibuZah.PerformClick())
            z.cmbVonFakNr.Text = CStr(nr) : z.cmbBisFakNr.Text = CStr(nr) : z.txtFibuKontoBank.Text = "1029"
            ProgramSession.Click(z.btnOK)
            z.Close()
            Assert.Contains(dlg.Texte, Function(t) t.StartsWith("Steuerschlüssel in Sage 50 nicht vorhanden!"))
            Assert.Contains("Fibukonto 1029 kann nicht gelesen werden!", dlg.Texte)
        End Using
        Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '1'", nr))
        Assert.DoesNotContain(R3Buchungen(), Function(z) z("Text").Contains("R3-KTO"))
    End Sub

    ' ---- helpers ----------------------------------------------------------------------------

    ''' <summary>Opens an export form through its menu with the firm's setting FibuOderDebi (0 Debi, 1 Fibu) as the login sets it.</summary>
    Private Function R3Oeffnen(Of T As Form)(debiOderFibu As Integer, menu As Action(Of mdiSIEMI)) As T
        gDebiOderFibu = debiOderFibu
        session.Main.Zugriffsrechte()
        menu(session.Main)
        Application.DoEvents()
        gDebiOderFibu = 0
        session.Main.Zugriffsrechte()
        Return session.Main.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>The booking lines of the stand-in's store (Buchungen.txt of the client).</summary>
    Private Function R3Buchungen() As List(Of Dictionary(Of String, String))
        Dim datei = Path.Combine(r3Mandant, "Buchungen.txt")
        Dim liste As New List(Of Dictionary(Of String, String))
        If Not File.Exists(datei) Then Return liste
        For Each zeile In File.ReadAllLines(datei)
            liste.Add(zeile.Split(ControlChars.Tab).Select(Function(x) x.Split({"="c}, 2)).ToDictionary(Function(x) x(0), Function(x) x(1)))
        Next
        Return liste
    End Function

    ''' <summary>Invoices the open services of one project through Fakturen › Fakturieren; returns the invoice number.</summary>
    Private Function R3Faktura(code As String) As Integer
        Using dlg As New R3Dialoge
            dlg.Formular(Of frmFakturenFakturierenUeLst)(Sub(d) ProgramSession.Click(d.btnOK))
            dlg.Formular(Of frmFakturenFakturierenProjekte)(Sub(d) ProgramSession.Click(d.btnOK))
            session.Main.mnuFakFak.PerformClick()
            Application.DoEvents()
            Dim f = session.Main.MdiChildren.OfType(Of frmFakturenFakturieren)().Single()
            f.cmbVonPro.Text = code : f.cmbBisPro.Text = code
            f.cmbVonLst.SelectedIndex = 0 : f.cmbBisLst.SelectedIndex = f.cmbBisLst.Items.Count - 1
            f.cmbVonMit.SelectedIndex = 0 : f.cmbBisMit.SelectedIndex = f.cmbBisMit.Items.Count - 1
            f.dtpVonDat.Value = #1/1/2018#
            R3Faktura = CInt(f.uneFakNr.Value)
            ProgramSession.Click(f.btnOK)
            R3Schliessen()
        End Using
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", R3Faktura)))
    End Function

    ''' <summary>Records a payment on the invoice through Fakturen › Zahlungen bearbeiten.</summary>
    Private Sub R3Zahlung(nr As Integer, betrag As Double)
        Using dlg As New R3Dialoge
            dlg.Formular(Of frmFakturenZahlungenBearbeiten)(
                Sub(d)
                    d.cmbBanken.SelectedIndex = 0
                    d.uneAnzahl.Value = betrag
                    ProgramSession.Click(d.btnSpeichern)
                End Sub)
            session.Main.mnuFakZah.PerformClick()
            Application.DoEvents()
            Dim z = session.Main.MdiChildren.OfType(Of frmFakturenZahlungenUe)().Single()
            z.cmbFakNr.Text = CStr(nr)
            ProgramSession.Click(z.btnNeu)
            For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(25) : Next
            R3Schliessen()
        End Using
        Assert.Equal(betrag, CDbl(session.Scalar("SELECT FakturenBetrag FROM mRechnung WHERE FakturenNummer = @p0 AND FakturenArt = '3'", nr)), 2)
    End Sub

    Private Sub R3Schliessen()
        For Each c In session.Main.MdiChildren.Where(Function(x) x.Name.StartsWith("frmFakturen")).ToList()
            c.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A project with its own address, VAT on, no personal/Fibu account yet (0, as the project form saves it); returns its id.</summary>
    Private Function R3Projekt(code As String) As Integer
        session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Strasse, PLZ, Ort, SpracheId, Gesperrt) VALUES (1, @p0, 'Test', @p0, 'Weg 1', '8000', 'Zürich', 1, '0')", code)
        Dim adr = CInt(session.Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = @p0", code))
        session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, RechId, WaehrungId, MWSTBerechnen, Gesperrt, Status, RabattLeistungen, RabattRechnungen, PersonenKonto, FibuKonto) VALUES (1, @p0, @p0, @p1, @p1, 1, '0', '0', '0', 0, 0, 0, 0)", code, adr)
        Return CInt(session.Scalar("SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p0", code))
    End Function

    ''' <summary>An open service 100100 of employee ADM on the project, with the tax code R3N.</summary>
    Private Sub R3Leistung(pro As Integer, anzahl As Double, ansatz As Double)
        Dim lst = CInt(session.Scalar("SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = 100100"))
        session.Scalar("INSERT INTO mRapporte (ProjekteId, LeistungenId, MitarbeiterId, RapporteDatum, Anzahl, AnsatzBetrag, LeistungenFaktor, ProAnzahl, Rabatt, FakturenArt, FakturenNummer, MWSTId, WaehrungId, WaehrungFaktor, Jahr, Kommentar) VALUES (@p0, @p1, 1, @p2, @p3, @p4, 1, 1, 0, '0', 0, @p5, 1, 1, '2018', 'R3 Arbeit')", pro, lst, Date.Today.AddDays(-3), anzahl, ansatz, R3Mwst())
    End Sub

    Private Function R3Mwst() As Integer
        Return CInt(session.Scalar("SELECT MWSTId FROM dMWST WHERE Bezeichnung = 'R3 Normalsatz'"))
    End Function

    ''' <summary>
    ''' The services the invoicing needs (hour rate 100100 on revenue account 3200, the special codes 700000-700400
    ''' at 0 %), all with a VAT code 2 whose export code is the client's tax code R3N.
    ''' </summary>
    Private Sub R3Sonderleistungen()
        If CInt(session.Scalar("SELECT COUNT(*) FROM dMWST WHERE Bezeichnung = 'R3 Normalsatz'")) = 0 Then
            session.Scalar("INSERT INTO dMWST (MWSTId, MWSTCode, Bezeichnung, Satz, Satz2, VonDatumSatz, BisDatumSatz, VonDatumSatz2, BisDatumSatz2, InklExkl, ExportCode, ExportCode2, FirmaId) VALUES (53, 2, 'R3 Normalsatz', 7.7, 8.1, @p0, @p1, @p2, @p3, 'E', 'R3N', 'R3N', 1)", #1/1/2018#, #12/31/2023#, #1/1/2024#, #12/31/2099#)
        End If
        For Each code In {100100, 700000, 700100, 700200, 700300, 700400}
            If CInt(session.Scalar("SELECT COUNT(*) FROM mLeistungen WHERE LeistungenCode = @p0", code)) = 0 Then
                session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, MWSTId, Gesperrt, Status, StundenAnsatz1, FibuKonto) VALUES (1, @p0, @p1, @p1, 'h', 1, @p2, '0', '0', 150, 3200)", code, "Leistung " & code, R3Mwst())
            End If
            session.Scalar("UPDATE mLeistungen SET Faktor = @p1, MWSTId = @p2, FibuKonto = 3200 WHERE LeistungenCode = @p0", code, If(code = 100100, 1, 0), R3Mwst())
        Next
    End Sub

    ''' <summary>Answers the modal message boxes (keeping their texts) and acts on modal forms while a test runs.</summary>
    Private Class R3Dialoge
        Implements IDisposable
        Public ReadOnly Texte As New List(Of String)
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
                    Texte.Add(CStr(textFeld.GetValue(f)))
                    f.DialogResult = DialogResult.Yes
                ElseIf f.Modal AndAlso Not erledigt.Contains(f) Then
                    erledigt.Add(f)
                    Dim a = aktionen.FirstOrDefault(Function(x) x.Key Is f.GetType())
                    If a.Value Is Nothing Then
                        Texte.Add(f.Name) : f.DialogResult = DialogResult.Cancel
                    Else
                        Dim ziel = f, tu = a.Value
                        f.BeginInvoke(New MethodInvoker(Sub() tu(ziel)))
                    End If
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class
End Class
