''' <summary>Jobs A-01..A-18 (Auswertungen › Datei/Stammdaten, Rapporte Mitarbeiter/Projekte): each report as its menu opens it.</summary>
<Collection("Program")>
Public Class AuswertungenStammdatenTests
    Implements IDisposable
    ''' <summary>
    ''' One ProgramSession is shared by every test of the "Program" collection, which xUnit runs one
    ''' test at a time. Every test works against the same running main window and database, so each
    ''' test tags its rows with a fresh random key.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>Closes what a failed test left open, so that the next one finds the menus as a user does.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Answering OK to any box lets closing dialogs finish without waiting. The main window is
        ' kept open. The other forms are disposed newest first, so a report or dialog goes before
        ' the form that opened it.
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x IsNot mdiSIEMI).Reverse().ToList()
                f.Dispose()
            Next
        End Using
    End Sub

    ' A-01: the company sheet shows the firm of the session.
    <Fact>
    Public Sub FirmaReportShowsTheCompany()
        ' No answer is set here, so the test depends on no box appearing. Single() fails if the
        ' menu opened anything other than exactly one window.
        Using boxes As New MessageBoxes
            Dim rpt = OpenFromMenu(session.Main.mnuAusDatFirma).Single()
            ' The company sheet's "Firma" table has one row per company, and its first row has to
            ' carry the session company's name.
            Assert.Equal("Musterfirma", ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "Firma").Rows(0)("FirmaName"))
            rpt.Close()
        End Using
    End Sub

    ' A-03, A-06, A-08, A-10, A-11, A-12, A-14, A-15, A-16: the reports that load themselves show the rows entered.
    <Theory>
    <InlineData("mnuAusStaAdrGru", "INSERT INTO mAdressenGruppen (Code, Beschreibung, FirmaID, UpdatedBy, UpdatedDate) VALUES ('38Q', @p0, 1, 1, GETDATE())", "AdrGru", "Beschreibung")>
    <InlineData("mnuAusStaSoll", "INSERT INTO mSollZeit (SollZeitCode, FirmaId, Month1, Status, UpdatedBy, UpdatedDate) VALUES (@p0, 1, 160, 0, 1, GETDATE())", "SollZeit", "SollZeitCode")>
    <InlineData("mnuAusStaProGru", "INSERT INTO mProjekteGruppen (Code, Beschreibung, FirmaID, UpdatedBy, UpdatedDate) VALUES ('38Q', @p0, 1, 1, GETDATE())", "ProGru", "Beschreibung")>
    <InlineData("mnuAusStaMWST", "INSERT INTO dMWST (MWSTId, MWSTCode, Bezeichnung, Satz, FirmaId, UpdatedBy, UpdatedDate) VALUES (9, 9, @p0, 2.6, 1, 1, GETDATE())", "MWST", "Bezeichnung")>
    <InlineData("mnuAusStaText", "INSERT INTO mTextkonserven (Code, Text, FirmaId, UpdatedBy, UpdatedDate) VALUES (@p0, 'Besprechung', 1, 1, GETDATE())", "TextKonserven", "Code")>
    <InlineData("mnuAusStaWaehrung", "INSERT INTO mWaehrung (Code, Faktor, FirmaId, WaehrungFlag, UpdatedBy, UpdatedDate) VALUES (@p0, 0.9, 1, 0, 1, GETDATE())", "Waehrung", "Code")>
    <InlineData("mnuAusStaBen", "INSERT INTO mBenutzer (BenutzerName, FirmaId, MitarbeiterId, Passwort, StatusFlag, StatusId) VALUES (@p0, 1, 1, '', 1, 2)", "UserPrint", "BenutzerName")>
    <InlineData("mnuAusStaZugriff", "UPDATE mMenu2 SET Anzeige = @p0 WHERE MenuName = 'mnuAusStaZugriff'", "UserRightsPrint", "Anzeige")>
    <InlineData("mnuAusStaPendenzArten", "INSERT INTO mPendenzArten (Art, UpdatedBy, UpdatedDate) VALUES (@p0, 1, GETDATE())", "PendenzArten", "Art")>
    Public Sub SelfLoadingReportShowsTheEnteredRow(menu As String, insert As String, table As String, column As String)
        ' The tag is "P6", then four letters of the menu name starting at index 6, then four hex
        ' characters. For "mnuAusStaSoll" that gives "P6StaS" plus, say, "a3f0". The row of each
        ' menu is then unique to this run.
        Dim value = "P6" & menu.Substring(6, 4) & Guid.NewGuid().ToString("N").Substring(0, 4)
        ' The SQL takes the tag as @p0. For mnuAusStaZugriff it is an UPDATE of the menu table,
        ' not an insert, so the tag ends up in that menu's own row.
        session.Scalar(insert, value)
        ' The global flag is set and the access rights are reapplied after the write. The menu
        ' items' enabled state is then recomputed from the current data. OpenFromMenu fails with
        ' "gesperrt" if the item stays disabled.
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        Using boxes As New MessageBoxes
            ' Controls declared WithEvents are VB properties, not fields. So the item is looked up
            ' by name as a non-public instance property, then cast to a menu item.
            Dim rpt = OpenFromMenu(CType(session.Main.GetType().GetProperty(menu, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(session.Main), ToolStripMenuItem)).Single()
            ' Only the table named in the data row is checked. The report may carry other tables
            ' besides it.
            Dim rows = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = table).Rows.Cast(Of DataRow)
            Assert.Contains(value, rows.Select(Function(r) CStr(r(column))))
            ' Each self-loading report must also show the header line built from the company name,
            ' as on the company sheet.
            Assert.Contains("Zeile1: Musterfirma", ProgramSession.ReportLines(rpt))
            rpt.Close()
            ' A message box during loading counts as a failure even when the rows are right.
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-02: the address list shows the addresses of the chosen range.
    <Fact>
    Public Sub AdressenReportListsTheChosenRange()
        ' Six upper-case hex characters make the key unique. Three addresses A, B and C are made
        ' so that a range of A to B has to leave C out.
        Dim key = "P6ADR" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        NewAddress(key & "A") : NewAddress(key & "B") : NewAddress(key & "C")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaAdr)(session.Main.mnuAusStaAdr)
            ' These choices select the plain address list and switch off the contact persons and
            ' the other filters. cbDirekt is cleared in every report test here before ReportWindow
            ' takes the report window.
            f.rbListeAdressen.Checked = True
            f.cbmitAnsprechpersonen.Checked = False : f.cbFrau.Checked = False : f.cbDirekt.Checked = False
            f.cmbVonAdr.Text = key & "A" : f.cmbBisAdr.Text = key & "B"
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Assert.Contains("Bericht adr2", ProgramSession.ReportLines(rpt))
            ' Ordering first makes the check ignore row order; the sort order has its own test
            ' further down.
            Assert.Equal({key & "A", key & "B"}, ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "AddressPrintRpt").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Suchschluessel"))).OrderBy(Function(x) x))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-05: the employee report lists the employees of the range with their address.
    <Fact>
    Public Sub MitarbeiterReportListsTheRange()
        ' "Q" plus three hex characters gives a four-character Kurzzeichen. The new address's id
        ' goes in as @p0 and the Kurzzeichen as @p1.
        Dim k = "Q" & Guid.NewGuid().ToString("N").Substring(0, 3).ToUpper()
        session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Funktion, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, '0', 'Leiter', 1, GETDATE())", NewAddress("P6MIT" & k), k)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaMit)(session.Main.mnuAusStaMit)
            f.rbUeber.Checked = True : f.cbDirekt.Checked = False
            f.cmbVonMit.Text = k : f.cmbBisMit.Text = k
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            ' Single() also proves the range from k to k matched just this employee.
            Dim row = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "MitDrucken").Rows.Cast(Of DataRow).Single()
            ' The check compares the Kurzzeichen, the Funktion from the insert, and the search key
            ' of the linked address in one array.
            Assert.Equal({k, "Leiter", "P6MIT" & k}, {row("Kurzzeichen"), row("Funktion"), row("Suchschluessel")})
            Assert.Contains("Bericht MitDrucken1", ProgramSession.ReportLines(rpt))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ''' <summary>A new address (German) with this search key; gives its id.</summary>
    Private Function NewAddress(key As String) As Integer
        ' @p0 is used as both Name and Suchschluessel. The 40 dots in AdressenGruppen mean no
        ' group is set; the group test below writes a letter into one position. SCOPE_IDENTITY
        ' gives the id of the row just inserted, cast so that CInt returns it.
        Return CInt(session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, SpracheId, PLZ, Ort, Geburtstag, Gesperrt, AdressenGruppen, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Hans', @p0, 1, '8004', 'Zürich', '1970-05-04', '0', '........................................', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", key))
    End Function

    ' A-07: the project overview lists the projects of the range with their address and currency.
    <Fact>
    Public Sub ProjekteReportListsTheRange()
        ' Both projects share one address, whose search key is k. Projects A and B are created,
        ' but the range is A to A, so B must not appear.
        Dim k = "P6PRO" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim adr = NewAddress(k)
        For Each code In {k & "A", k & "B"}
            session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Zustaendig, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p0, @p1, 1, 1, '0', '0', '', 1, GETDATE())", code, adr)
        Next
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaPro)(session.Main.mnuAusStaPro)
            f.rbUeber.Checked = True : f.cbDirekt.Checked = False
            f.cmbVonPro.Text = k & "A" : f.cmbBisPro.Text = k & "A"
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim row = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "ProjektPrintRpt").Rows.Cast(Of DataRow).Single()
            ' Both the project code and the address search key come through into the report row.
            Assert.Equal({k & "A", k}, {row("ProjekteCode"), row("Suchschluessel")})
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-09: the service overview lists the services of the code range.
    <Fact>
    Public Sub LeistungenReportListsTheRange()
        ' Codes fall from 900000 to 999998, and code+1 stays below 1000000. These codes are kept
        ' apart from the 800000 block of the group test and the 100000 block used by NewRapporte.
        Dim code = 900000 + New Random().Next(99999)
        For Each c In {code, code + 1}
            session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, MWSTId, Gesperrt, StundenAnsatz1, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, 1, '0', 150, 1, GETDATE())", c, "P6LEI" & c)
        Next
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaLeistung)(session.Main.mnuAusStaLei)
            f.rbUeber.Checked = True : f.cbDirekt.Checked = False
            ' The range covers only the first of the two codes. Single() at the next step fails if
            ' code+1 slipped in.
            f.cmbVonLst.Text = CStr(code) : f.cmbBisLst.Text = CStr(code)
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim row = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "LeistDruck").Rows.Cast(Of DataRow).Single()
            Assert.Equal("P6LEI" & code, row("Bezeichnung"))
            Assert.Contains("Bericht lei_dr1", ProgramSession.ReportLines(rpt))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-13: the service group report lists each group of the range with its services.
    <Fact>
    Public Sub LeistungsgruppenReportListsTheGroupsServices()
        ' This block runs from 800000 to 899998 and cannot overlap the 900000 block of the service
        ' overview test.
        Dim code = 800000 + New Random().Next(99999)
        Dim g = "P6GRU" & code
        ' The service, the group and the link row are created in that order. The link needs both
        ' new ids from SCOPE_IDENTITY.
        Dim lei = CInt(session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, MWSTId, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Planung', 1, '0', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", code))
        Dim grp = CInt(session.Scalar("INSERT INTO mLeistungenGruppen (Bezeichnung, UpdatedBy, UpdatedDate) VALUES (@p0, 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", g))
        session.Scalar("INSERT INTO mLeistungenGruppenLeistungen (LeistungenGruppenId, LeistungenId, UpdatedBy, UpdatedDate) VALUES (@p0, @p1, 1, GETDATE())", grp, lei)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaLeistungsGruppen)(session.Main.mnuAusStaLstGruppen)
            f.cbDirekt.Checked = False
            f.cmbVonLstGru.Text = g : f.cmbBisLstGru.Text = g
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim row = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "LeistDruck").Rows.Cast(Of DataRow).Single()
            ' The group report shows the linked service, identified by its code, as the one row of
            ' "LeistDruck".
            Assert.Equal(code, CInt(row("LeistungenCode")))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-17: the employee report lists the employee's entries of the date range with their amounts; "Rapport abgegeben"
    ' marks them as handed in.
    <Fact>
    Public Sub RapporteMitarbeiterReportListsAndMarksTheEntriesOfTheRange()
        ' NewRapporte creates three entries for a new employee: two inside the month range set
        ' below and one in the following month.
        Dim k = NewRapporte()
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusRapMit1)(session.Main.mnuAusRapMit)
            ' cbVisum1 asks the report to mark the printed entries as handed in. The check after
            ' the Using block depends on it.
            f.rbOhneBetr.Checked = True : f.rbAlle.Checked = True : f.rbZeitbereich.Checked = True : f.cbDirekt.Checked = False : f.cbVisum1.Checked = True
            f.cmbVonMit.Text = k : f.cmbBisMit.Text = k
            f.dtpVonDat.Value = #3/1/2024# : f.dtpBisDat.Value = #3/31/2024#
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim rows = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "EmployeePrintRpt").Rows.Cast(Of DataRow).ToList()
            ' The amounts match Anzahl times AnsatzBetrag less Rabatt in percent. The first entry
            ' is 2 × 120 = 240, less 10 % = 216. The second is 3 × 120 = 360 with no rebate. The
            ' entry of the next month is not listed.
            Assert.Equal({216.0, 360.0}, rows.Select(Function(r) CDbl(r("Betrag"))).OrderBy(Function(x) x))
            Assert.Contains("Bericht rap_md1", ProgramSession.ReportLines(rpt))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
        ' Only the two entries in the range are marked. The third entry, outside the date range,
        ' keeps Visum1 = 0, so the count is 2, not 3.
        Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte r JOIN mMitarbeiter m ON m.MitarbeiterId = r.MitarbeiterId WHERE m.Kurzzeichen = @p0 AND r.Visum1 = 1", k)))
    End Sub

    ' A-17: marking with the second approval level sets Visum2 of the chosen entries and leaves Visum1.
    <Fact>
    Public Sub RapporteVisierenWithTheSecondLevelSetsVisum2()
        Dim k = NewRapporte()
        Using boxes As New MessageBoxes
            ' The query selects all three entries of the new employee and passes level 2. The
            ' inline k holds only "R" and hex characters.
            RapporteVisieren("SELECT r.RapporteId FROM mRapporte r JOIN mMitarbeiter m ON m.MitarbeiterId = r.MitarbeiterId WHERE m.Kurzzeichen = '" & k & "'", 2)
            Assert.Empty(boxes.Texts)
        End Using
        ' All three entries now have Visum2 set, and Visum1 is still 0 as NewRapporte wrote it.
        ' Level 2 therefore touches only its own column.
        Assert.Equal(3, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte r JOIN mMitarbeiter m ON m.MitarbeiterId = r.MitarbeiterId WHERE m.Kurzzeichen = @p0 AND r.Visum2 = 1 AND r.Visum1 = 0", k)))
    End Sub

    ' A-17: closing the form keeps the chosen list, the next opening restores it, Abbrechen closes.
    <Fact>
    Public Sub RapporteMitarbeiterKeepsTheChosenListForTheNextOpening()
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusRapMit1)(session.Main.mnuAusRapMit)
            ' The choices made here differ from the ones the report tests set, so restoring them
            ' can be seen on the next opening.
            f.rbMitZeit.Checked = True : f.rbFakturierte.Checked = True
            ' Abbrechen must close and dispose the form, not just hide it.
            ProgramSession.Click(f.btnQuit)
            Assert.True(f.IsDisposed)
            f = session.MenuChild(Of frmAusRapMit1)(session.Main.mnuAusRapMit)
            Assert.True(f.rbMitZeit.Checked And f.rbFakturierte.Checked)
            ' The options the other tests use are put back before closing, so the remembered list
            ' does not leak into them.
            f.rbOhneBetr.Checked = True : f.rbAlle.Checked = True
            f.Close()
        End Using
    End Sub

    ''' <summary>A new employee (gives its Kurzzeichen) with a project and three entries: two in March 2024 (216 and 360 CHF), one in April.</summary>
    Private Function NewRapporte() As String
        ' "R" plus three hex characters gives the employee a unique four-character Kurzzeichen.
        ' The project's code is "P6RAP" plus that Kurzzeichen.
        Dim k = "R" & Guid.NewGuid().ToString("N").Substring(0, 3).ToUpper()
        Dim adr = NewAddress("P6RAP" & k)
        Dim mit = CInt(session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, '0', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", adr, k))
        Dim pro = CInt(session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p0, @p1, 1, '0', '0', '', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", "P6RAP" & k, adr))
        ' The service code is drawn from 100000 to 199998, away from the blocks the other service
        ' tests use.
        Dim lei = CInt(session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, MWSTId, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Beratung', 1, '0', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)", 100000 + New Random().Next(99999)))
        ' Each array holds the date, Anzahl and Rabatt of one entry. Every entry uses AnsatzBetrag
        ' 120 and factor 1, which gives the 216 and 360 the report tests expect.
        For Each e In {New Object() {#3/5/2024#, 2, 10}, New Object() {#3/20/2024#, 3, 0}, New Object() {#4/2/2024#, 1, 0}}
            ' Visum1 starts at 0 so that the marking test can count the entries the report set.
            session.Scalar("INSERT INTO mRapporte (MitarbeiterId, ProjekteId, LeistungenId, RapporteDatum, RapporteNummer, Anzahl, LeistungenFaktor, AnsatzBetrag, ProAnzahl, Rabatt, FakturenArt, Visum1, WaehrungId, WaehrungFaktor, UpdatedBy, UpdatedDate) VALUES (@p0, @p1, @p2, @p3, '1', @p4, 1, 120, 1, @p5, '0', 0, 1, 1, 1, GETDATE())", mit, pro, lei, e(0), e(1), e(2))
        Next
        Return k
    End Function

    ' A-18: the project report lists the project's entries of the date range with their amounts.
    <Fact>
    Public Sub RapporteProjekteReportListsTheProjectsEntries()
        Dim k = NewRapporte()
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusRapPro1)(session.Main.mnuAusRapPro)
            ' With amounts, no grouping and no cross-detail, the report shows one row per entry
            ' with its Betrag.
            f.rbmitBetr.Checked = True : f.rbGruppeKeine.Checked = True : f.rbAlle.Checked = True : f.cbDetailQuer.Checked = False : f.cbDirekt.Checked = False
            ' From and to are the same project code, so only the project made by NewRapporte is in
            ' range.
            f.cmbVonPro.Text = "P6RAP" & k : f.cmbBisPro.Text = "P6RAP" & k
            f.dtpVonDat.Value = #3/1/2024# : f.dtpBisDat.Value = #3/31/2024#
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim rows = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "RapportePrintProjectRpt").Rows.Cast(Of DataRow).ToList()
            ' Same amounts as the employee report: 2 × 120 less 10 % = 216, and 3 × 120 = 360. The
            ' entry of the next month is left out.
            Assert.Equal({216.0, 360.0}, rows.Select(Function(r) CDbl(r("Betrag"))).OrderBy(Function(x) x))
            Assert.Contains("Bericht rap_pd2", ProgramSession.ReportLines(rpt))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-04: the document search finds a word in a .docx (through the Word stand-in) and in a text file below the chosen folder.
    <Fact>
    Public Sub DokumenteSearchFindsTheWordInTheFiles()
        ' Each run gets its own folder under the data folder. The path ends with a separator, as
        ' in every document search here.
        Dim root = Path.Combine(session.DataFolder, "Dok-" & Guid.NewGuid().ToString("N").Substring(0, 6)) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Path.Combine(root, "Meier"))
        ' OpenXml writes a minimal .docx whose body is one paragraph with the search word.
        Using doc = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Create(Path.Combine(root, "Meier", "Offerte.docx"), DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            doc.AddMainDocumentPart().Document = New DocumentFormat.OpenXml.Wordprocessing.Document(New DocumentFormat.OpenXml.Wordprocessing.Body(New DocumentFormat.OpenXml.Wordprocessing.Paragraph(New DocumentFormat.OpenXml.Wordprocessing.Run(New DocumentFormat.OpenXml.Wordprocessing.Text("Gesuch für die Baubewilligung")))))
        End Using
        ' Notiz.txt at the top level and Offerte.docx one folder down both contain the word.
        ' Andere.txt does not, and must not be listed.
        File.WriteAllText(Path.Combine(root, "Notiz.txt"), "Baubewilligung erteilt")
        File.WriteAllText(Path.Combine(root, "Meier", "Andere.txt"), "nichts")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaDok)(session.Main.mnuAusStaDok)
            ' The term is lower case while the files hold it capitalised, so a match shows the
            ' search ignores case.
            f.txtPfadDokumente.Text = root : f.cmbVonAdr.Text = "alle" : f.txtSuchText.Text = "baubewilligung"
            ProgramSession.Click(f.btnOK)
            ' The listed names are relative to the chosen folder. Backslashes are turned into
            ' slashes so the check holds on either path separator.
            Assert.Equal({"Meier/Offerte.docx", "Notiz.txt"}, f.lstDateien.Items.Cast(Of Object).Select(Function(x) CStr(x).Replace("\", "/")).OrderBy(Function(x) x))
            ' A double-click on a found file opens it.
            f.lstDateien.SelectedItem = f.lstDateien.Items.Cast(Of Object).Single(Function(x) CStr(x).Contains("Offerte"))
            ' ListBox gives no public way to raise a double-click, so the protected OnDoubleClick
            ' is invoked through reflection. The result must be exactly the full path of the
            ' selected .docx.
            Assert.Equal({Path.Combine(root, "Meier", "Offerte.docx")}, ShellOpened(Sub() GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.lstDateien, {EventArgs.Empty})))
            Assert.Empty(boxes.Texts)
            f.Close()
        End Using
    End Sub

    ' A-04: a search term shorter than 3 characters and a missing folder are refused.
    <Fact>
    Public Sub DokumenteSearchRefusesShortTermAndMissingFolder()
        ' OK answers both refusals, and the order of the texts is checked.
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusStaDok)(session.Main.mnuAusStaDok)
            f.cmbVonAdr.Text = "alle"
            ' " ab " is four characters long but only two after trimming. It is refused, which
            ' shows the length is taken without the spaces.
            f.txtPfadDokumente.Text = session.DataFolder : f.txtSuchText.Text = " ab "
            ProgramSession.Click(f.btnOK)
            ' A term of valid length and a folder that does not exist make the second refusal.
            f.txtPfadDokumente.Text = Path.Combine(session.DataFolder, "fehlt") & "/" : f.txtSuchText.Text = "Offerte"
            ProgramSession.Click(f.btnOK)
            Assert.Equal({"Bitte Suchbegriff mit mindestens 3 Zeichen eingeben!", "Das ausgewählte Verzeichnis ist nicht vorhanden!"}, boxes.Texts)
            f.Close()
        End Using
    End Sub

    ' A-02 "8. Etiketten": the label dialog takes all addresses of the range and shows one label per address.
    <Fact>
    Public Sub AdressenEtikettenShowOneLabelPerAddress()
        Dim key = "P6ETI" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        NewAddress(key & "A") : NewAddress(key & "B")
        Dim rpt As Form = Nothing
        ' ModalDialog runs this handler when the label dialog opens. It snapshots the open
        ' windows, sets the count to 1, takes all addresses, confirms, and stores the new report
        ' window in rpt for the checks below.
        Using boxes As New MessageBoxes, eti As New ModalDialog(Of frmAusStaAdrEti)(Sub(d)
                                                                                        Dim before = Application.OpenForms.Cast(Of Form).ToList()
                                                                                        d.uneAnzahl.Value = 1
                                                                                        ProgramSession.Click(d.btnAlle)
                                                                                        ProgramSession.Click(d.btnOK)
                                                                                        rpt = Application.OpenForms.Cast(Of Form).Except(before).FirstOrDefault()
                                                                                    End Sub)
            Dim f = session.MenuChild(Of frmAusStaAdr)(session.Main.mnuAusStaAdr)
            f.rbListeEtiketten.Checked = True : f.cbDirekt.Checked = False
            f.cmbVonAdr.Text = key & "A" : f.cmbBisAdr.Text = key & "B"
            ' The program runs in its bin folder (start.sh) and finds the label templates at ..\CrystalReportET.
            Dim cwd = Environment.CurrentDirectory
            ' The label templates are found relative to the working directory, so it is pointed at
            ' the program's source tree. Finally restores it even if the click throws, so later
            ' tests keep the old directory.
            Environment.CurrentDirectory = Path.Combine(ProgramSession.SourceFolder, "CrystalReportsSQL")
            Try
                ProgramSession.Click(f.btnOK)
            Finally
                Environment.CurrentDirectory = cwd
            End Try
            ' The failure message lists any box texts, which tells why no report window appeared.
            Assert.True(rpt IsNot Nothing, String.Join("|", boxes.Texts))
            ' Two addresses were in range, so the label table must hold exactly their two search
            ' keys, one row each.
            Assert.Equal({key & "A", key & "B"}, ProgramSession.ReportTables(rpt).Single(Function(x) x.TableName = "AdressenEti").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Suchschluessel"))).OrderBy(Function(x) x))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' The selection forms refuse a range that holds no data (each message once: A-02, A-05, A-17, A-18).
    <Theory>
    <InlineData("mnuAusStaAdr", "cmbVonAdr", "cmbBisAdr", "Keine Daten zu den gewählten Kriterien gefunden!")>
    <InlineData("mnuAusStaMit", "cmbVonMit", "cmbBisMit", "Keine Daten vorhanden!")>
    <InlineData("mnuAusRapMit", "cmbVonPro", "cmbBisPro", "Keine Leistungen zu den gewählten Kriterien vorhanden! ")>
    <InlineData("mnuAusRapPro", "cmbVonPro", "cmbBisPro", "Keine Projekte mit diesen Kriterien vorhanden!")>
    Public Sub SelectionFormRefusesARangeWithoutData(menu As String, von As String, bis As String, message As String)
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            ' The form is found by its menu name through reflection, and its range combos are
            ' found by control name. One test body then serves all four forms.
            Dim f = OpenFromMenu(CType(session.Main.GetType().GetProperty(menu, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(session.Main), ToolStripMenuItem)).Single()
            ' "000000" to "000001" is a range that none of the keys these tests create can fall
            ' into.
            f.Controls.Find(von, True).Single().Text = "000000"
            f.Controls.Find(bis, True).Single().Text = "000001"
            Dim before = Application.OpenForms.Count
            ProgramSession.Click(CType(f.Controls.Find("btnOK", True).Single(), Button))
            ' The same number of open windows means no report was opened.
            Assert.Equal(before, Application.OpenForms.Count)
            ' The expected text must match exactly, including the trailing space in the message of
            ' the employee entries form, and it appears only once.
            Assert.Equal({message}, boxes.Texts)
            f.Close()
        End Using
    End Sub

    ' A-17 (the criteria combos of the selection forms check what the user left alike): leaving an emptied "von Mitarbeiter"
    ' asks for one and takes the first employee; an emptied "bis Mitarbeiter" takes the "von" one.
    <Fact>
    Public Sub RapporteMitarbeiterAsksForAnEmptiedEmployeeOnLeave()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusRapMit1)(session.Main.mnuAusRapMit)
            ' The form is activated and DoEvents is run after each Focus, so the focus really
            ' moves and the Leave handling of the combo left behind runs.
            f.Activate()
            f.cmbVonMit.Focus() : Application.DoEvents()
            ' Emptying "von" and then focusing "bis" raises the first message, and "von" takes
            ' index 0. Emptying "bis" and focusing "von" again raises the second message. "bis"
            ' then takes the "von" entry, which is also index 0.
            f.cmbVonMit.Text = ""
            f.cmbBisMit.Focus() : Application.DoEvents()
            f.cmbBisMit.Text = ""
            f.cmbVonMit.Focus() : Application.DoEvents()
            Assert.Equal({"Bitte von Mitarbeiter wählen!", "Bitte bis Mitarbeiter wählen!"}, boxes.Texts)
            Assert.Equal({0, 0}, {f.cmbVonMit.SelectedIndex, f.cmbBisMit.SelectedIndex})
            f.Close()
        End Using
    End Sub

    ' A-07: a text typed into a project combo that is in no project is refused on leaving and the first project taken.
    <Fact>
    Public Sub ProjekteReportRefusesATypedUnknownProjectOnLeave()
        ' At least one project must exist, so that index 0 is valid for both combos.
        session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Zustaendig, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p0, 1, 1, 1, '0', '0', '', 1, GETDATE())", "P6LVP" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaPro)(session.Main.mnuAusStaPro)
            For Each c In {f.cmbVonPro, f.cmbBisPro}
                c.SelectedIndex = 0
                ' The focus is checked before typing, so the message later comes from leaving this
                ' combo and not from some other control.
                f.Activate() : c.Focus() : Application.DoEvents()
                Assert.True(c.Focused, c.Name)
                c.Text = "P6-GIBT-ES-NICHT"
                ' The unknown text is refused on leaving, and the combo falls back to the first
                ' project.
                ProgramSession.Leave(c)
                Assert.Equal(0, c.SelectedIndex)
            Next
            ' There is one message per combo, "von" first, matching the loop order.
            Assert.Equal({"Bitte von Projekt wählen!", "Bitte bis Projekt wählen!"}, boxes.Texts)
            f.Close()
        End Using
    End Sub

    ' A-02: an address group chosen through "Adressgruppen wählen" keeps only the addresses of that group.
    <Fact>
    Public Sub AdressenReportKeepsTheChosenGroup()
        Dim key = "P6GRP" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' The group code '37G' is created; it is picked in the dialog below.
        session.Scalar("INSERT INTO mAdressenGruppen (Code, Beschreibung, FirmaID, UpdatedBy, UpdatedDate) VALUES ('37G', 'Gönner', 1, 1, GETDATE())")
        Dim a = NewAddress(key & "A") : NewAddress(key & "B")
        ' Thirty-six dots then "G" puts the letter at 1-based position 37, matching the group code
        ' '37G'. The total length is 40, the same as NewAddress writes. Only address A is put in
        ' the group.
        session.Scalar("UPDATE mAdressen SET AdressenGruppen = @p0 WHERE AdressenId = @p1", New String("."c, 36) & "G...", a)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaAdr)(session.Main.mnuAusStaAdr)
            f.rbListeAdressen.Checked = True : f.cbDirekt.Checked = False : f.cbmitAnsprechpersonen.Checked = False
            f.cmbVonAdr.Text = key & "A" : f.cmbBisAdr.Text = key & "B"
            Using New ModalDialog(Of frmAdressgruppen)(Sub(dlg)
                                                           ' The handler picks the entry starting with "37G",
                                                           ' moves it to the chosen side and confirms.
                                                           dlg.lbAll.SelectedItem = dlg.lbAll.Items.Cast(Of Object).First(Function(x) CStr(x).StartsWith("37G"))
                                                           ProgramSession.Click(dlg.btnSelOne)
                                                           ProgramSession.Click(dlg.btnOK)
                                                       End Sub)
                ProgramSession.Click(f.btnAdrGru)
            End Using
            ' Exactly one group must be listed on the form before the report is asked for.
            Assert.Single(f.lbAdressgruppen.Items)
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            ' B is in the range but not in the group, so A must be the only row.
            Assert.Equal(key & "A", ProgramSession.ReportTables(rpt).Single(Function(x) x.TableName = "AddressPrintRpt").Rows.Cast(Of DataRow).Single()("Suchschluessel"))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-02: the chosen sort order orders the rows handed to the report.
    <Fact>
    Public Sub AdressenReportSortsAsChosen()
        Dim key = "P6SRT" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' A gets PLZ 9000 and B gets 1000, so sorting by PLZ reverses the order the search keys
        ' give.
        session.Scalar("UPDATE mAdressen SET PLZ = '9000' WHERE AdressenId = @p0", NewAddress(key & "A"))
        session.Scalar("UPDATE mAdressen SET PLZ = '1000' WHERE AdressenId = @p0", NewAddress(key & "B"))
        Using boxes As New MessageBoxes
            For Each sortPlz In {True, False}
                Dim f = session.MenuChild(Of frmAusStaAdr)(session.Main.mnuAusStaAdr)
                f.rbListeAdressen.Checked = True : f.cbDirekt.Checked = False : f.cbmitAnsprechpersonen.Checked = False
                If sortPlz Then f.rbSortPLZ.Checked = True Else f.rbSortSuchschl.Checked = True
                f.cmbVonAdr.Text = key & "A" : f.cmbBisAdr.Text = key & "B"
                Dim rpt = ProgramSession.ReportWindow(f.btnOK)
                ' No OrderBy is used here, because row order is what is checked: B before A by
                ' PLZ, A before B by search key.
                Assert.Equal(If(sortPlz, {key & "B", key & "A"}, {key & "A", key & "B"}), ProgramSession.ReportTables(rpt).Single(Function(x) x.TableName = "AddressPrintRpt").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Suchschluessel"))))
                rpt.Close() : f.Close()
            Next
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-18: with a project group chosen, a project of the range that has no groups at all (an empty group value) is left
    ' out, and the report shows the others.
    <Fact>
    Public Sub RapporteProjekteReportKeepsTheChosenProjectGroup()
        Dim k = NewRapporte()
        ' Thirty-five dots then "P...." puts the letter at 1-based position 36, matching the group
        ' code '36P' inserted below. The total length is 40.
        session.Scalar("UPDATE mProjekte SET ProjekteGruppen = @p0 WHERE ProjekteCode = @p1", New String("."c, 35) & "P....", "P6RAP" & k)
        ' The second project, with "N" appended, is in the range, but its insert leaves
        ' ProjekteGruppen out, so it has no group at all.
        session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Gesperrt, Status, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p0, 1, 1, '0', '0', 1, GETDATE())", "P6RAP" & k & "N")
        session.Scalar("INSERT INTO mProjekteGruppen (Code, Beschreibung, FirmaID, UpdatedBy, UpdatedDate) VALUES ('36P', 'P6 Gruppe', 1, 1, GETDATE())")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusRapPro1)(session.Main.mnuAusRapPro)
            f.rbmitBetr.Checked = True : f.rbGruppeKeine.Checked = True : f.rbAlle.Checked = True : f.cbDetailQuer.Checked = False : f.cbDirekt.Checked = False
            ' The range runs from the grouped project to the "N" project, so the ungrouped one is
            ' inside the range.
            f.cmbVonPro.Text = "P6RAP" & k : f.cmbBisPro.Text = "P6RAP" & k & "N"
            f.dtpVonDat.Value = #3/1/2024# : f.dtpBisDat.Value = #3/31/2024#
            ' The handler picks the entry starting with "36P", moves it across and confirms.
            Using New ModalDialog(Of frmProjektGruppen)(Sub(dlg)
                                                             dlg.lbAll.SelectedItem = dlg.lbAll.Items.Cast(Of Object).First(Function(x) CStr(x).StartsWith("36P"))
                                                             ProgramSession.Click(dlg.btnSelOne)
                                                             ProgramSession.Click(dlg.btnOK)
                                                         End Sub)
                ProgramSession.Click(f.btnProGru)
            End Using
            Assert.Single(f.lbProjektgruppen.Items)
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            Dim rows = ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "RapportePrintProjectRpt").Rows.Cast(Of DataRow).ToList()
            ' The grouped project's two entries in range still show 216 and 360, and the ungrouped
            ' project adds nothing.
            Assert.Equal({216.0, 360.0}, rows.Select(Function(r) CDbl(r("Betrag"))).OrderBy(Function(x) x))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ''' <summary>Clicks a menu item as the user does and gives the windows it opened.</summary>
    Private Shared Function OpenFromMenu(item As ToolStripMenuItem) As List(Of Form)
        ' The open windows are recorded before the click, so only the windows the click added are
        ' returned.
        Dim before = Application.OpenForms.Cast(Of Form).ToList()
        ' A disabled item would do nothing on PerformClick, so it is refused up front with its
        ' name.
        Assert.True(item.Enabled, item.Name & " gesperrt")
        item.PerformClick()
        ' DoEvents lets the windows opened by the click finish loading before the list is taken.
        Application.DoEvents()
        Return Application.OpenForms.Cast(Of Form).Except(before).ToList()
    End Function

    ' A-09: a service with a four-digit code, chosen from the lists as the user does, is printed (its code is cut from the
    ' entry without the separator).
    <Fact>
    Public Sub LeistungenReportTakesAFourDigitCode()
        ' Codes run from 1000 to 9998, so the code always has four digits.
        Dim code = 1000 + New Random().Next(8999)
        session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, MWSTId, Gesperrt, StundenAnsatz1, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, 1, '0', 150, 1, GETDATE())", code, "P6KURZ" & code)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaLeistung)(session.Main.mnuAusStaLei)
            f.rbUeber.Checked = True : f.cbDirekt.Checked = False
            ' The combos get the text the list shows: the code, " - ", then the description, for
            ' example "1234 - P6KURZ1234". The form has to cut 1234 out of that text.
            f.cmbVonLst.Text = code & " - P6KURZ" & code : f.cmbBisLst.Text = code & " - P6KURZ" & code
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            ' If no report window came, the failure message shows the box texts.
            Assert.True(rpt IsNot Nothing, String.Join("|", boxes.Texts))
            Assert.Contains("P6KURZ" & code, ProgramSession.ReportTables(rpt).Single(Function(t) t.TableName = "LeistDruck").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Bezeichnung"))))
            rpt.Close() : f.Close()
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    ' A-04: a file in the only subfolder of a subfolder is searched too.
    <Fact>
    Public Sub DokumenteSearchFindsTheFileInANestedOnlySubfolder()
        Dim root = Path.Combine(session.DataFolder, "Dok-" & Guid.NewGuid().ToString("N").Substring(0, 6)) & Path.DirectorySeparatorChar
        ' The file sits two levels down, and each level holds only one subfolder and no files of
        ' its own.
        Directory.CreateDirectory(Path.Combine(root, "Meier", "Offerten"))
        File.WriteAllText(Path.Combine(root, "Meier", "Offerten", "Brief.txt"), "Baubewilligung erteilt")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaDok)(session.Main.mnuAusStaDok)
            f.txtPfadDokumente.Text = root : f.cmbVonAdr.Text = "alle" : f.txtSuchText.Text = "baubewilligung"
            ProgramSession.Click(f.btnOK)
            ' The listed name carries both subfolders relative to the chosen folder.
            Assert.Equal({"Meier/Offerten/Brief.txt"}, f.lstDateien.Items.Cast(Of Object).Select(Function(x) CStr(x).Replace("\", "/")))
            Assert.Empty(boxes.Texts)
            f.Close()
        End Using
    End Sub

    ' A-04: a second search over a folder without files lists nothing of the first search.
    <Fact>
    Public Sub DokumenteSearchOverAnEmptyFolderListsNothingOfTheSearchBefore()
        Dim root = Path.Combine(session.DataFolder, "Dok-" & Guid.NewGuid().ToString("N").Substring(0, 6)) & Path.DirectorySeparatorChar
        ' "Leer" has no files, so the second search must come back empty.
        Directory.CreateDirectory(Path.Combine(root, "Leer"))
        File.WriteAllText(Path.Combine(root, "Notiz.txt"), "Baubewilligung erteilt")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmAusStaDok)(session.Main.mnuAusStaDok)
            f.cmbVonAdr.Text = "alle" : f.txtSuchText.Text = "baubewilligung"
            f.txtPfadDokumente.Text = root
            ProgramSession.Click(f.btnOK)
            ' The first search finds Notiz.txt, so the list is filled before the second search.
            Assert.Single(f.lstDateien.Items)
            f.txtPfadDokumente.Text = Path.Combine(root, "Leer") & Path.DirectorySeparatorChar
            ProgramSession.Click(f.btnOK)
            Assert.Empty(f.lstDateien.Items)
            ' An empty result clears the earlier entries and reports this in the status bar, not
            ' in a message box.
            Assert.Equal("Keine Einträge gefunden", f.ToolStripStatusLabel2.Text)
            Assert.Empty(boxes.Texts)
            f.Close()
        End Using
    End Sub
End Class
