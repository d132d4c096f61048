Imports Infragistics.Win.UltraWinEditors

' Further jobs of the menu Rapporte (R-01 buttons, R-01a search and edit, R-07 task list buttons), run through
' the forms as the menus and buttons open them.
<Collection("Program")>
Public Class RapporteMoreTests
    Private ReadOnly session As ProgramSession
    Private Shared q1Seeded As Boolean
    Private q1DialogError As Exception

    Public Sub New(s As ProgramSession)
        session = s
        If Not q1Seeded Then Q1Seed() : q1Seeded = True
    End Sub

    ' Two employees (Q1A, Q1B), two projects (Q1-Alpha, Q1-Beta) and two hour services (195001, 195002).
    Private Sub Q1Seed()
        For Each m In {"mnuRapporte", "mnuRapporteBearbeiten", "mnuRapporteLstAnp", "mnuRapportePendenzenliste"}
            If CInt(session.Scalar("SELECT COUNT(*) FROM mMenu2 WHERE MenuName = @p0", m)) = 0 Then session.Scalar("INSERT INTO mMenu2 (MenuName, Anzeige, Beschreibung, MenuLevel) VALUES (@p0, @p0, @p0, '300000')", m)
            If CInt(session.Scalar("SELECT COUNT(*) FROM mStatusFunktion2 INNER JOIN mMenu2 ON mStatusFunktion2.MenuId = mMenu2.MenuId WHERE StatusId = 1 AND MenuName = @p0", m)) = 0 Then
                session.Scalar("INSERT INTO mStatusFunktion2 (StatusId, FirmaId, MenuId, StatusFlag) SELECT 1, 1, MenuId, '1' FROM mMenu2 WHERE MenuName = @p0", m)
            End If
        Next
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        For Each k In {"Q1A", "Q1B"}
            session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Test', @p0, '0', 1, @p1)", "Mitarbeiter " & k, #1/1/2018#)
            Dim adr = session.Scalar("SELECT MAX(AdressenId) FROM mAdressen")
            session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, StundenAnsatz1, StundenAnsatz2, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, '0', @p2, 100, 120, 1, @p2)", adr, k, #1/1/2018#)
        Next
        For Each p In {"Q1-Alpha", "Q1-Beta"}
            session.Scalar("INSERT INTO mProjekte (FirmaId, AdressenId, ProjekteCode, ProjekteNummer, Gesperrt, Status, AnsatzNummer, RabattLeistungen, MWSTBerechnen, UpdatedBy, UpdatedDate) VALUES (1, 1, @p0, @p1, '0', '0', 1, 0, '1', 1, @p2)", p, If(p = "Q1-Alpha", "95001", "95002"), #1/1/2018#)
        Next
        For Each l In {195001, 195002}
            session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Gesperrt, Status, StundenAnsatzNr, StundenAnsatz1, StundenAnsatz2, MWSTId, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, @p1, 'Std', 1, '0', '0', 1, 150, 180, 2, 1, @p2)", l, If(l = 195001, "Q1 Beratung", "Q1 Planung"), #1/1/2018#)
        Next
    End Sub

    ' An entry as the Rapporte window stores it (FakturenArt "0" open, "1" invoiced with invoice 9901).
    Private Sub Q1Entry(kurz As String, rapNr As Integer, datum As Date, projekt As String, lst As Integer, anzahl As Double, kommentar As String, Optional art As String = "0")
        session.Scalar("INSERT INTO mRapporte (MitarbeiterId, RapporteNummer, RapporteDatum, ProjekteId, LeistungenId, Anzahl, AnsatzNummer, AnsatzBetrag, LeistungenFaktor, LeistungenFlag, FakturenArt, ProAnzahl, Rabatt, AnzahlFW, WaehrungId, Kommentar, ZeitIn, ZeitOut, Visum1, Visum2, SternFak, FakturenNummer, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), @p1, @p2, (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p3), (SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = @p4), @p5, 1, 150, 1, '1', @p6, 1, 0, 0, 1, @p7, '08:00', '', 0, 0, 0, @p8, 1, @p2",
            kurz, CStr(rapNr), datum, projekt, lst, anzahl, art, kommentar, If(art = "1", CObj(9901), DBNull.Value))
    End Sub

    Private Function Q1MenuOpen(Of T As Form)(item As ToolStripMenuItem) As T
        item.PerformClick()
        Application.DoEvents()
        Return session.Main.MdiChildren.OfType(Of T)().Single()
    End Function

    ' Types into a control as the user does: focus, value, then leave it for the next control.
    Private Shared Sub Q1Type(c As Control, value As Object, Optional leaveTo As Control = Nothing)
        c.Focus() : Application.DoEvents()
        If TypeOf c Is UltraComboEditor Then
            Dim cb = CType(c, UltraComboEditor)
            cb.SelectedIndex = cb.FindStringExact(CStr(value))
            If cb.SelectedIndex < 0 Then cb.Text = CStr(value)
        ElseIf TypeOf c Is UltraNumericEditor Then
            CType(c, UltraNumericEditor).Value = value
        ElseIf TypeOf c Is UltraDateTimeEditor Then
            CType(c, UltraDateTimeEditor).Value = value
        Else
            c.Text = CStr(value)
        End If
        Application.DoEvents()
        If leaveTo IsNot Nothing Then leaveTo.Focus() : Application.DoEvents()
    End Sub

    ' Works the modal dialog T that the next click opens (ShowDialog blocks the click until it closes); an
    ' assertion failing inside is thrown again by Q1Check.
    Private Sub Q1OnDialog(Of T As Form)(work As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim f = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                                If f Is Nothing Then Exit Sub
                                tm.Stop() : tm.Dispose()
                                Try
                                    work(f)
                                Catch ex As Exception
                                    q1DialogError = ex
                                Finally
                                    If f.Visible AndAlso f.DialogResult = DialogResult.None Then f.DialogResult = DialogResult.Cancel
                                End Try
                            End Sub
        tm.Start()
    End Sub

    Private Sub Q1Check()
        If q1DialogError IsNot Nothing Then Dim ex = q1DialogError : q1DialogError = Nothing : Throw New Exception("in dialog", ex)
    End Sub

    Private Shared Sub Q1SelectRow(grid As Infragistics.Win.UltraWinGrid.UltraGrid, kommentar As String)
        Dim rows = grid.DisplayLayout.Rows
        Dim row = Enumerable.Range(0, rows.Count).Select(Function(i) rows(i)).First(Function(r) Enumerable.Range(0, grid.DisplayLayout.Bands(0).Columns.Count).Any(Function(c) Equals(r.Cells(c).Value, kommentar)))
        grid.Selected.Rows.Clear()
        row.Selected = True
        grid.ActiveRow = row
        Application.DoEvents()
    End Sub

    Private Shared Function Q1Grid(panel As Control) As Infragistics.Win.UltraWinGrid.UltraGrid
        Return panel.Controls.OfType(Of Infragistics.Win.UltraWinGrid.UltraGrid)().First()
    End Function

    ' A grid the form keeps in a private field (the forms build them in code).
    Private Shared Function Q1Field(Of T)(f As Form, name As String) As T
        Return CType(f.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), T)
    End Function

    ' Screenshot of the screen for a look at the result (only when RAP_SHOTS names a folder).
    Private Shared Sub Q1Shot(name As String)
        Dim dir = Environment.GetEnvironmentVariable("RAP_SHOTS")
        If dir Is Nothing Then Exit Sub
        For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(30) : Next
        System.Diagnostics.Process.Start("import", "-window root " & Path.Combine(dir, name & ".png")).WaitForExit()
    End Sub

    ' R-01a: Suchen finds the employee's entries; an invoiced one is refused for editing, the open one is edited in
    ' frmRapporteBearbeiten (a missing service refused first) and saved; Wählen shows its report in the window.
    <Fact>
    Public Sub R01a_SearchAndEditOpenService()
        Q1Entry("Q1A", 11, #2/3/2020#, "Q1-Alpha", 195001, 2, "Q1 Such offen")
        Q1Entry("Q1A", 11, #2/4/2020#, "Q1-Alpha", 195001, 3, "Q1 Such fakturiert", "1")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = Q1MenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                Q1OnDialog(Of frmRapporteSuchen)(
                    Sub(s)
                        Q1Type(s.cmbKurzzeichen, "Q1A")
                        Q1Type(s.txtKommentar, "Q1 Such", s.btnSuchen)
                        ProgramSession.Click(s.btnSuchen)
                        Assert.Equal("2 Einträge gefunden", s.StatusBarPanel2.Text)
                        Q1SelectRow(Q1Grid(s.PanelSuche), "Q1 Such fakturiert")
                        ProgramSession.Click(s.btnChange)
                        Assert.StartsWith("Nur offene Leistungen können mutiert werden", boxes.Texts.Last())
                        Q1SelectRow(Q1Grid(s.PanelSuche), "Q1 Such offen")
                        Q1OnDialog(Of frmRapporteBearbeiten)(
                            Sub(b)
                                Q1Type(b.uneAnzahl, 4.5, b.txtKommentar)
                                Q1Type(b.cmbLeistungscode, "", b.uneAnzahl)
                                ProgramSession.Click(b.btnSpeichern)
                                Assert.Equal("Bitte Leistung wählen!", boxes.Texts.Last())
                                Q1Type(b.cmbLeistungscode, "195002 - Q1 Planung", b.txtKommentar)
                                ProgramSession.Click(b.btnSpeichern)
                            End Sub)
                        ProgramSession.Click(s.btnChange)
                        Q1SelectRow(Q1Grid(s.PanelSuche), "Q1 Such offen")
                        ProgramSession.Click(s.btnWahl)
                    End Sub)
                ProgramSession.Click(f.btnSuchen)
                Q1Check()
                Assert.Equal(2, boxes.Texts.Count) ' the refusals only
                Assert.Equal(4.5, CDbl(session.Scalar("SELECT Anzahl FROM mRapporte INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId WHERE Kommentar = 'Q1 Such offen' AND LeistungenCode = 195002")))
                Assert.Equal("Q1A", f.cmbKurzzeichen.Text)
                Assert.Equal(11, CInt(f.uneRapNr.Value))
                Q1Shot("q1-r01a")
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Löschen / Kopieren: a service dated before the lock date is refused for a user with status > 2 and
    ' deleted for the administrator; a selected service is copied through frmRapporteAuswahlKopieren to the other
    ' employee's report, shifted by a day.
    <Fact>
    Public Sub R01_DeleteAndCopySelectedService()
        Q1Entry("Q1B", 21, #3/9/2020#, "Q1-Beta", 195001, 2, "Q1 Kopie")
        Q1Entry("Q1B", 21, #3/9/2020#, "Q1-Beta", 195002, 1, "Q1 Löschen")
        Using boxes As New MessageBoxes
            Dim f = Q1MenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Dim grid = Q1Field(Of Infragistics.Win.UltraWinGrid.UltraGrid)(f, "DataGridRapport")
            Dim status = gStatus
            Try
                Q1Type(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                Q1Type(f.uneRapNr, 21, f.dtpRapDat)
                Assert.Equal(2, grid.Rows.Count)
                Q1SelectRow(grid, "Q1 Löschen")
                gStatus = 3
                ProgramSession.Click(f.btnDelete)
                gStatus = status
                Assert.Equal("Rapportdatum ausserhalb des gültigen Zeitbereichs!", boxes.Texts.Last())
                Q1SelectRow(grid, "Q1 Löschen")
                ProgramSession.Click(f.btnDelete)
                Assert.StartsWith("Wollen Sie die Leistung mit der Rapport-ID", boxes.Texts.Last())
                Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE Kommentar = 'Q1 Löschen'")))
                Assert.Equal(1, grid.Rows.Count)
                Q1SelectRow(grid, "Q1 Kopie")
                Q1OnDialog(Of frmRapporteAuswahlKopieren)(
                    Sub(k)
                        Q1Type(k.cmbNachMit, "Q1A", k.uneNachRapNr)
                        Q1Type(k.uneNachRapNr, 22, k.uneTage)
                        Q1Type(k.uneTage, 1, k.btnOK)
                        ProgramSession.Click(k.btnOK)
                    End Sub)
                ProgramSession.Click(f.btnCopy)
                Q1Check()
                Assert.Equal(#3/10/2020#, CDate(session.Scalar("SELECT RapporteDatum FROM mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId WHERE Kommentar = 'Q1 Kopie' AND Kurzzeichen = 'Q1A' AND RapporteNummer = '22' AND Anzahl = 2")))
                Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE Kommentar = 'Q1 Kopie'")))
                Assert.DoesNotContain("Bitte zuerst Projekt wählen!", boxes.Texts)
            Finally
                gStatus = status
                f.Close()
            End Try
        End Using
    End Sub

    ' A task of the type "Q1 Frist" for an employee, as the Pendenzenliste stores it.
    Private Sub Q1Task(kurz As String, kommentar As String, frist As Date, Optional erledigt As Object = Nothing)
        If CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzArten WHERE Art = 'Q1 Frist'")) = 0 Then
            session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, UpdatedBy, UpdatedDate) VALUES ('Q1 Frist', '0', 0, 0, 1, @p0)", #1/1/2018#)
        End If
        session.Scalar("INSERT INTO mPendenzenListe (MitarbeiterId, VerantwortlicherId, PendenzArtenId, ProjekteId, Kommentar, DatumErfassung, DatumFrist, DatumErledigt, Jahr, Status, WiederholungAnzMte, AnzeigeTageVorher, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), (SELECT PendenzArtenId FROM mPendenzArten WHERE Art = 'Q1 Frist'), (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = 'Q1-Alpha'), @p1, @p2, @p2, @p3, 2022, '0', 0, 0, 1, @p2",
            kurz, kommentar, frist, If(erledigt, DBNull.Value))
    End Sub

    ' R-07 Kopieren / Löschen / filter / Erledigt aufheben: a selected task is copied, the copy deleted (kept with
    ' Status 1); the filter "open only" hides the done task, "all" shows it, and it is opened again.
    <Fact>
    Public Sub R07_CopyDeleteAndUndoDone()
        Q1Task("Q1B", "Q1 Pendenz offen", #5/31/2022#)
        Q1Task("Q1B", "Q1 Pendenz erledigt", #4/30/2022#, #4/20/2022#)
        Dim count = Function(where As String) CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenListe WHERE " & where))
        Using boxes As New MessageBoxes
            Dim f = Q1MenuOpen(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                Q1Type(f.cmbKurzzeichen, "Q1B")
                Q1SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz offen")
                ProgramSession.Click(f.btnCopy1)
                Assert.Equal(2, count("Kommentar = 'Q1 Pendenz offen' AND Status = '0'"))
                Q1SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz offen")
                ProgramSession.Click(f.btnDelete1)
                Assert.StartsWith("Wollen Sie die Pendenz mit der ID/PendenzArt", boxes.Texts.Last())
                Assert.Equal(1, count("Kommentar = 'Q1 Pendenz offen' AND Status = '1'"))
                Q1Type(f.cmbWelchePendenzen, f.cmbWelchePendenzen.Items(1).DisplayText)
                Assert.Equal(1, f.DataGridPendenzenMit.Rows.Count)
                Q1Type(f.cmbWelchePendenzen, f.cmbWelchePendenzen.Items(0).DisplayText)
                Assert.Equal(2, f.DataGridPendenzenMit.Rows.Count)
                Q1SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz erledigt")
                ProgramSession.Click(f.btnErledigtNein)
                Assert.Equal(1, count("Kommentar = 'Q1 Pendenz erledigt' AND DatumErledigt IS NULL"))
                Q1Shot("q1-r07")
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Textkonserven (frmTextKonsWahl, issue 9): the window lists the templates of the chosen service, refuses OK
    ' without a row and puts the chosen template, with <Jahr> replaced, into the comment; Abbrechen then saves nothing.
    <Fact>
    Public Sub R01_TextSnippetIntoCommentThenCancel()
        If CInt(session.Scalar("SELECT COUNT(*) FROM mTextkonserven WHERE Code = '195001Q'")) = 0 Then
            session.Scalar("INSERT INTO mTextkonserven (FirmaId, Code, Text, Anzahl, UpdatedBy, UpdatedDate) VALUES (1, '195001Q', 'Q1 Sitzung <Jahr>', 1, 1, @p0)", #1/1/2018#)
        End If
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = Q1MenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                Q1Type(f.cmbKurzzeichen, "Q1A", f.uneRapNr)
                Q1Type(f.uneRapNr, 23, f.dtpRapDat)
                Q1Type(f.dtpRapDat, #3/16/2020#, f.cmbProjekteCode)
                Q1Type(f.cmbProjekteCode, "Q1-Alpha", f.cmbLeistungscode)
                Q1Type(f.cmbLeistungscode, "195001 - Q1 Beratung", f.uneAnzahl)
                Dim listed = -1
                Q1OnDialog(Of frmTextKonsWahl)(
                    Sub(t)
                        listed = t.DataGridTextKons.Rows.Count
                        Q1Type(t.txtCode, "zzz")
                        ProgramSession.Click(t.btnOK)
                        Assert.Equal("Bitte zuerst eine Textkonserve wählen!", boxes.Texts.Last())
                        Q1Type(t.txtCode, "195001")
                        t.DataGridTextKons.CurrentCell = t.DataGridTextKons.Rows(0).Cells(1)
                        ProgramSession.Click(t.btnOK)
                    End Sub)
                ProgramSession.Click(f.btnTextKons)
                Q1Check()
                Assert.Equal(1, listed)
                Assert.Equal("Q1 Sitzung " & Today.Year, f.txtKommentar.Text)
                ProgramSession.Click(f.btnQuit)
                Assert.Equal("", f.txtKommentar.Text)
                Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE Kommentar LIKE 'Q1 Sitzung%'")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Projekt suchen / letzte Rapporteinträge: frmProjekteSuchen finds the project by the start of its code and
    ' Wählen puts it into the entry; with "ProjektVorschau" on, leaving the project shows its last entries in
    ' frmRapporteUebersichtProjekt.
    <Fact>
    Public Sub R01_ProjectSearchAndLastEntries()
        Q1Entry("Q1A", 26, #3/23/2020#, "Q1-Beta", 195002, 1.25, "Q1 Vorschau")
        Q1Entry("Q1A", 26, #3/23/2020#, "Q1-Alpha", 195002, 1.25, "Q1 Vorschau Alpha")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = Q1MenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                Q1Type(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                Q1Type(f.uneRapNr, 27, f.dtpRapDat)
                f.mnuProVorschau.PerformClick() : Application.DoEvents()
                Q1OnDialog(Of frmProjekteSuchen)(
                    Sub(s)
                        Q1Type(s.txtProjekteCode, "Q1-Be")
                        ProgramSession.Click(s.btnWahl)
                    End Sub)
                ProgramSession.Click(f.btnProSuchen)
                Q1Check()
                Assert.Equal("Q1-Beta", f.cmbProjekteCode.Text)
                f.cmbLeistungscode.Focus() : Application.DoEvents()
                Dim preview = session.Main.MdiChildren.OfType(Of frmRapporteUebersichtProjekt)().Single()
                Dim grid = Q1Field(Of Infragistics.Win.UltraWinGrid.UltraGrid)(preview, "UltraGridRapporte")
                Q1SelectRow(grid, "Q1 Vorschau")
                Assert.Throws(Of InvalidOperationException)(Sub() Q1SelectRow(grid, "Q1 Vorschau Alpha"))
                Q1Shot("q1-r01-vorschau")
            Finally
                If f.mnuProVorschau.Checked Then f.mnuProVorschau.PerformClick() : Application.DoEvents()
                f.Close()
                For Each p In session.Main.MdiChildren.OfType(Of frmRapporteUebersichtProjekt)().ToList() : p.Close() : Next
            End Try
        End Using
    End Sub

    ' Lock date (issue 9's forms follow the program's rule): the factor change leaves services before the firm's
    ' "Sperren bis" alone for a user with status > 2, and changes them for the administrator.
    <Fact>
    Public Sub R04_LockDateBindsOnlyStatusAboveTwo()
        Q1Entry("Q1B", 41, #6/2/2021#, "Q1-Alpha", 195001, 4, "Q1 Sperre")
        Dim before = gSIEMISperrenBis, status = gStatus
        Using boxes As New MessageBoxes
            Try
                gSIEMISperrenBis = #6/5/2021#
                For Each st In {3, 1}
                    gStatus = st
                    Dim f = Q1MenuOpen(Of frmRapLstAnp)(session.Main.mnuRapporteLstAnp)
                    Try
                        Q1Type(f.cmbVonPro, "Q1-Alpha") : Q1Type(f.cmbBisPro, "Q1-Alpha")
                        Q1Type(f.cmbVonMit, "Q1B") : Q1Type(f.cmbBisMit, "Q1B")
                        Q1Type(f.dtpVonDat, #6/1/2021#) : Q1Type(f.dtpBisDat, #6/30/2021#)
                        Q1Type(f.txtFaktorAlt, 1) : Q1Type(f.txtFaktorNeu, 2, f.btnOK)
                        ProgramSession.Click(f.btnOK)
                    Finally
                        f.Close()
                    End Try
                    Assert.Equal(If(st = 3, 1.0, 2.0), CDbl(session.Scalar("SELECT LeistungenFaktor FROM mRapporte WHERE Kommentar = 'Q1 Sperre'")))
                Next
            Finally
                gSIEMISperrenBis = before : gStatus = status
            End Try
        End Using
    End Sub

    Private Shared Function Q1Pdf(name As String, seiten As Integer) As String
        Dim datei = Path.Combine(Path.GetTempPath(), name)
        Using d As New PdfSharp.Pdf.PdfDocument()
            For i = 1 To seiten : d.AddPage() : Next
            d.Save(datei)
        End Using
        Return datei
    End Function

    Private Shared ReadOnly Q1UserTemp As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Branevo AG", "IXRERA", "Temp")

    ' R-07 Anhang: "Anhang anzeigen" without an attachment says so; "Anhang einlesen" stores the chosen PDF under its
    ' name and opens it; "Anhang anzeigen" opens it from the user's Temp folder; a PDF appended to it (not replacing
    ' it) opens as the merged Pendenz_<id>.pdf, stored under that name.
    <Fact>
    Public Sub R07_AttachmentStoredAndReadBack()
        Q1Task("Q1A", "Q1 Pendenz Anhang", #7/31/2022#)
        Dim id = CInt(session.Scalar("SELECT PendenzenListeId FROM mPendenzenListe WHERE Kommentar = 'Q1 Pendenz Anhang'"))
        Dim pdf = Q1Pdf("q1-anhang-" & id & ".pdf", 1)
        Using boxes As New MessageBoxes With {.AnswerFor = Function(t) If(t.StartsWith("Soll dieser Anhang an"), DialogResult.Yes, DialogResult.No)}
            Dim f = Q1MenuOpen(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                Q1Type(f.cmbKurzzeichen, "Q1A")
                Q1SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz Anhang")
                ProgramSession.Click(f.btnAnhang)
                Assert.Equal("Kein Anhang zur Pendenz " & id & " vorhanden!", boxes.Texts.Last())
                FileDialogs.Answer(pdf)
                Assert.Equal({pdf}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                Assert.Equal(Path.GetFileName(pdf), AnhangDatenLesen(id, "P").Split(";"c)(0))
                Dim opened = ShellOpened(Sub() ProgramSession.Click(f.btnAnhang))
                Assert.Equal({Path.Combine(Q1UserTemp, Path.GetFileName(pdf))}, opened)
                Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(opened(0)))
                FileDialogs.Answer(Q1Pdf("q1-anhang2-" & id & ".pdf", 2))
                Assert.Equal({Path.Combine(Q1UserTemp, "Pendenz_" & id & ".pdf")}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                Assert.Equal("Pendenz_" & id & ".pdf", AnhangDatenLesen(id, "P").Split(";"c)(0))
                Using merged = PdfSharp.Pdf.IO.PdfReader.Open(Path.Combine(Q1UserTemp, "Pendenz_" & id & ".pdf"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    Assert.Equal(3, merged.PageCount)
                End Using
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Anhang: "Anhang einlesen" stores the chosen PDF as the selected service's attachment and opens it;
    ' "Anhang anzeigen" opens it from the user's Temp folder.
    <Fact>
    Public Sub R01_AttachmentReadInAndShown()
        Q1Entry("Q1A", 31, #4/6/2020#, "Q1-Alpha", 195001, 1, "Q1 Beleg")
        Dim pdf = Q1Pdf("q1-beleg-" & Guid.NewGuid().ToString("N") & ".pdf", 1)
        Using boxes As New MessageBoxes
            Dim f = Q1MenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                Q1Type(f.cmbKurzzeichen, "Q1A", f.uneRapNr)
                Q1Type(f.uneRapNr, 31, f.dtpRapDat)
                Q1SelectRow(Q1Field(Of Infragistics.Win.UltraWinGrid.UltraGrid)(f, "DataGridRapport"), "Q1 Beleg")
                FileDialogs.Answer(pdf)
                Assert.Equal({pdf}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                Assert.Equal({Path.Combine(Q1UserTemp, Path.GetFileName(pdf))}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhang)))
                Assert.Empty(boxes.Texts)
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
