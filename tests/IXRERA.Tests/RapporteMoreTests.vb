' Further jobs of the menu Rapporte (R-01 buttons, R-01a search and edit, R-07 task list buttons), run through
' the forms as the menus and buttons open them.
<Collection("Program")>
Public Class RapporteMoreTests
    Private ReadOnly session As ProgramSession
    ''' <summary>
    ''' xUnit builds a new instance of this class for every test, so this Shared flag is what keeps
    ''' the seeding to one run per process rather than one per test.
    ''' </summary>
    Private Shared seeded As Boolean

    Public Sub New(s As ProgramSession)
        session = s
        ' The flag is set only after Seed returns, so if seeding throws, the next test's
        ' constructor tries it again.
        If Not seeded Then Seed() : seeded = True
    End Sub

    ' Two employees (Q1A, Q1B), two projects (Q1-Alpha, Q1-Beta), two hour services (195001, 195002) and a task type.
    Private Sub Seed()
        ' This is a global switch, so it stays on for every later test in the same process,
        ' including the task-list tests below.
        gPendenzenverwaltung = True
        ' These grants let MenuChild open frmRapporteUebersicht and frmRapportePendenzenListe
        ' through their menu items, as a user would.
        session.GrantMenus("mnuRapporte", "mnuRapporteBearbeiten", "mnuRapportePendenzenliste")
        session.NewEmployee("Q1A") : session.NewEmployee("Q1B")
        session.NewProject("Q1-Alpha", "95001") : session.NewProject("Q1-Beta", "95002")
        session.NewService(195001, "Q1 Beratung") : session.NewService(195002, "Q1 Planung")
        ' The task type 'Q1 Frist' is what every NewTask call below names. Scalar is used here
        ' only to run the INSERT, with the date bound to @p0.
        session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, UpdatedBy, UpdatedDate) VALUES ('Q1 Frist', '0', 0, 0, 1, @p0)", #1/1/2018#)
    End Sub

    Private Shared Function FirstGrid(panel As Control) As Infragistics.Win.UltraWinGrid.UltraGrid
        ' OfType looks only at the panel's direct children, and First throws
        ' InvalidOperationException if the panel holds no grid.
        Return panel.Controls.OfType(Of Infragistics.Win.UltraWinGrid.UltraGrid)().First()
    End Function

    ' R-01a: Suchen finds the employee's entries; an invoiced one is refused for editing, the open one is edited in
    ' frmRapporteBearbeiten (a missing service refused first) and saved; Wählen shows its report in the window.
    <Fact>
    Public Sub R01a_SearchAndEditOpenService()
        ' Both entries sit in Q1A's report 11, and both comments start with "Q1 Such", so the one
        ' search below finds exactly these two.
        session.NewEntry("Q1A", 11, #2/3/2020#, "Q1-Alpha", 195001, 2, "Q1 Such offen")
        ' The extra "1" marks this entry as invoiced, which is why the change button refuses it
        ' further down.
        session.NewEntry("Q1A", 11, #2/4/2020#, "Q1-Alpha", 195001, 3, "Q1 Such fakturiert", "1")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            ' The overview form is opened through its menu item, as the program does, and the
            ' Finally block closes it again.
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ' The lambda drives frmRapporteSuchen once the click at the end of this Using
                ' block opens it. Everything inside runs while that dialog is open, and the click
                ' returns only after it closes.
                Using New ModalDialog(Of frmRapporteSuchen)(
                    Sub(s)
                        ProgramSession.TypeInto(s.cmbKurzzeichen, "Q1A")
                        ProgramSession.TypeInto(s.txtKommentar, "Q1 Such", s.btnSuchen)
                        ProgramSession.Click(s.btnSuchen)
                        ' The count is 2: the open and the invoiced entry, and no others.
                        Assert.Equal("2 Einträge gefunden", s.StatusBarPanel2.Text)
                        ProgramSession.SelectRow(FirstGrid(s.PanelSuche), "Q1 Such fakturiert")
                        ProgramSession.Click(s.btnChange)
                        ' StartsWith is used because the refusal text goes on after this phrase.
                        Assert.StartsWith("Nur offene Leistungen können mutiert werden", boxes.Texts.Last())
                        ProgramSession.SelectRow(FirstGrid(s.PanelSuche), "Q1 Such offen")
                        ' The inner dialog follows the same pattern: its lambda runs once the
                        ' btnChange click at the end of the block opens frmRapporteBearbeiten for
                        ' the selected open entry.
                        Using New ModalDialog(Of frmRapporteBearbeiten)(
                            Sub(b)
                                ProgramSession.TypeInto(b.uneAnzahl, 4.5, b.txtKommentar)
                                ' Clearing the service makes the next save fail its check before
                                ' anything is written.
                                ProgramSession.TypeInto(b.cmbLeistungscode, "", b.uneAnzahl)
                                ProgramSession.Click(b.btnSpeichern)
                                ' The refused save leaves the dialog open, so a service can be
                                ' chosen and the save repeated.
                                Assert.Equal("Bitte Leistung wählen!", boxes.Texts.Last())
                                ProgramSession.TypeInto(b.cmbLeistungscode, "195002 - Q1 Planung", b.txtKommentar)
                                ProgramSession.Click(b.btnSpeichern)
                            End Sub)
                            ProgramSession.Click(s.btnChange)
                        End Using
                        ProgramSession.SelectRow(FirstGrid(s.PanelSuche), "Q1 Such offen")
                        ' Wählen hands the selected entry back to the overview; its employee and
                        ' report number are checked at the end.
                        ProgramSession.Click(s.btnWahl)
                    End Sub)
                    ProgramSession.Click(f.btnSuchen)
                End Using
                Assert.Equal(2, boxes.Texts.Count) ' the refusals only
                ' Both edits landed on the same row: Anzahl is 4.5 and the service is now 195002,
                ' while the comment still finds it.
                Assert.Equal(4.5, CDbl(session.Scalar("SELECT Anzahl FROM mRapporte INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId WHERE Kommentar = 'Q1 Such offen' AND LeistungenCode = 195002")))
                Assert.Equal("Q1A", f.cmbKurzzeichen.Text)
                Assert.Equal(11, CInt(f.uneRapNr.Value))
            Finally
                ' The form is closed even when an assertion fails, so the next test does not find
                ' a leftover MDI child.
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Löschen / Kopieren: a service dated before the lock date is refused for a user with status > 2 and
    ' deleted for the administrator; a selected service is copied through frmRapporteAuswahlKopieren to the other
    ' employee's report, shifted by a day.
    <Fact>
    Public Sub R01_DeleteAndCopySelectedService()
        ' Both entries are in Q1B's report 21, so the grid starts with 2 rows. One entry is
        ' deleted and the other copied.
        session.NewEntry("Q1B", 21, #3/9/2020#, "Q1-Beta", 195001, 2, "Q1 Kopie")
        session.NewEntry("Q1B", 21, #3/9/2020#, "Q1-Beta", 195002, 1, "Q1 Löschen")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Dim grid = ProgramSession.FormField(Of Infragistics.Win.UltraWinGrid.UltraGrid)(f, "DataGridRapport")
            ' gStatus is shared global state, so it is saved here and put back both right after
            ' the refused delete and again in Finally.
            Dim status = gStatus
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 21, f.dtpRapDat)
                Assert.Equal(2, grid.Rows.Count)
                ProgramSession.SelectRow(grid, "Q1 Löschen")
                ' With status 3 the lock date applies to this user, and the delete is refused with
                ' the message asserted below.
                gStatus = 3
                ProgramSession.Click(f.btnDelete)
                ' The status is restored at once, so the second delete runs with the
                ' administrator's status and goes through.
                gStatus = status
                Assert.Equal("Rapportdatum ausserhalb des gültigen Zeitbereichs!", boxes.Texts.Last())
                ProgramSession.SelectRow(grid, "Q1 Löschen")
                ProgramSession.Click(f.btnDelete)
                Assert.StartsWith("Wollen Sie die Leistung mit der Rapport-ID", boxes.Texts.Last())
                ' The question was asked and the row is gone from the table, so the confirmation
                ' was accepted.
                Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE Kommentar = 'Q1 Löschen'")))
                ' The grid has reloaded: 2 rows minus the deleted one leaves 1.
                Assert.Equal(1, grid.Rows.Count)
                ProgramSession.SelectRow(grid, "Q1 Kopie")
                Using New ModalDialog(Of frmRapporteAuswahlKopieren)(
                    Sub(k)
                        ProgramSession.TypeInto(k.cmbNachMit, "Q1A", k.uneNachRapNr)
                        ProgramSession.TypeInto(k.uneNachRapNr, 22, k.uneTage)
                        ' The copy goes to Q1A's report 22 and is shifted by 1 day.
                        ProgramSession.TypeInto(k.uneTage, 1, k.btnOK)
                        ProgramSession.Click(k.btnOK)
                    End Sub)
                    ProgramSession.Click(f.btnCopy)
                End Using
                ' The copy carries the source's Anzahl of 2, gets report number 22 and is dated
                ' one day after the source entry.
                Assert.Equal(#3/10/2020#, CDate(session.Scalar("SELECT RapporteDatum FROM mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId WHERE Kommentar = 'Q1 Kopie' AND Kurzzeichen = 'Q1A' AND RapporteNummer = '22' AND Anzahl = 2")))
                ' There are 2 rows because the source entry stays next to its copy.
                Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE Kommentar = 'Q1 Kopie'")))
                ' The copy took the project from the selected row, so no project prompt came up.
                Assert.DoesNotContain("Bitte zuerst Projekt wählen!", boxes.Texts)
            Finally
                gStatus = status
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 Kopieren / Löschen / filter / Erledigt aufheben: a selected task is copied, the copy deleted (kept with
    ' Status 1) and the task then selected shown; the filter "open only" hides the done task, "all" shows it, and it is
    ' opened again; done two days ago with 7 days to keep, "open only" shows it.
    <Fact>
    Public Sub R07_CopyDeleteAndUndoDone()
        session.NewTask("Q1B", "Q1-Alpha", "Q1 Frist", "Q1 Pendenz offen", #5/31/2022#)
        ' The extra date is the done date; it is checked as cleared after Erledigt aufheben below.
        session.NewTask("Q1B", "Q1-Alpha", "Q1 Frist", "Q1 Pendenz erledigt", #4/30/2022#, #4/20/2022#)
        ' The where text is appended as-is to a COUNT over mPendenzenListe.
        Dim count = Function(where As String) CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenListe WHERE " & where))
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1B")
                ProgramSession.SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz offen")
                ProgramSession.Click(f.btnCopy1)
                ' The copy is a second row with the same comment, still open (Status '0').
                Assert.Equal(2, count("Kommentar = 'Q1 Pendenz offen' AND Status = '0'"))
                ProgramSession.SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz offen")
                ProgramSession.Click(f.btnDelete1)
                Assert.StartsWith("Wollen Sie die Pendenz mit der ID/PendenzArt", boxes.Texts.Last())
                ' Deleting keeps the row and sets its Status to '1'. Of the two open rows, exactly
                ' one now has it.
                Assert.Equal(1, count("Kommentar = 'Q1 Pendenz offen' AND Status = '1'"))
                ' After the delete, the comment box shows column 7 of whichever row is now
                ' selected.
                Assert.Equal(CStr(f.DataGridPendenzenMit.Selected.Rows(0).Cells(7).Value), f.txtKommentar.Text)
                ProgramSession.TypeInto(f.cmbWelchePendenzen, f.cmbWelchePendenzen.Items(1).DisplayText)
                ' With "open only" the grid shows 1 row: the original open task. The deleted copy
                ' and the done task are hidden.
                Assert.Equal(1, f.DataGridPendenzenMit.Rows.Count)
                ProgramSession.TypeInto(f.cmbWelchePendenzen, f.cmbWelchePendenzen.Items(0).DisplayText)
                ' With "all", the done task comes back, giving 2 rows; the deleted copy stays
                ' hidden.
                Assert.Equal(2, f.DataGridPendenzenMit.Rows.Count)
                ProgramSession.SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz erledigt")
                ProgramSession.Click(f.btnErledigtNein)
                ' Erledigt aufheben cleared the done date.
                Assert.Equal(1, count("Kommentar = 'Q1 Pendenz erledigt' AND DatumErledigt IS NULL"))
                session.Scalar("UPDATE mPendenzenListe SET DatumErledigt = @p0, AusblendenNachTage = 7 WHERE Kommentar = 'Q1 Pendenz erledigt'", Date.Today.AddDays(-2))
                ProgramSession.TypeInto(f.cmbWelchePendenzen, f.cmbWelchePendenzen.Items(1).DisplayText)
                ' The task was done 2 days ago and is kept 7 days, and 2 < 7, so "open only" still
                ' lists it: 2 rows.
                Assert.Equal(2, f.DataGridPendenzenMit.Rows.Count)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Textkonserven (frmTextKonsWahl): the window lists the templates of the chosen service, refuses OK
    ' without a row and puts the chosen template, with <Jahr> replaced, into the comment; Abbrechen then saves nothing.
    <Fact>
    Public Sub R01_TextSnippetIntoCommentThenCancel()
        ' The template is inserted only when missing, so reruns on the same database keep the
        ' listed count at 1.
        If CInt(session.Scalar("SELECT COUNT(*) FROM mTextkonserven WHERE Code = '195001Q'")) = 0 Then
            session.Scalar("INSERT INTO mTextkonserven (FirmaId, Code, Text, Anzahl, UpdatedBy, UpdatedDate) VALUES (1, '195001Q', 'Q1 Sitzung <Jahr>', 1, 1, @p0)", #1/1/2018#)
        End If
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1A", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 23, f.dtpRapDat)
                ProgramSession.TypeInto(f.dtpRapDat, #3/16/2020#, f.cmbProjekteCode)
                ProgramSession.TypeInto(f.cmbProjekteCode, "Q1-Alpha", f.cmbLeistungscode)
                ProgramSession.TypeInto(f.cmbLeistungscode, "195001 - Q1 Beratung", f.uneAnzahl)
                ' listed starts at -1, so the assertion of 1 fails if the dialog never opened.
                Dim listed = -1
                Using New ModalDialog(Of frmTextKonsWahl)(
                    Sub(t)
                        listed = t.DataGridTextKons.Rows.Count
                        ' The "zzz" filter leaves no row chosen, so OK is refused and the dialog
                        ' stays open.
                        ProgramSession.TypeInto(t.txtCode, "zzz")
                        ProgramSession.Click(t.btnOK)
                        Assert.Equal("Bitte zuerst eine Textkonserve wählen!", boxes.Texts.Last())
                        ProgramSession.TypeInto(t.txtCode, "195001")
                        ' Setting CurrentCell on the first row is what makes it the chosen
                        ' template.
                        t.DataGridTextKons.CurrentCell = t.DataGridTextKons.Rows(0).Cells(1)
                        ProgramSession.Click(t.btnOK)
                    End Sub)
                    ProgramSession.Click(f.btnTextKons)
                End Using
                Assert.Equal(1, listed)
                ' <Jahr> is filled in with the current year, not the year of the entry's date.
                Assert.Equal("Q1 Sitzung " & Today.Year, f.txtKommentar.Text)
                ProgramSession.Click(f.btnQuit)
                ' Abbrechen empties the comment and, as the count below shows, writes no row.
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
        session.NewEntry("Q1A", 26, #3/23/2020#, "Q1-Beta", 195002, 1.25, "Q1 Vorschau")
        ' Both entries belong to Q1A, one per project, so the preview can be checked to hold only
        ' the chosen project.
        session.NewEntry("Q1A", 26, #3/23/2020#, "Q1-Alpha", 195002, 1.25, "Q1 Vorschau Alpha")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ' The entry is being made for Q1B, yet Q1A's entries appear in the preview, so the
                ' preview goes by project.
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 27, f.dtpRapDat)
                ' DoEvents lets the queued messages from the menu click run before the next step.
                f.mnuProVorschau.PerformClick() : Application.DoEvents()
                Using New ModalDialog(Of frmProjekteSuchen)(
                    Sub(s)
                        ' The code start "Q1-Be" matches Q1-Beta only.
                        ProgramSession.TypeInto(s.txtProjekteCode, "Q1-Be")
                        ProgramSession.Click(s.btnWahl)
                    End Sub)
                    ProgramSession.Click(f.btnProSuchen)
                End Using
                Assert.Equal("Q1-Beta", f.cmbProjekteCode.Text)
                ' Moving focus to the service field leaves the project field, which opens the
                ' preview.
                f.cmbLeistungscode.Focus() : Application.DoEvents()
                ' Single fails if there is no preview window or more than one.
                Dim preview = session.Main.MdiChildren.OfType(Of frmRapporteUebersichtProjekt)().Single()
                Dim grid = ProgramSession.FormField(Of Infragistics.Win.UltraWinGrid.UltraGrid)(preview, "UltraGridRapporte")
                ProgramSession.SelectRow(grid, "Q1 Vorschau")
                ' SelectRow throws when no row matches, which shows that the Alpha entry is not
                ' listed.
                Assert.Throws(Of InvalidOperationException)(Sub() ProgramSession.SelectRow(grid, "Q1 Vorschau Alpha"))
            Finally
                ' The preview option is switched off only if it is on, so a later test does not
                ' inherit it.
                If f.mnuProVorschau.Checked Then f.mnuProVorschau.PerformClick() : Application.DoEvents()
                f.Close()
                ' The preview windows are closed from a list taken before closing starts.
                For Each p In session.Main.MdiChildren.OfType(Of frmRapporteUebersichtProjekt)().ToList() : p.Close() : Next
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' This is the per-user folder where the shown attachments are written, as the assertions below
    ''' expect.
    ''' </summary>
    Private Shared ReadOnly UserTemp As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Branevo AG", "IXRERA", "Temp")

    ' R-07 Anhang: "Anhang anzeigen" without an attachment says so; "Anhang einlesen" stores the chosen PDF under its
    ' name and opens it; "Anhang anzeigen" opens it from the user's Temp folder; a PDF appended to it (not replacing
    ' it) opens as the merged Pendenz_<id>.pdf, stored under that name; replacing it, with the file dialog cancelled,
    ' keeps it.
    <Fact>
    Public Sub R07_AttachmentStoredAndReadBack()
        session.NewTask("Q1A", "Q1-Alpha", "Q1 Frist", "Q1 Pendenz Anhang", #7/31/2022#)
        ' The task's id appears in the message text, in the test file names and in the merged
        ' Pendenz_<id>.pdf.
        Dim id = CInt(session.Scalar("SELECT PendenzenListeId FROM mPendenzenListe WHERE Kommentar = 'Q1 Pendenz Anhang'"))
        ' The second argument is the page count: 1 here and 2 for the second PDF, which is why the
        ' merged file has 3 pages.
        Dim pdf = ProgramSession.Pdf(Path.Combine(Path.GetTempPath(), "q1-anhang-" & id & ".pdf"), 1)
        ' Only the "append" question is answered Yes; every other box gets No.
        Using boxes As New MessageBoxes With {.AnswerFor = Function(t) If(t.StartsWith("Soll dieser Anhang an"), DialogResult.Yes, DialogResult.No)}
            Dim f = session.MenuChild(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1A")
                ProgramSession.SelectRow(f.DataGridPendenzenMit, "Q1 Pendenz Anhang")
                ProgramSession.Click(f.btnAnhang)
                Assert.Equal("Kein Anhang zur Pendenz " & id & " vorhanden!", boxes.Texts.Last())
                ' The next file dialog returns this path.
                FileDialogs.Answer(pdf)
                ' The first read-in opens the chosen file at its own path.
                Assert.Equal({pdf}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                ' The first semicolon-separated field of the stored data is the file name. "P"
                ' addresses a task, and "R" a service (used below).
                Assert.Equal(Path.GetFileName(pdf), AnhangDatenLesen(id, "P").Split(";"c)(0))
                Dim opened = ShellOpened(Sub() ProgramSession.Click(f.btnAnhang))
                Assert.Equal({Path.Combine(UserTemp, Path.GetFileName(pdf))}, opened)
                ' The file shown from Temp is byte for byte the stored PDF.
                Assert.Equal(File.ReadAllBytes(pdf), File.ReadAllBytes(opened(0)))
                FileDialogs.Answer(ProgramSession.Pdf(Path.Combine(Path.GetTempPath(), "q1-anhang2-" & id & ".pdf"), 2))
                ' Appending the 2-page PDF to the 1-page one gives the merged Pendenz_<id>.pdf,
                ' opened from Temp.
                Assert.Equal({Path.Combine(UserTemp, "Pendenz_" & id & ".pdf")}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                Assert.Equal("Pendenz_" & id & ".pdf", AnhangDatenLesen(id, "P").Split(";"c)(0))
                Using merged = PdfSharp.Pdf.IO.PdfReader.Open(Path.Combine(UserTemp, "Pendenz_" & id & ".pdf"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                    Assert.Equal(3, merged.PageCount)
                End Using
                ' Now the append question gets No and "Als Anhang" gets Yes, which takes the
                ' replace path.
                boxes.AnswerFor = Function(t) If(t.StartsWith("Als Anhang"), DialogResult.Yes, DialogResult.No)
                ' Nothing stands for a cancelled file dialog.
                FileDialogs.Answer(Nothing)
                ProgramSession.Click(f.btnAnhangNeu)
                ' After the cancel, the merged attachment is still stored under its name.
                Assert.Equal("Pendenz_" & id & ".pdf", AnhangDatenLesen(id, "P").Split(";"c)(0))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Anhang: "Anhang einlesen" stores the chosen PDF as the selected service's attachment and opens it;
    ' "Anhang anzeigen" opens it from the user's Temp folder.
    <Fact>
    Public Sub R01_AttachmentReadInAndShown()
        session.NewEntry("Q1A", 31, #4/6/2020#, "Q1-Alpha", 195001, 1, "Q1 Beleg")
        ' The GUID keeps runs from colliding on the file name in the temp folder.
        Dim pdf = ProgramSession.Pdf(Path.Combine(Path.GetTempPath(), "q1-beleg-" & Guid.NewGuid().ToString("N") & ".pdf"), 1)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1A", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 31, f.dtpRapDat)
                ProgramSession.SelectRow(ProgramSession.FormField(Of Infragistics.Win.UltraWinGrid.UltraGrid)(f, "DataGridRapport"), "Q1 Beleg")
                FileDialogs.Answer(pdf)
                Assert.Equal({pdf}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhangNeu)))
                Assert.Equal({Path.Combine(UserTemp, Path.GetFileName(pdf))}, ShellOpened(Sub() ProgramSession.Click(f.btnAnhang)))
                ' Reading in and showing raised no message box.
                Assert.Empty(boxes.Texts)
                ' Appending to it, then cancelling the file dialog, keeps the stored attachment.
                boxes.AnswerFor = Function(t) If(t.StartsWith("Soll dieser Anhang an"), DialogResult.Yes, DialogResult.No)
                FileDialogs.Answer(Nothing)
                ProgramSession.Click(f.btnAnhangNeu)
                ' The name read back is still the first PDF's, so the cancel changed nothing.
                Assert.Equal(Path.GetFileName(pdf), AnhangDatenLesen(CInt(session.Scalar("SELECT RapporteId FROM mRapporte WHERE Kommentar = 'Q1 Beleg'")), "R").Split(";"c)(0))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Projektinfo: with the project info on, choosing a project shows its open hours.
    <Fact>
    Public Sub R01_ProjectInfoShowsOpenHours()
        ' The new project's only entry is the one below, so its open hours are exactly 2.5.
        session.NewProject("Q1-Info", "95003")
        session.NewEntry("Q1B", 35, #4/14/2020#, "Q1-Info", 195001, 2.5, "Q1 Info")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 35, f.dtpRapDat)
                ' The info is switched on only if it is off, since each click toggles it.
                If Not f.mnuProInfoAusEin.Checked Then f.mnuProInfoAusEin.PerformClick() : Application.DoEvents()
                ProgramSession.TypeInto(f.cmbProjekteCode, "Q1-Info", f.cmbLeistungscode)
                ' The label is split on CRLF or LF, and Single requires exactly one line starting
                ' with "offene Std.:".
                Dim offen = f.lblProInfo.Text.Split({vbCrLf, vbLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith("offene Std.:"))
                ' The number after the tab is the entry's 2.5 hours.
                Assert.Equal(2.5, CDbl(offen.Split(vbTab(0))(1)))
                Assert.Empty(boxes.Texts)
            Finally
                If f.mnuProInfoAusEin.Checked Then f.mnuProInfoAusEin.PerformClick() : Application.DoEvents()
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Tageszeiten: a time in the third period alone is saved, clearing it is saved too, and a time that is
    ' no time is refused and not saved.
    <Fact>
    Public Sub R01_DayTimesSaved()
        ' This reads von3 for Q1B by employee alone, so it assumes that employee has a single
        ' mRapporteZeit row.
        Dim zeit = Function() session.Scalar("SELECT von3 FROM mRapporteZeit WHERE MitarbeiterId = (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = 'Q1B')")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "Q1B", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 36, f.dtpRapDat)
                ProgramSession.TypeInto(f.dtpRapDat, #4/15/2020#)
                ' Leaving the field is what saves the time.
                ProgramSession.TypeInto(f.txtZeit3v, "08:00") : ProgramSession.Leave(f.txtZeit3v)
                Assert.Equal("08:00", zeit())
                ProgramSession.TypeInto(f.txtZeit3v, "") : ProgramSession.Leave(f.txtZeit3v)
                ' A cleared field is stored as NULL.
                Assert.Equal(DBNull.Value, zeit())
                ProgramSession.TypeInto(f.txtZeit3v, "25:00") : ProgramSession.Leave(f.txtZeit3v)
                ' Only this one message was shown, so the two saves before raised none.
                Assert.Equal({"Bitte gültige Zeit erfassen!"}, boxes.Texts)
                ' The invalid "25:00" was not written, so the stored value is still the NULL from
                ' the cleared field.
                Assert.Equal(DBNull.Value, zeit())
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
