' Jobs A-19..A-36 (menu Auswertungen): each selection form opened as its menu opens it, criteria set as a
' user sets them, OK clicked; the report viewer (Crystal stand-in) must show the rows and parameters the
' code computed from the known data entered below.
<Collection("Program")>
Public Class AuswertungenTests
    ''' <summary>
    ''' Fixture shared by every test of the xUnit collection "Program". Tests in one collection do
    ''' not run in parallel, so the forms, the database and the shared fields below are touched by
    ''' one test at a time.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>
    ''' Shared because xUnit makes a new instance of the class for each test. Every test calls Seed
    ''' first, so the known data is inserted once per test process, and later tests reuse the same
    ''' rows and the ids recorded in ids.
    ''' </summary>
    Private Shared seeded As Boolean
    ''' <summary>
    ''' Identity values of the seeded rows, keyed "Adr", "MitAdr", "Mit", "Soll", "Lei", "Spe",
    ''' "Pro", "Rech" and "Art". Tests use them in their own inserts, deletes and count queries.
    ''' </summary>
    Private Shared ReadOnly ids As New Dictionary(Of String, Integer)

    ' Known data of these tests, as the program's forms store it: employee P7X (target times 2018) on project P7-PROJEKT,
    ' hours on service 100100 (150/h: 4 + 2.5 billed on invoice 7001, 3 open), expenses 80 on 490100 (open), two tasks.
    Private Sub Seed()
        ' Whatever a test changes in these rows stays for the tests after it. For example, A22
        ' sets FixSpesen = '1' on the four seeded entries of P7X.
        If seeded Then Return
        ' The flag is set before any insert runs, so an insert that throws is not tried again by
        ' later tests.
        seeded = True
        ' Runs an insert and, in the same batch, reads SCOPE_IDENTITY(), which gives the identity
        ' created by that insert. The values in args fill @p0, @p1 and so on by position. Some
        ' calls below ignore the result.
        Dim id = Function(sql As String, args As Object()) CInt(session.Scalar(sql & "; SELECT CAST(SCOPE_IDENTITY() AS int)", args))
        ' Client address with search key P7KUNDE. Project P7-PROJEKT belongs to it.
        ids("Adr") = id("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Ort, Gesperrt, SpracheId, UpdatedBy, UpdatedDate) VALUES (1, @p0, '', @p1, 'Bern', '0', 1, 1, @p2)", {"P7 Kunde AG", "P7KUNDE", #1/1/2018#})
        ' The employee's own address. Its search key P7X is the text that Pick looks for in the
        ' employee combos.
        ids("MitAdr") = id("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Gesperrt, SpracheId, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, @p2, '0', 1, 1, @p3)", {"Siebner", "Paula", "P7X", #1/1/2018#})
        ' The employee P7X. The single date parameter @p1 is both the entry date and UpdatedDate.
        ids("Mit") = id("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'P7X', '0', @p1, 1, @p1)", {ids("MitAdr"), #1/1/2018#})
        ' Target-time plan P7S with 160 hours in each of the twelve months. A21 reads Month1 = 160
        ' from it.
        ids("Soll") = id("INSERT INTO mSollZeit (FirmaId, SollZeitCode, Month1, Month2, Month3, Month4, Month5, Month6, Month7, Month8, Month9, Month10, Month11, Month12, Status, UpdatedBy, UpdatedDate) VALUES (1, 'P7S', 160, 160, 160, 160, 160, 160, 160, 160, 160, 160, 160, 160, 0, 1, @p0)", {#1/1/2018#})
        ' Links P7X to plan P7S for business year 2018 at 100 % in every month. This is the year
        ' that A21 and the Sollzeit check of A20 choose.
        id("INSERT INTO mMitarbeiterSollIst (FirmaId, MitarbeiterId, GJahr, SollZeitId, Anstellung, Anstellung1, Anstellung2, Anstellung3, Anstellung4, Anstellung5, Anstellung6, Anstellung7, Anstellung8, Anstellung9, Anstellung10, Anstellung11, Anstellung12, Ferien, FerienVJ, Vorjahr, Frei1, Frei2, Status, UpdatedBy, UpdatedDate) VALUES (1, @p0, '2018', @p1, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 100, 25, 0, 0, 0, 0, 0, 1, @p2)", {ids("Mit"), ids("Soll"), #1/1/2018#})
        ' Hour service 100100 with hourly rate 150. All hour totals below are counts of this
        ' service.
        ids("Lei") = id("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Intern, StundenAnsatz1, StundenAnsatzNr, MWSTId, Gesperrt, Status, Gruppe, FuerSpesenpauschale, UpdatedBy, UpdatedDate) VALUES (1, 100100, 'P7 Beratung', 'P7 Beratung', 'Std', 1, 1, 150, 1, 1, '0', '0', '1', 0, 1, @p0)", {#1/1/2018#})
        ' Expense service 490100 with unit "Fr." and rate 1, so the Anzahl of an expense entry is
        ' its amount in francs. Its code lies in the 400000–899999 band that the hour reports
        ' leave out.
        ids("Spe") = id("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Intern, StundenAnsatz1, StundenAnsatzNr, MWSTId, Gesperrt, Status, Gruppe, FuerSpesenpauschale, UpdatedBy, UpdatedDate) VALUES (1, 490100, 'P7 Spesen', 'P7 Spesen', 'Fr.', 1, 0, 1, 1, 1, '0', '2', '3', 0, 1, @p0)", {#1/1/2018#})
        ' Project P7-PROJEKT of the client address, with P7X as the responsible employee.
        ids("Pro") = id("INSERT INTO mProjekte (FirmaId, ProjekteCode, AdressenId, Zustaendig, WaehrungId, Budget, BudgetStd, Limite, LimiteStd, Gesperrt, Status, MWSTBerechnen, AnsatzNummer, RabattLeistungen, RabattRechnungen, Bemerkungen1, UpdatedBy, UpdatedDate) VALUES (1, 'P7-PROJEKT', @p0, @p1, 1, 5000, 40, 1000, 5, '0', '0', '1', 1, 0, 0, 'P7 Umbau', 1, @p2)", {ids("Adr"), ids("Mit"), #1/1/2018#})
        ' Invoice 7001 dated 31.3.2018 for the period 1.3.–31.3.2018, amount 646.2 with MWSTB1
        ' 46.2. A26 reads the amount back as Bill, and A28 counts overdue days from the invoice
        ' date.
        ids("Rech") = id("INSERT INTO mRechnung (FakturenNummer, FakturenDatum, ProjekteId, AdressenId, FakturenArt, FakturenBetrag, FakturenBetragFW, FakturenText, DatumVon, DatumBis, WaehrungId, BankId, MWSTB1, UpdatedBy, UpdatedDate) VALUES (7001, @p0, @p1, @p2, '1', 646.2, 646.2, 'P7 Rechnung', @p3, @p0, 1, 1, 46.2, 1, @p0)", {#3/31/2018#, ids("Pro"), ids("Adr"), #3/1/2018#})
        ' Each row is {date, service id, Anzahl, rate, invoice number or DBNull}. The hours on
        ' 100100 are 4 + 2.5 billed on 7001, plus 3 open, which is 9.5 in all. The fees are 9.5 ×
        ' 150 = 1425, and with the 80 of expenses the amount is 1505. The open fees are 3 × 150 =
        ' 450.
        For Each r In {New Object() {#3/5/2018#, ids("Lei"), 4.0, 150.0, 7001}, New Object() {#3/6/2018#, ids("Lei"), 2.5, 150.0, 7001}, New Object() {#4/10/2018#, ids("Lei"), 3.0, 150.0, DBNull.Value}, New Object() {#4/10/2018#, ids("Spe"), 80.0, 1.0, DBNull.Value}}
            ' The parameters map as @p0 employee, @p1 date (also UpdatedDate), @p2 project, @p3
            ' rate, @p4 service, @p5 Anzahl and @p6 invoice number. @p7 is FakturenArt: "1" when
            ' an invoice number is given and "0" when it is DBNull. This is how A19 tells billed
            ' rows from open ones.
            id("INSERT INTO mRapporte (RapporteNummer, MitarbeiterId, RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, Jahr, Anzahl, ProAnzahl, Rabatt, AnzahlFW, WaehrungId, WaehrungFaktor, Kommentar, ZeitIn, ZeitOut, FixSpesen, FakturenArt, FakturenNummer, SternFak, Visum1, Visum2, SessionId, Completed, UpdatedBy, UpdatedDate) " &
               "VALUES ('1', @p0, @p1, @p2, 1, @p3, @p4, '1', 1, '2018', @p5, 1, 0, 0, 1, 1, 'P7', '', '', '0', @p7, @p6, 0, 0, 0, '', 1, 1, @p1)", {ids("Mit"), r(0), ids("Pro"), r(3), r(1), r(2), r(4), If(r(4) Is DBNull.Value, "0", "1")})
        Next
        ' Three more services whose text holds "P7". Together with the two above, more than four
        ' P7 services are offered, so selecting all of them in A32 goes over its limit of four.
        For Each c In {100200, 100300, 100400}
            id("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, StundenAnsatz1, MWSTId, Gesperrt, Status, Gruppe, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'P7 Reserve', 'P7 Reserve', 'Std', 1, 100, 1, '0', '0', '1', 1, @p1)", {c, #1/1/2018#})
        Next
        ' Task kind 'P7 Frist'. A23 finds it back in the "Art" column.
        ids("Art") = id("INSERT INTO mPendenzArten (Art, Status, UpdatedBy, UpdatedDate) VALUES ('P7 Frist', '0', 1, @p0)", {#1/1/2018#})
        ' Two tasks that are the same apart from DatumErledigt. The first is open (DBNull); the
        ' second was done on 2.5.2018. Both were created on 1.4.2018 with deadline 1.5.2018, so a
        ' deadline range over 2018 holds both, and only the open filter separates them.
        For Each erledigt In {DBNull.Value, CObj(#5/2/2018#)}
            id("INSERT INTO mPendenzenListe (MitarbeiterId, PendenzArtenId, ProjekteId, Bemerkung, DatumNeu, DatumFrist, DatumErledigt, Prioritaet, Status, Neu, UpdatedBy, UpdatedDate) VALUES (@p0, @p1, @p2, 'P7 Baueingabe', @p3, @p4, @p5, '1', '0', 'n', 1, @p3)", {ids("Mit"), ids("Art"), ids("Pro"), #4/1/2018#, #5/1/2018#, erledigt})
        Next
    End Sub

    ''' <summary>
    ''' Filled by RunReport only when a report window opened. After a run that gives False, these
    ''' keep the values of the previous run in the same test.
    ''' </summary>
    Private shownTables As List(Of DataTable)
    Private shownLines As String()

    ' Clicks OK, keeps what the report window it opened shows (shownTables, shownLines) and closes both forms; gives whether a
    ' report window opened.
    Private Function RunReport(f As Form, ok As Button) As Boolean
        ' ReportWindow clicks OK and gives the report window that opened, or Nothing. The
        ' selection form is closed before that result is checked, so it closes in both cases.
        Dim rpt = ProgramSession.ReportWindow(ok)
        f.Close()
        If rpt Is Nothing Then Return False
        ' Tables and text lines are read while the window is still open, and the window is closed
        ' only afterwards.
        shownTables = ProgramSession.ReportTables(rpt)
        shownLines = ProgramSession.ReportLines(rpt)
        rpt.Close()
        Return True
    End Function

    ' Column sum of a table the report shows.
    Private Shared Function ColumnSum(t As DataTable, col As String, Optional filter As String = Nothing) As Double
        ' A filter of Nothing makes Select give every row, and DBNull cells count as 0. With
        ' "LeistungenCode = 100100" on the A19 table, the sum is 4 + 2.5 + 3 = 9.5. With no
        ' matching row, the sum is 0.
        Return t.Select(filter).Sum(Function(r) If(r(col) Is DBNull.Value, 0.0, CDbl(r(col))))
    End Function

    ''' <summary>A client project k with employees kA and kC of this company and kB of company 2 between them, kA and kB each with an entry on 4.6.2018; returns k.</summary>
    Private Function MitarbeiterAuchEinerAnderenFirma(prefix As String) As String
        ' The unique key k is the client project code and the stem of the three employee codes.
        ' Since kA < kB < kC, the range from kA to kC takes kB in by code.
        Dim k = ProgramSession.Unique(prefix)
        session.NewClientProject(k)
        session.NewEmployee(k & "A") : session.NewEmployee(k & "C")
        ' Address of company 2 for employee kB. Its search key is "Mitarbeiter " followed by kB.
        session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Gesperrt, UpdatedBy, UpdatedDate) VALUES (2, @p0, 'Test', @p0, '0', 1, @p1)", "Mitarbeiter " & k & "B", #1/1/2018#)
        ' MAX(AdressenId) takes the address just inserted, so kB belongs to company 2 with that
        ' address.
        session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, UpdatedBy, UpdatedDate) VALUES (2, (SELECT MAX(AdressenId) FROM mAdressen), @p0, '0', @p1, 1, @p1)", k & "B", #1/1/2018#)
        ' kA gets 2 hours and kB gets 5 hours of 100100 on the same day and project. kC gets no
        ' entry, so a correct report shows kA alone.
        session.NewEntry(k & "A", 1, #6/4/2018#, k, 100100, 2, prefix)
        session.NewEntry(k & "B", 1, #6/4/2018#, k, 100100, 5, prefix)
        Return k
    End Function

    ' Chooses an entry of a criteria combo as the user does (by its text).
    Private Shared Sub Pick(c As Infragistics.Win.UltraWinEditors.UltraComboEditor, startsWith As String)
        ' Compares the trimmed display text by prefix and takes the first match. Setting
        ' SelectedIndex fires the same selection handling as a choice by the user.
        For i = 0 To c.Items.Count - 1
            If c.Items(i).DisplayText.Trim().StartsWith(startsWith) Then
                c.SelectedIndex = i
                Return
            End If
        Next
        ' Used when no entry matches. The text typed into the combo is then what the form reads.
        c.Text = startsWith
    End Sub

    ' A-19: services per code, with amounts; "offene"/"fakturierte" split the rows by FakturenArt.
    <Fact>
    Public Sub A19_RapporteLeistungen()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            ' Opens a new form each time, with the same dates, employee and service range (100100
            ' to 490100) and amounts switched on. Only the billing choice made by setup differs
            ' between runs.
            Dim run = Function(setup As Action(Of frmAusRapLei)) As DataTable
                          Dim f = session.MenuChild(Of frmAusRapLei)(session.Main.mnuAusRapLei)
                          f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
                          Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
                          Pick(f.cmbVonLst, "100100") : Pick(f.cmbBisLst, "490100")
                          f.rbmitBetr.Checked = True
                          setup(f)
                          Assert.True(RunReport(f, f.btnOK))
                          Return shownTables(0)
                      End Function
            ' With all entries, the four seeded rows are shown: three hour rows and the 80 of
            ' expenses.
            Dim t = run(Sub(f) f.rbAlle.Checked = True)
            Assert.Contains("Bericht rap_ld2", shownLines)
            ' The date range is printed in dd.MM.yyyy form.
            Assert.Contains("Zeile3: Zeitbereich: 01.01.2018 - 31.12.2018", shownLines)
            Assert.Equal(4, t.Rows.Count)
            Assert.Equal(9.5, ColumnSum(t, "Anzahl", "LeistungenCode = 100100"))
            ' "offene" keeps the two rows with FakturenArt '0': the 3 hours of 10.4.2018 and the
            ' 80 of expenses.
            Assert.Equal(2, run(Sub(f) f.rbOffene.Checked = True).Rows.Count)
            ' "fakturierte" keeps the two rows on invoice 7001: 4 + 2.5 = 6.5 hours.
            Assert.Equal(6.5, ColumnSum(run(Sub(f) f.rbFakturierte.Checked = True), "Anzahl"))
        End Using
    End Sub

    ' A-20: hours per month (services from 400000 to 899999 left out); the Sollzeit variant needs a business year.
    <Fact>
    Public Sub A20_ArbeitszeitkontrolleUebersicht()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusRapArbU)(session.Main.mnuAusRapArbU)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            ' The Sollzeit variant with no business year must stop at a message box. MessageBoxes
            ' answers it with OK and records its text, and no report opens.
            f.rbSollzeit.Checked = True
            f.cmbGJahr.Text = ""
            ProgramSession.Click(f.btnOK)
            Assert.Equal({"Bitte zuerst Geschäftsjahr wählen!"}, boxes.Texts)
            ' The monthly variant needs no business year, so the same form goes on to the report.
            f.rbMonat.Checked = True
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht rap_arb_u_monat", shownLines)
            Dim t = shownTables(0)
            ' March holds 4 + 2.5 = 6.5 hours and April holds 3. The expense row of 490100 is left
            ' out, so the table has three rows.
            Assert.Equal(6.5, ColumnSum(t, "Anzahl", "Monat = 3"))
            Assert.Equal(3.0, ColumnSum(t, "Anzahl", "Monat = 4"))
            Assert.Equal(3, t.Rows.Count)
        End Using
    End Sub

    ' A-21: detail per employee with the target times of the business year; at most one year.
    <Fact>
    Public Sub A21_ArbeitszeitkontrolleDetail()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusRapArbD)(session.Main.mnuAusRapArbD)
            ' From 1.1.2018 to 1.1.2020 is more than a year, so OK must show a message box instead
            ' of a report.
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #1/1/2020#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            Pick(f.cmbGJahr, "2018")
            ProgramSession.Click(f.btnOK)
            ' Single makes sure the over-long range raised exactly one message box.
            Assert.StartsWith("Der Zeitbereich darf max. ein Jahr betragen!", boxes.Texts.Single())
            f.dtpBisDat.Value = #12/31/2018#
            Assert.True(RunReport(f, f.btnOK))
            ' The count is still one, so the valid second click raised no further message box.
            Assert.Equal(1, boxes.Texts.Count)
            Assert.Contains("Bericht rap_arb3", shownLines)
            Dim t = shownTables(0)
            ' Twelve different positive RapMonth values, although P7X has entries only in March
            ' and April. The detail therefore carries every month of the business year.
            Assert.Equal(12, t.Select("RapMonth > 0").Select(Function(r) r("RapMonth")).Distinct().Count())
            Assert.Equal(6.5, ColumnSum(t, "Anzahl", "RapMonth = 3"))
            ' Month1 comes from plan P7S (160 hours), chosen through business year 2018.
            Assert.Equal(160.0, CDbl(t.Rows(0)("Month1")))
        End Using
    End Sub

    ' A-22: expense report; "als abgerechnet markieren" sets FixSpesen, so the next run without billed entries finds none.
    <Fact>
    Public Sub A22_SpesenbelegeMarkieren()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusRapSpesen)(session.Main.mnuAusRapSpesen)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            ' cbohne asks for the entries not yet marked, and cbMarkieren marks the ones shown.
            f.cbohne.Checked = True : f.cbMarkieren.Checked = True
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht rap_spe1", shownLines)
            Assert.Equal(80.0, ColumnSum(shownTables(0), "Anzahl", "LeistungenCode = 490100"))
            ' After marking, all four seeded entries of P7X carry FixSpesen = '1', the hour
            ' entries as well as the expense.
            Assert.Equal(4, session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE MitarbeiterId = @p0 AND FixSpesen = '1'", ids("Mit")))
            f = session.MenuChild(Of frmAusRapSpesen)(session.Main.mnuAusRapSpesen)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            f.cbohne.Checked = True : f.cbMarkieren.Checked = False
            ' With everything marked, no unmarked entry is left. The form shows "Keine Daten
            ' vorhanden!" and opens no window, so RunReport gives False.
            Assert.False(RunReport(f, f.btnOK))
            Assert.Equal({"Keine Daten vorhanden!"}, boxes.Texts)
        End Using
    End Sub

    ' A-23: task list (Pendenzen option of the firm): open tasks only.
    <Fact>
    Public Sub A23_Pendenzenliste()
        Seed()
        ' Global firm option that the task-list menu depends on. Zugriffsrechte is called after it
        ' is set and before the menu item is used.
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusPendListe)(session.Main.mnuAusPendenzenListe)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            ' "Offene" together with "Frist" selects by deadline (1.5.2018, inside the range) and
            ' keeps only the task without DatumErledigt.
            f.rbOffene.Checked = True : f.rbFrist.Checked = True
            Assert.True(RunReport(f, f.btnOK))
            Dim t = shownTables(0)
            Assert.Equal(1, t.Rows.Count)
            Assert.Equal("P7 Frist", t.Rows(0)("Art"))
            Assert.Equal(DBNull.Value, t.Rows(0)("DatumErledigt"))
        End Using
    End Sub

    ' A-23 by change date: a task changed during the last chosen day (at a time of day) is in the list.
    <Fact>
    Public Sub A23_PendenzenlisteTakesTheWholeLastDay()
        Seed()
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        ' Extra task with DatumNeu and UpdatedDate both 15.6.2018 14:30. Its deadline and done
        ' date lie in 2019, so only its change date falls in the chosen day. A range that ended at
        ' midnight of 15.6. would miss it.
        session.Scalar("INSERT INTO mPendenzenListe (MitarbeiterId, PendenzArtenId, ProjekteId, Bemerkung, DatumNeu, DatumFrist, DatumErledigt, Prioritaet, Status, Neu, UpdatedBy, UpdatedDate) VALUES (@p0, @p1, @p2, 'P7 Nachmittag', @p3, @p4, @p4, '1', '0', 'n', 1, @p3)", ids("Mit"), ids("Art"), ids("Pro"), #6/15/2018 2:30:00 PM#, #1/10/2019#)
        Try
            Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
                Dim f = session.MenuChild(Of frmAusPendListe)(session.Main.mnuAusPendenzenListe)
                ' From and to are the same day, so the upper bound has to cover that whole day.
                f.dtpVonDat.Value = #6/15/2018# : f.dtpBisDat.Value = #6/15/2018#
                Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
                f.rbAlle.Checked = True : f.rbMutiert.Checked = True
                ' The result of RunReport is not checked here. The empty message list and the
                ' single row below show that the window opened with the right row.
                RunReport(f, f.btnOK)
                Assert.Empty(boxes.Texts)
                ' The seeded tasks were changed on 1.4.2018 and fall outside the day, so only the
                ' extra task must be listed.
                Assert.Equal({"P7 Nachmittag"}, shownTables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Bemerkung"))))
            End Using
        Finally
            ' Deleted in Finally, because the seeded data is shared with every later test and this
            ' task would enter other task lists.
            session.Scalar("DELETE FROM mPendenzenListe WHERE Bemerkung = 'P7 Nachmittag'")
        End Try
    End Sub

    ' A-23 under a client culture whose dates the server reads otherwise (month first, AM/PM): the range goes as values.
    <Fact>
    Public Sub A23_PendenzenlisteUnderAnotherDateCulture()
        Seed()
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusPendListe)(session.Main.mnuAusPendenzenListe)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            f.rbOffene.Checked = True : f.rbFrist.Checked = True
            ' Only the OK click runs under en-US. The assertions then show that the same open task
            ' is found as under the default culture.
            ProgramSession.UnderCulture("en-US", Sub() RunReport(f, f.btnOK))
            Assert.Empty(boxes.Texts)
            Assert.Equal(1, shownTables(0).Rows.Count)
        End Using
    End Sub

    ' A-24: open (unbilled) services per project: hours, fees and expenses summed.
    <Fact>
    Public Sub A24_UebersichtOffeneLeistungen()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusFakUeOffeneLeistungen)(session.Main.mnuAusFakUeO)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht FakturenOffene", shownLines)
            Dim r = shownTables(0).Select("ProjekteCode = 'P7-PROJEKT'").Single()
            ' Only the 3 open hours count: 3 hours, fees 3 × 150 = 450, and the 80 of open
            ' expenses.
            Assert.Equal({3.0, 450.0, 80.0}, {CDbl(r("Stunden")), CDbl(r("Honorar")), CDbl(r("Spesen"))})
        End Using
    End Sub

    ' A-25: detail of the open services of a project.
    <Fact>
    Public Sub A25_DetailOffeneLeistungen()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusFakDetOffeneLeistungen)(session.Main.mnuAusFakDetO)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Dim t = shownTables(0)
            ' LSTBETRAG holds the Anzahl of each open entry: 3 hours and 80 francs, sorted so that
            ' the row order does not matter.
            Assert.Equal({3.0, 80.0}, t.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("LSTBETRAG"))).OrderBy(Function(x) x))
        End Using
    End Sub

    ' A-26: invoice overview with billed amount per invoice.
    <Fact>
    Public Sub A26_UebersichtFakturen()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusFakUe)(session.Main.mnuAusFakUeF)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht fak_un1", shownLines)
            Dim r = shownTables(0).Select("FakturenNummer = 7001").Single()
            ' Bill is the FakturenBetrag of invoice 7001 as seeded.
            Assert.Equal(646.2, CDbl(r("Bill")))
        End Using
    End Sub

    ' A-27: services of an invoice; an invoice number must be chosen.
    <Fact>
    Public Sub A27_DetailZuFakturen()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusFakDetZuFak)(session.Main.mnuAusFakDetF)
            ' Both text and index are cleared, so no invoice number is chosen when OK is clicked.
            f.cmbVonFakNr.Text = "" : f.cmbVonFakNr.SelectedIndex = -1
            ProgramSession.Click(f.btnOK)
            Assert.Equal({"Bitte Faktura-Nr. wählen!"}, boxes.Texts)
            Pick(f.cmbVonFakNr, "7001") : Pick(f.cmbBisFakNr, "7001")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht fak_pd1", shownLines)
            Dim t = shownTables(0)
            ' Invoice 7001 covers the entries of 5.3. and 6.3.2018: 4 + 2.5 = 6.5.
            Assert.Equal(6.5, ColumnSum(t, "LSTBETRAG", "FAKNR = 7001"))
        End Using
    End Sub

    ' A-28: overdue invoices at a date, printed directly into the printer stand-in's folder.
    <Fact>
    Public Sub A28_MahnlisteDirektAufDrucker()
        Seed()
        ' A fresh folder for each run, so the single-file check below sees only this run's output.
        Dim folder = Path.Combine(Path.GetTempPath(), "p7-druck-" & Guid.NewGuid().ToString("N"))
        ' The direct print writes its file into the folder named by IXRERA_PRINT_DIR.
        Environment.SetEnvironmentVariable("IXRERA_PRINT_DIR", folder)
        Try
            Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
                Dim f = session.MenuChild(Of frmAusFakMahn)(session.Main.mnuAusFakMahn)
                f.dtpVonDat.Value = #6/30/2018#
                Assert.True(RunReport(f, f.btnOK))
                Dim r = shownTables(0).Select("FakturenNummer = 7001").Single()
                ' From the invoice date 31.3.2018 to 30.6.2018 are 30 + 31 + 30 = 91 days.
                Assert.Equal(91, CInt(r("DaysLeft")))
                f = session.MenuChild(Of frmAusFakMahn)(session.Main.mnuAusFakMahn)
                f.dtpVonDat.Value = #6/30/2018#
                f.cbDirekt.Checked = True
                ' Direct printing is checked through the file it writes, so only OK is clicked
                ' here, without RunReport.
                ProgramSession.Click(f.btnOK)
                f.Close()
                ' Exactly one MahnListe_*.pdf shows that the list was printed once.
                Assert.Single(Directory.GetFiles(folder, "MahnListe_*.pdf"))
            End Using
        Finally
            ' The variable and the folder are removed even when an assertion fails, so later tests
            ' print nowhere unexpected.
            Environment.SetEnvironmentVariable("IXRERA_PRINT_DIR", Nothing)
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

    ' A-29: work statistics per employee: hours below 400000 and the amount (fees + expenses).
    <Fact>
    Public Sub A29_ArbeitsstatistikMitarbeiter()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusArbMit)(session.Main.mnuAusArbMit)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht aus_ar1", shownLines)
            ' TotalAnzahl counts only hours below 400000 (9.5). TotalBetrag adds fees and
            ' expenses: 1425 + 80 = 1505.
            Assert.Contains("TotalAnzahl: 9.5", shownLines) : Assert.Contains("TotalBetrag: 1505", shownLines)
            ' All four seeded entries are rows, the expense included.
            Assert.Equal(4, shownTables(0).Rows.Count)
        End Using
    End Sub

    ' A-29: the employee range takes only this company's employees, even where another company has one in the range.
    <Fact>
    Public Sub A29_ArbeitsstatistikMitarbeiterNurDieserFirma()
        Seed()
        Dim k = MitarbeiterAuchEinerAnderenFirma("AM")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusArbMit)(session.Main.mnuAusArbMit)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            ' The range kA to kC takes in kB of company 2 by code. Only kA has an entry of this
            ' company, so kA must be the single employee shown.
            Pick(f.cmbVonMit, k & "A") : Pick(f.cmbBisMit, k & "C")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Equal({k & "A"}, shownTables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Kurzzeichen"))).Distinct().ToArray())
        End Using
    End Sub

    ' A-29 under a client culture whose dates the server reads otherwise (month first, AM/PM): the range goes as values.
    <Fact>
    Public Sub A29_ArbeitsstatistikMitarbeiterUnderAnotherDateCulture()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusArbMit)(session.Main.mnuAusArbMit)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            ' The whole run, assertion included, takes place under en-US. The totals must match
            ' those of the default culture.
            ProgramSession.UnderCulture("en-US", Sub() Assert.True(RunReport(f, f.btnOK)))
            Assert.Empty(boxes.Texts)
            Assert.Contains("TotalAnzahl: 9.5", shownLines) : Assert.Contains("TotalBetrag: 1505", shownLines)
            Assert.Equal(4, shownTables(0).Rows.Count)
        End Using
    End Sub

    ' A-30: work statistics per project.
    <Fact>
    Public Sub A30_ArbeitsstatistikProjekte()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            ' Without and with the additional report field (the report year), which narrows the totals too.
            For Each jahr In {"", "2018"}
                Dim f = session.MenuChild(Of frmAusArbPro1)(session.Main.mnuAusArbPro)
                f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
                Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
                Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
                f.txtRapZusatz.Text = jahr
                Assert.True(RunReport(f, f.btnOK))
                Assert.Contains("Bericht aus_ar1p", shownLines)
                Assert.Contains("TotalBetrag: 1505", shownLines)
                ' Hours below 400000 only, so the 80 of expenses is excluded.
                Assert.Equal(9.5, ColumnSum(shownTables(0), "Anzahl", "LeistungenCode < 400000"))
            Next
        End Using
    End Sub

    ' A-31: work statistics of the whole firm.
    <Fact>
    Public Sub A31_ArbeitsstatistikGesamt()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusArbGesamt)(session.Main.mnuAusArbGesamt)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            ' No employee or project range, so other tests' data may be present too. The sum is
            ' therefore restricted to P7X.
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Zeile2: Auswertungen-Arbeitsstatistik-Gesamt", shownLines)
            Assert.Equal(9.5, ColumnSum(shownTables(0), "Anzahl", "Kurzzeichen = 'P7X' AND LeistungenCode < 400000"))
        End Using
    End Sub

    ' A-32: hours per employee for the chosen service codes (at most four).
    <Fact>
    Public Sub A32_StundenkontrolleMitarbeiter()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusStuMit)(session.Main.mnuAusStuMit)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            ' Selects each available service whose text holds "P7", five or more of them, and
            ' btnSelOne moves them to the chosen list.
            For i = 0 To f.lbAll.Items.Count - 1
                f.lbAll.SetSelected(i, CStr(f.lbAll.Items(i)).Contains("P7"))
            Next
            ProgramSession.Click(f.btnSelOne)
            ProgramSession.Click(f.btnOK)
            ' OK with more than four chosen services gives this message and no report.
            Assert.Equal({"Es können maximal 4 Leistungen ausgewählt werden!"}, boxes.Texts)
            ' Empties the chosen list before only 100100 is picked.
            ProgramSession.Click(f.btnDelAll)
            For i = 0 To f.lbAll.Items.Count - 1
                f.lbAll.SetSelected(i, CStr(f.lbAll.Items(i)).StartsWith("100100"))
            Next
            ProgramSession.Click(f.btnSelOne)
            Assert.True(RunReport(f, f.btnOK))
            ' The chosen service code appears as the report parameter lnv2.
            Assert.Contains("lnv2: 100100", shownLines)
            Assert.Equal(9.5, ColumnSum(shownTables(0), "Anzahl", "LeistungenCode = 100100"))
        End Using
    End Sub

    ' A-33: hours per project.
    <Fact>
    Public Sub A33_StundenkontrolleProjekte()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusStuPro)(session.Main.mnuAusStuPro)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht aus_st2", shownLines)
            Assert.Equal(9.5, ColumnSum(shownTables(0), "Anzahl", "LeistungenCode = 100100"))
        End Using
    End Sub

    ' A-34: budget comparison (its viewer was never built: frmAusSollIstRpt).
    <Fact>
    Public Sub A34_Budgetvergleich()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusSollIst)(session.Main.mnuAusSollIst)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Empty(boxes.Texts)
            Assert.Contains("Bericht aus_lp1", shownLines)
            ' One row for each of the four seeded entries of P7X on the project.
            Assert.Equal(4, shownTables(0).Rows.Count)
        End Using
    End Sub

    ' A-35: turnover per project: hours, fees and expenses.
    <Fact>
    Public Sub A35_Umsatzliste()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusUms)(session.Main.mnuAusUms)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains("Bericht aus_um11mz_a", shownLines)
            Dim r = shownTables(0).Select("PROCODE = 'P7-PROJEKT'").Single()
            ' 9.5 hours, Honorar1 9.5 × 150 = 1425, and expenses 80.
            Assert.Equal({9.5, 1425.0, 80.0}, {CDbl(r("Stunden")), CDbl(r("Honorar1")), CDbl(r("Spesen"))})
        End Using
    End Sub

    ' A-36: the login list shows who is entered in mLogin.
    <Fact>
    Public Sub A36_Loginliste()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            ' Enters a login for product "P7-Test" in mLogin. The list below must show it with
            ' user name "admin".
            Assert.True(BenutzerLoginListeEin("P7-Test"))
            ' Forms open before the click. The report window is the one frmAusLoginRpt that is not
            ' among them.
            Dim before = Application.OpenForms.Cast(Of Form)().ToList()
            session.Main.mnuAusLogin.PerformClick()
            ' Lets the menu click's handler finish and show its window before the open forms are
            ' searched.
            Application.DoEvents()
            Dim rpt = Application.OpenForms.OfType(Of frmAusLoginRpt)().Single(Function(x) Not before.Contains(x))
            Dim t = ProgramSession.ReportTables(rpt)(0)
            rpt.Close()
            Assert.Equal("admin", t.Select("Produkt = 'P7-Test'").Single()("BenutzerName"))
        End Using
    End Sub

    ' A-28: an invoice with a part payment: every row of it shows the invoice's sums per kind (billed, paid).
    <Fact>
    Public Sub A28_MahnlisteMitTeilzahlung()
        Seed()
        ' Two rows of the same invoice 7281: billed (FakturenArt "1") 500 on 2.4.2018, and paid
        ' (FakturenArt "4") 200 on 2.5.2018.
        For Each r In {New Object() {"1", 500.0, #4/2/2018#}, New Object() {"4", 200.0, #5/2/2018#}}
            session.Scalar("INSERT INTO mRechnung (FakturenNummer, FakturenDatum, ProjekteId, AdressenId, FakturenArt, FakturenBetrag, FakturenBetragFW, FakturenText, DatumVon, DatumBis, WaehrungId, BankId, MWSTB1, UpdatedBy, UpdatedDate) VALUES (7281, @p0, @p1, @p2, @p3, @p4, @p4, 'P7 Teilzahlung', @p0, @p0, 1, 1, 0, 1, @p0)", r(2), ids("Pro"), ids("Adr"), r(0), r(1))
        Next
        Try
            Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
                Dim f = session.MenuChild(Of frmAusFakMahn)(session.Main.mnuAusFakMahn)
                f.dtpVonDat.Value = #6/30/2018#
                Assert.True(RunReport(f, f.btnOK))
                Dim rows = shownTables(0).Select("FakturenNummer = 7281")
                Assert.Equal(2, rows.Length)
                For Each r In rows
                    ' Each of the two rows carries both sums: Bill 500 from the kind-1 row and
                    ' pay4 200 from the kind-4 row.
                    Assert.Equal({500.0, 200.0}, {CDbl(r("Bill")), CDbl(r("pay4"))})
                Next
            End Using
        Finally
            ' Removes both rows of 7281 even when an assertion fails, so later overdue lists don't
            ' show it.
            session.Scalar("DELETE FROM mRechnung WHERE FakturenNummer = 7281")
        End Try
    End Sub

    ' A-26: only an upper amount limit entered: the criteria on the report tell that the amounts are restricted.
    <Fact>
    Public Sub A26_UebersichtFakturenNurBisBetrag()
        Seed()
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusFakUe)(session.Main.mnuAusFakUeF)
            f.rbAlle.Checked = True
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonPro, "P7-PROJEKT") : Pick(f.cmbBisPro, "P7-PROJEKT")
            ' Only the upper amount is entered. The lower one keeps the value the form opened
            ' with.
            f.uneBisBetrag.Value = 1000
            Assert.True(RunReport(f, f.btnOK))
            Assert.Contains(shownLines, Function(l) l.StartsWith("Kriterien: ") AndAlso l.Contains("von/bis Beträge eingeschränkt"))
        End Using
    End Sub

    ' A-21: with the report year field (firm option) filled, the criteria of the detail report name it after the time range.
    <Fact>
    Public Sub A21_ArbeitszeitkontrolleDetailMitRapportjahr()
        Seed()
        ' Global firm option that turns the report-year field on. It is set back to 0 in Finally
        ' so that later tests see the field off.
        gRapportJahr = 1
        Try
            Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
                Dim f = session.MenuChild(Of frmAusRapArbD)(session.Main.mnuAusRapArbD)
                f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
                Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
                Pick(f.cmbGJahr, "2018")
                f.txtRapZusatz.Text = "2018"
                Assert.True(RunReport(f, f.btnOK))
                ' The report year follows the time range in the criteria line.
                Assert.Contains("Kriterien: Zeitbereich: 01.01.2018 - 31.12.2018, Auswahl: Rapportjahr = 2018", shownLines)
            End Using
        Finally
            gRapportJahr = 0
        End Try
    End Sub

    ' A-19: a service code of fewer than six digits is read back whole from its list entry, without the separator that
    ' follows it within the first six characters.
    <Fact>
    Public Sub A19_RapporteLeistungenKurzerCode()
        Seed()
        ' Service with the four-digit code 4711. Its list entry has a separator within the first
        ' six characters.
        Dim lei = CInt(session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, StundenAnsatz1, MWSTId, Gesperrt, Status, Gruppe, UpdatedBy, UpdatedDate) VALUES (1, 4711, 'P7 Kurz', 'P7 Kurz', 'Std', 1, 100, 1, '0', '0', '1', 1, @p0); SELECT CAST(SCOPE_IDENTITY() AS int)", #1/1/2018#))
        ' One entry of 2 units on 1.6.2017 in year '2017'. It lies outside the seeded 2018 data,
        ' so a 2017 range shows it alone.
        Dim rap = CInt(session.Scalar("INSERT INTO mRapporte (RapporteNummer, MitarbeiterId, RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, Jahr, Anzahl, ProAnzahl, Rabatt, AnzahlFW, WaehrungId, WaehrungFaktor, Kommentar, ZeitIn, ZeitOut, FixSpesen, FakturenArt, SternFak, Visum1, Visum2, SessionId, Completed, UpdatedBy, UpdatedDate) " &
            "VALUES ('1', @p0, @p1, @p2, 1, 100, @p3, '1', 1, '2017', 2, 1, 0, 0, 1, 1, 'P7', '', '', '0', '0', 0, 0, 0, '', 1, 1, @p1); SELECT CAST(SCOPE_IDENTITY() AS int)", ids("Mit"), #6/1/2017#, ids("Pro"), lei))
        Try
            Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
                Dim f = session.MenuChild(Of frmAusRapLei)(session.Main.mnuAusRapLei)
                f.dtpVonDat.Value = #1/1/2017# : f.dtpBisDat.Value = #12/31/2017#
                Pick(f.cmbVonMit, "P7X") : Pick(f.cmbBisMit, "P7X")
                Pick(f.cmbVonLst, "4711") : Pick(f.cmbBisLst, "4711")
                f.rbmitBetr.Checked = True : f.rbAlle.Checked = True
                Assert.True(RunReport(f, f.btnOK))
                Assert.Equal(2.0, ColumnSum(shownTables(0), "Anzahl", "LeistungenCode = 4711"))
                ' A single row of 2 units shows that the range was read as 4711, with no character
                ' of the separator.
                Assert.Equal(1, shownTables(0).Rows.Count)
            End Using
        Finally
            ' The entry is deleted before the service it refers to.
            session.Scalar("DELETE FROM mRapporte WHERE RapporteId = @p0", rap)
            session.Scalar("DELETE FROM mLeistungen WHERE LeistungenId = @p0", lei)
        End Try
    End Sub

    ' A-32: the employee range takes only this company's employees, even where another company has one in the range.
    <Fact>
    Public Sub A32_StundenkontrolleMitarbeiterNurDieserFirma()
        Seed()
        Dim k = MitarbeiterAuchEinerAnderenFirma("SM")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusStuMit)(session.Main.mnuAusStuMit)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            ' As in A29: the range takes in kB of company 2, and only kA's entry may be shown.
            Pick(f.cmbVonMit, k & "A") : Pick(f.cmbBisMit, k & "C")
            Assert.True(RunReport(f, f.btnOK))
            Assert.Equal({k & "A"}, shownTables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Kurzzeichen"))).Distinct().ToArray())
        End Using
    End Sub

    ' A-35: per address with a restricted employee range, the sums take only the chosen employees' entries.
    <Fact>
    Public Sub A35_UmsatzlisteProAdresseNurGewaehlteMitarbeiter()
        Seed()
        Dim k = ProgramSession.Unique("UA")
        session.NewClientProject(k)
        ' Two employees of this company, kA with 2 hours and kB with 5 hours, on the same project
        ' and address.
        session.NewEmployee(k & "A") : session.NewEmployee(k & "B")
        session.NewEntry(k & "A", 1, #6/4/2018#, k, 100100, 2, "UA")
        session.NewEntry(k & "B", 1, #6/4/2018#, k, 100100, 5, "UA")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmAusUms)(session.Main.mnuAusUms)
            f.dtpVonDat.Value = #1/1/2018# : f.dtpBisDat.Value = #12/31/2018#
            Pick(f.cmbVonMit, k & "A") : Pick(f.cmbBisMit, k & "A")
            Pick(f.cmbVonPro, k) : Pick(f.cmbBisPro, k)
            f.cbProAdr.Checked = True
            ' ReportWindow is used directly instead of RunReport, so that cbProAdr can be
            ' unchecked before the form closes.
            Dim rpt = ProgramSession.ReportWindow(f.btnOK)
            f.cbProAdr.Checked = False ' the next opening of the form starts per project again
            f.Close()
            Assert.NotNull(rpt)
            Dim t = ProgramSession.ReportTables(rpt)(0)
            rpt.Close()
            ' Per address, the sum takes only kA's 2 hours, not 2 + 5 = 7.
            Assert.Equal(2.0, CDbl(t.Select("ADRCODE = '" & k & "'").Single()("Stunden")))
        End Using
    End Sub
End Class
