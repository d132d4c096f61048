''' <summary>Jobs ST-03 (Projekte), ST-09 (Benutzer) and the sub-dialogs of ST-04 (Leistungen), run through the forms as a user runs them.</summary>
<Collection("Program")>
Public Class StammdatenMoreTests
    ''' <summary>
    ''' Every test works through this one shared session, forms and database alike, so rows from
    ''' earlier tests remain; the tests make their keys unique with ProgramSession.Unique or random
    ''' codes so their inserts do not collide.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>A form's private control by its name (the user sees and uses it).</summary>
    Private Shared Function FindControl(f As Form, name As String) As Control
        ' Searching with True also looks inside nested containers such as tab pages and panels;
        ' First throws when no control has that name, so a renamed control fails the test at once.
        Return f.Controls.Find(name, True).First()
    End Function
    Private Shared Function FindButton(f As Form, name As String) As Button
        ' CType throws an InvalidCastException when the named control exists but is not a Button.
        Return CType(FindControl(f, name), Button)
    End Function

    ''' <summary>
    ''' The four sub-dialogs are driven in a fixed order, because boxes.Texts is compared as an
    ''' ordered sequence at the end.
    ''' </summary>
    <Fact>
    Public Sub ST04_SubDialogsWaehrungTextKonsMwstSaveAndRefuse()
        ' Message boxes shown while this is in scope are recorded in boxes.Texts in the order they
        ' appear, and the assertions compare against that order.
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmLeistungen)()
            ' DoEvents lets the tab change handlers run before any button on the detail page is
            ' clicked.
            f.TabControl1.SelectedIndex = 1 : Application.DoEvents()
            ' the seeded VAT code of the combo saved unchanged: taken without a message, and the service stays unchanged
            Using New ModalDialog(Of frmMWST)(Sub(d) ProgramSession.Click(d.btnSpeichern))
                ProgramSession.Click(f.btnMWST)
            End Using
            ' The ampersand in the caption marks the access key; the caption staying "&Neu" shows
            ' the form did not switch into an edit state.
            Assert.Equal("&Neu", f.btnNeu1.Text)
            ' Währung: the lead currency is loaded and changed; a new code of another currency is refused as duplicate
            Dim faktor = 1.25 + New Random().Next(100) * 0.25
            Using New ModalDialog(Of frmWaehrung)(Sub(d)
                                                      ' Saving with an empty code yields the first
                                                      ' expected message; only the second save, with CHF
                                                      ' and the factor, writes the row read back below.
                                                      d.txtCode.Text = ""
                                                      ProgramSession.Click(d.btnSpeichern)
                                                      d.txtCode.Text = "CHF" : d.uneFaktor.Value = faktor
                                                      ProgramSession.Click(d.btnSpeichern)
                                                  End Sub)
                ProgramSession.Click(f.btnWaehrung)
            End Using
            ' All data in these tests belongs to FirmaId 1, so the currency row is looked up under
            ' that firm.
            Assert.Equal(faktor, CDbl(session.Scalar("SELECT Faktor FROM mWaehrung WHERE Code='CHF' AND FirmaId=1")))
            ' Textkonserve of the service code: new, then checks
            Dim code = 100000 + New Random().Next(800000)
            f.txtCode.Value = code
            Using New ModalDialog(Of frmTextKons)(Sub(d)
                                                      ' An empty text is refused with the second expected
                                                      ' message, and then the text is saved under the
                                                      ' service code typed above.
                                                      d.txtKommentar.Text = ""
                                                      ProgramSession.Click(d.btnSpeichern)
                                                      d.txtKommentar.Text = "Text " & code
                                                      ProgramSession.Click(d.btnSpeichern)
                                                  End Sub)
                ProgramSession.Click(f.btnTextKons)
            End Using
            ' The code is passed as a string because the Code column is compared with the text
            ' form of the number.
            Assert.Equal("Text " & code, session.Scalar("SELECT Text FROM mTextkonserven WHERE Code=@p0", CStr(code)))
            ' MWST code of the combo: wrong Inkl./Exkl. refused, then saved
            f.cmbMWST.SelectedIndex = 0
            ' The VAT code is the text before the first space of the combo entry, so an entry of
            ' "3 Normal" gives "3". The appended space only guards an empty combo text.
            Dim mwst = fncInteger(Split(f.cmbMWST.Text & " ", " ")(0)), bez = ProgramSession.Unique("MWST ")
            Using New ModalDialog(Of frmMWST)(Sub(d)
                                                  ' Three saves are made in order: "X" is refused for
                                                  ' Inkl./Exkl., then "I" with an empty description is
                                                  ' refused, and finally "I" with the unique
                                                  ' description is stored.
                                                  d.txtInklExkl.Text = "X"
                                                  ProgramSession.Click(d.btnSpeichern)
                                                  d.txtInklExkl.Text = "I" : d.txtBezeichnung.Text = ""
                                                  ProgramSession.Click(d.btnSpeichern)
                                                  d.txtBezeichnung.Text = bez
                                                  ProgramSession.Click(d.btnSpeichern)
                                              End Sub)
                ProgramSession.Click(f.btnMWST)
            End Using
            Assert.Equal(bez, session.Scalar("SELECT Bezeichnung FROM dMWST WHERE MWSTCode=@p0", mwst))
            ' There is one refusal per sub-dialog and none for the first frmMWST save, which
            ' confirms that saving the unchanged VAT code was silent.
            Assert.Equal({"Bitte Code für Währung erfassen!", "Bitte Bezeichnung oder Anzahl für Textkonserve erfassen!",
                          "Eingabe bei Inkl./Exkl. MWST nicht zugelassen!", "Bitte Bezeichnung für MWST Code erfassen!"}, boxes.Texts)
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST09_BenutzerNewWithHashedPasswordChecksAndDelete()
        Using boxes As New MessageBoxes
            ' The unique string is cut to its first five characters to serve as the employee's
            ' Kurzzeichen; Substring throws if it is shorter.
            Dim kurz = ProgramSession.Unique("B").Substring(0, 5), name = ProgramSession.Unique("user")
            ' The new employee is inserted directly so that the user form can choose it by its
            ' Kurzzeichen in cmbKurzz.
            session.Scalar("INSERT INTO mMitarbeiter (FirmaId, Kurzzeichen, Status) VALUES (1, @p0, '0')", kurz)
            ' two users whose names differ only where one has a _
            Dim mitUnterstrich = name & "_1"
            ' Both look-alike users are inserted with MitarbeiterId 1; later the test checks that
            ' choosing the underscore one loads exactly that user.
            For Each n In {mitUnterstrich, name & "x1"}
                session.Scalar("INSERT INTO mBenutzer (BenutzerName, FirmaId, MitarbeiterId, StatusId) VALUES (@p0, 1, 1, 1)", n)
            Next
            Dim f = session.ShowStammdaten(Of frmBenutzer)()
            ProgramSession.Click(f.btnNeu)
            ' FindStringExact returns -1 when no entry reads "Benutzer", which would leave the
            ' status combo without a selection.
            f.txtBenutzer.Text = name : f.cmbKurzz.Text = kurz : f.cmbStatus.SelectedIndex = f.cmbStatus.FindStringExact("Benutzer")
            ' There are three tries. The first is "geheim1" against the repeat "geheim2", which
            ' gives the mismatch message. The second is "abc" twice, only three characters, which
            ' gives the length message. The third is "geheim1" twice, which is saved.
            For Each pw In {"geheim2", "abc", "geheim1"}
                f.txtPasswort.Text = If(pw = "abc", pw, "geheim1") : f.txtPasswortW.Text = pw
                ProgramSession.Click(f.btnNeu1)
            Next
            ' stored as the login compares it (frmLogin: BitConverter.ToString of the hash of the typed password)
            Dim hash = BitConverter.ToString(New HashEncryption_Namespace.HashEncryption().Convert2ByteArray("geheim1"))
            Assert.Equal(hash, session.Scalar("SELECT Passwort FROM mBenutzer WHERE BenutzerName=@p0", name))
            ' the same name, then the same employee under another name: both refused
            ProgramSession.Click(f.btnNeu1)
            f.txtBenutzer.Text = name : f.cmbKurzz.Text = kurz : f.cmbStatus.SelectedIndex = f.cmbStatus.FindStringExact("Benutzer")
            f.txtPasswort.Text = "geheim1" : f.txtPasswortW.Text = "geheim1"
            ProgramSession.Click(f.btnNeu1)
            ' Only the name changes here, so the refusal now comes from the employee already
            ' having a user.
            f.txtBenutzer.Text = name & "X"
            ProgramSession.Click(f.btnNeu1)
            ProgramSession.Click(f.btnClose1)
            ' deleting from the list: the administrator is kept, the new user goes
            f.TabControl1.SelectedIndex = 0 : Application.DoEvents()
            Dim liste = ProgramSession.FormField(Of DataGridView)(f, "DataGridBenutzer")
            ' Cell 1 holds the user name. Moving CurrentCell onto the row makes the form fill its
            ' fields, which the next assertion checks. First throws if the row is missing.
            liste.CurrentCell = liste.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = mitUnterstrich).Cells(1)
            Assert.Equal(mitUnterstrich, f.txtBenutzer.Text)
            ' The two look-alike users are removed directly because only the admin and the new
            ' user are deleted through the form.
            session.Scalar("DELETE FROM mBenutzer WHERE BenutzerName IN (@p0, @p1)", mitUnterstrich, name & "x1")
            ' "admin" is tried first and refused; then the new user is deleted. The grid is
            ' fetched again on each pass so that the search uses the list as it stands after the
            ' previous click.
            For Each n In {"admin", name}
                Dim g = ProgramSession.FormField(Of DataGridView)(f, "DataGridBenutzer")
                g.CurrentCell = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = n).Cells(1)
                ProgramSession.Click(f.btnDel)
            Next
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mBenutzer WHERE BenutzerName=@p0", name))
            ' Confirmation questions beginning with "Soll " are filtered out, so only the refusals
            ' are compared, in order.
            Assert.Equal({"Passwort und Passwort wiederholen stimmen nicht überein!", "Passwort muss aus mindestens 5 Zeichen bestehen!",
                          "Benutzer bereits vorhanden!", "Mitarbeiter wird bereits für einen Benutzer verwendet!", "Der Administrator kann nicht gelöscht werden!"},
                         boxes.Texts.Where(Function(t) Not t.StartsWith("Soll ")))
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST09_ZugriffsrechteSavePerStatusAndDefault()
        ' the statuses the rights page writes (User1..User9 = StatusId 3..11, as btnDefault counts them) come with the database
        For i = 1 To 9
            ' The check is by name but the insert uses StatusId i + 2, so a rerun against the same
            ' database inserts nothing.
            If CInt(session.Scalar("SELECT COUNT(*) FROM mStatus WHERE StatusName=@p0", "User" & i)) = 0 Then session.Scalar("INSERT INTO mStatus (StatusId, StatusName, StatusFlag) VALUES (@p0, @p1, 1)", i + 2, "User" & i)
        Next
        ' The MenuId of mnuBenutzer identifies the row of the rights grid that the test edits and
        ' the rows of mStatusFunktion2 that it reads.
        Dim menuId = CInt(session.Scalar("SELECT MenuId FROM mMenu2 WHERE MenuName='mnuBenutzer'"))
        ' The flag is read as a string so that it compares against "0" and "1".
        Dim flag = Function(status As Integer) CStr(session.Scalar("SELECT StatusFlag FROM mStatusFunktion2 WHERE StatusId=@p0 AND MenuId=@p1", status, menuId))
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmBenutzer)()
            ProgramSession.ClickTab(f.TabControl1, 2)
            ' Column 0 of the rights grid holds the MenuId.
            Dim row = f.DataGridStatus.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = menuId)
            ' User1 loses, User2 gets the Benutzer menu
            row.Cells(5).Value = False : row.Cells(6).Value = True
            f.DataGridStatus.CurrentCell = row.Cells(6)
            ProgramSession.Click(f.btnSave2)
            Assert.Equal({"0", "1"}, {flag(3), flag(4)})
            ' Default: only the highest user level (User1) keeps it
            ProgramSession.Click(f.btnDefault)
            Assert.Equal({"1", "0"}, {flag(3), flag(4)})
            ' The grid is reread at the same row index to show that it reflects the reset as well.
            Assert.False(CBool(f.DataGridStatus.Rows(row.Index).Cells(6).Value))
            Assert.Equal({"Sollen alle Einstellungen auf die Defaultwerte zurückgesetzt werden?"}, boxes.Texts)
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST03_ProjektNewChecksSpecialCharsChangePrintAndDelete()
        ' A hyphen is inserted after the third character, so "Pro123" becomes "Pro-123". The slash
        ' typed later must end up as this hyphen, because the project is then found under the
        ' hyphenated code.
        Dim key = ProgramSession.Unique("PA"), code = ProgramSession.Unique("Pro").Insert(3, "-")
        session.NewAddress(key)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmProjekte)()
            ' Saving an empty entry gives "Bitte Bezeichnung erfassen!". Saving the slashed code
            ' without an address gives the special-character notice and then "Bitte Adresse
            ' wählen!". Only after an address is picked does the third save succeed.
            ProgramSession.Click(FindButton(f, "btnNeu"))
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            FindControl(f, "txtProCode").Text = code.Replace("-", "/")
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            ProgramSession.PickAddress(FindButton(f, "btnAdresse"), key)
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekte WHERE ProjekteCode=@p0", code))
            ' Saving again after a change updates the same row, which is read back by code.
            FindControl(f, "txtBemerkung1").Text = "geaendert"
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Assert.Equal("geaendert", session.Scalar("SELECT Bemerkungen1 FROM mProjekte WHERE ProjekteCode=@p0", code))
            ' Printing opens frmAusRapPro1 as an MDI child with the from and to project both set
            ' to the upper-case code; Single fails if there is not exactly one such window.
            ProgramSession.Click(FindButton(f, "btnDrucken"))
            Dim druck = session.Main.MdiChildren.OfType(Of frmAusRapPro1)().Single()
            Assert.Equal({code.ToUpper(), code.ToUpper()}, {druck.cmbVonPro.Text, druck.cmbBisPro.Text})
            druck.Close()
            ' The deletion confirmation starts with "Soll " and is filtered out in the assertion
            ' below.
            ProgramSession.Click(FindButton(f, "btnDelete1"))
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mProjekte WHERE ProjekteCode=@p0", code))
            Assert.Equal({"Bitte Bezeichnung erfassen!", "Die Sonderzeichen (''/\;:<>*) wurden aus dem Projekt-Code entfernt!", "Bitte Adresse wählen!"},
                         boxes.Texts.Where(Function(t) Not t.StartsWith("Soll ")))
            ' a filter that leaves the list empty: delete, first and last find no project
            Dim tc = CType(FindControl(f, "TabControl1"), TabControl)
            ProgramSession.ClickTab(tc, 0)
            ' Filtering by the just-deleted code leaves the list empty. The test then expects the
            ' delete refusal, and First and Last must not throw.
            FindControl(f, "txtProjektCode").Text = code
            ProgramSession.Click(FindButton(f, "btnDel"))
            Assert.Equal("Bitte zuerst ein Projekt wählen!", boxes.Texts.Last())
            ProgramSession.ClickTab(tc, 1)
            ProgramSession.Click(FindButton(f, "btnFirst1")) : ProgramSession.Click(FindButton(f, "btnLast1"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST03_ProjektClosedWhileInEntryStaysOpenWhenItsSaveFails()
        Dim key = ProgramSession.Unique("PC"), code = ProgramSession.Unique("Prc")
        session.NewAddress(key)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmProjekte)()
            ProgramSession.Click(FindButton(f, "btnNeu"))
            FindControl(f, "txtProCode").Text = code
            ' Closed with "Änderungen speichern?" answered Yes: without an address the save fails and the form stays
            f.Close() : Application.DoEvents()
            Assert.False(f.IsDisposed)
            Assert.Equal({"Änderungen speichern?", "Bitte Adresse wählen!"}, boxes.Texts)
            ProgramSession.PickAddress(FindButton(f, "btnAdresse"), key)
            ' With an address now set, the save triggered by closing succeeds and the form is
            ' disposed; the assertion right after this step shows that no further message was
            ' compared.
            f.Close() : Application.DoEvents()
            Assert.True(f.IsDisposed)
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekte WHERE ProjekteCode=@p0", code))
        End Using
    End Sub

    <Fact>
    Public Sub ST03_ProjektGruppeLeistungenMitarbeiterChosenAndSaved()
        ' The service with the unique name lst is inserted directly so that the services picker
        ' can find it by that name.
        Dim key = ProgramSession.Unique("PG"), code = ProgramSession.Unique("Prg"), grp = "Q", lst = ProgramSession.Unique("Lst")
        session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Gesperrt) VALUES (1, @p0, @p1, '0')", 100000 + New Random().Next(800000), lst)
        session.NewAddress(key)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmProjekte)()
            ' a project group through the group tab's Neu (position out of range refused first)
            Dim tc = CType(FindControl(f, "TabControl1"), TabControl)
            tc.SelectedIndex = 2 : Application.DoEvents()
            Using New ModalDialog(Of frmProjekteGruppen)(Sub(d)
                                                             ' Position 41 is refused because it lies outside 1
                                                             ' to 40; 40 is accepted and the group is stored
                                                             ' under the code "40Q", position first.
                                                             d.txtStelle.Text = "41" : d.txtCode.Text = grp : d.txtBeschreibung.Text = "Gruppe " & grp
                                                             ProgramSession.Click(d.btnSpeichern)
                                                             d.txtStelle.Text = "40"
                                                             ProgramSession.Click(d.btnSpeichern)
                                                         End Sub)
                ProgramSession.Click(FindButton(f, "btnNeu2"))
            End Using
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekteGruppen WHERE Code=@p0", "40" & grp))
            ' a project with that group, one specific service and one employee, each picked in its dialog
            tc.SelectedIndex = 0 : Application.DoEvents()
            ProgramSession.Click(FindButton(f, "btnNeu"))
            FindControl(f, "txtProCode").Text = code
            ProgramSession.PickAddress(FindButton(f, "btnAdresse"), key)
            Dim picked As New List(Of String)
            ' The lambda selects the first list entry containing the match and records it, then
            ' moves it to the chosen side and confirms. If nothing matches, FindIndex gives -1 and
            ' nothing is selected.
            Dim pick = Sub(all As ListBox, selOne As Button, ok As Button, match As String)
                           all.SelectedIndex = all.Items.Cast(Of Object).ToList().FindIndex(Function(i) CStr(i).Contains(match))
                           picked.Add(CStr(all.SelectedItem))
                           ProgramSession.Click(selOne) : ProgramSession.Click(ok)
                       End Sub
            Using New ModalDialog(Of frmProjektGruppen)(Sub(d) pick(d.lbAll, d.btnSelOne, d.btnOK, grp))
                ProgramSession.Click(FindButton(f, "btnProGru"))
            End Using
            Using New ModalDialog(Of frmProjektLeistungen)(Sub(d) pick(d.lbAll, d.btnSelOne, d.btnOK, lst))
                ProgramSession.Click(FindButton(f, "btnLeistungen"))
            End Using
            ' The employee picked is the first entry whose text contains "ADM".
            Using New ModalDialog(Of frmProjektMitarbeiter)(Sub(d) pick(d.lbAll, d.btnSelOne, d.btnOK, "ADM"))
                ProgramSession.Click(FindButton(f, "btnMitarbeiter"))
            End Using
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Dim id = CInt(session.Scalar("SELECT ProjekteId FROM mProjekte WHERE ProjekteCode=@p0", code))
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekteLeistungen WHERE ProjekteId=@p0", id))
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekteMitarbeiter WHERE ProjekteId=@p0", id))
            ' The project's group string carries the group code at the group's position, so Mid(s,
            ' 40, 1) reads "Q" for position 40.
            Assert.Equal(grp, Mid(CStr(session.Scalar("SELECT ProjekteGruppen FROM mProjekte WHERE ProjekteId=@p0", id)), 40, 1))
            ' Neu after it: the group picker starts with none chosen
            Dim vorgewaehlt = -1
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Using New ModalDialog(Of frmProjektGruppen)(Sub(d) vorgewaehlt = d.lbSelected.Items.Count)
                ProgramSession.Click(FindButton(f, "btnProGru"))
            End Using
            ProgramSession.Click(FindButton(f, "btnClose1"))
            Assert.Equal(0, vorgewaehlt)
            Assert.Equal({"Stelle muss zwischen 1 und 40 liegen!"}, boxes.Texts)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST04_LeistungsgruppeWithServicesAndChecks()
        ' nachAbbrechen collects the description shown after Abbrechen on each pass; only the
        ' first pass is checked.
        Dim name = ProgramSession.Unique("LG "), lst = ProgramSession.Unique("Lst"), nachAbbrechen As New List(Of String)
        session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Gesperrt) VALUES (1, @p0, @p1, '0')", 100000 + New Random().Next(800000), lst)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmLeistungen)()
            f.TabControl1.SelectedIndex = 1 : Application.DoEvents()
            ' The same name is used twice, so the second pass meets the duplicate checks.
            For Each n In {name, name}
                ' The group combo is cleared so that the dialog opens for a new group rather than
                ' an existing one.
                f.cmbLstGruppe.Text = ""
                ' This dialog is opened from inside the group dialog by btnLeistungen, so its
                ' ModalDialog must already be in scope when the group dialog runs.
                Using New ModalDialog(Of frmLeistungenGruppenLeistungenLesen)(Sub(d)
                                                                                   d.lbAll.SelectedIndex = d.lbAll.Items.Cast(Of Object).ToList().FindIndex(Function(i) CStr(i).Contains(lst))
                                                                                   ProgramSession.Click(d.btnSelOne) : ProgramSession.Click(d.btnOK)
                                                                               End Sub)
                Using New ModalDialog(Of frmLeistungenGruppen)(Sub(d)
                                                                   ' On the first pass, blank is refused, the name is
                                                                   ' saved, the service is linked and the group is
                                                                   ' saved. On the second pass, blank is refused, the
                                                                   ' name is refused as a duplicate, btnLeistungen is
                                                                   ' refused as unsaved, and the save is refused as a
                                                                   ' duplicate. These are the five expected messages,
                                                                   ' in order.
                                                                   d.txtBezeichnung.Text = "  "
                                                                   ProgramSession.Click(d.btnSpeichern)
                                                                   d.txtBezeichnung.Text = n
                                                                   ProgramSession.Click(d.btnSpeichern)
                                                                   ProgramSession.Click(d.btnLeistungen)
                                                                   ProgramSession.Click(d.btnSpeichern)
                                                                   ' the name changed again and Abbrechen: the saved name comes back
                                                                   d.txtBezeichnung.Text = n & "x" : ProgramSession.Click(d.btnQuit)
                                                                   nachAbbrechen.Add(d.txtBezeichnung.Text)
                                                               End Sub)
                    ProgramSession.Click(f.btnLstGruppen)
                End Using
                End Using
            Next
            ' Exactly one link between this group name and this service shows that the second pass
            ' added nothing.
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mLeistungenGruppenLeistungen gl JOIN mLeistungenGruppen g ON g.LeistungenGruppenId=gl.LeistungenGruppenId JOIN mLeistungen l ON l.LeistungenId=gl.LeistungenId WHERE g.Bezeichnung=@p0 AND l.Bezeichnung=@p1", name, lst))
            Assert.Equal({"Bitte zuerst Bezeichnung erfassen!", "Bitte zuerst Bezeichnung erfassen!", "Bezeichnung bereits vorhanden!", "Bitte zuerst die Leistungsgruppe speichern!", "Bezeichnung bereits vorhanden!"}, boxes.Texts)
            Assert.Equal(name, nachAbbrechen(0))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST03_ProjektNummerUndSageNummernFuerProjektUndAdresse()
        ' Sage 50 (the stand-in's store): no client at first, then one with a PK, accounts and an address
        Dim wurzel = Path.Combine(session.DataFolder, "r4sage"), mandant = Path.Combine(wurzel, "R4Mandant")
        ' Sage lookups are directed to wurzel; the client folder is not created yet, so the first
        ' lookup fails with "Sage Mandant konnte nicht geöffnet werden!".
        Environment.SetEnvironmentVariable("IXRERA_SAGE50", wurzel)
        ' The client path ends in R4Mandant, the folder name later created under wurzel.
        session.Scalar("UPDATE mFirma2012 SET MandantBuchhaltung = 'C:\Sage\R4Mandant' WHERE FirmaId = 1")
        ' The result is DBNull when the firm has no project numbers.
        Dim maxNr = session.Scalar("SELECT MAX(CAST(ProjekteNummer AS int)) FROM mProjekte WHERE FirmaId = 1")
        ' The global is set only while the form opens and is reset right after, so other tests
        ' that share it see False.
        gProjektNrAktiv = True ' the firm works with project numbers
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmProjekte)()
            gProjektNrAktiv = False
            ProgramSession.Click(FindButton(f, "btnNeu"))
            ProgramSession.Click(FindButton(f, "btnProNr"))
            ' The expected number is the larger of the highest number (or 0) and 1, plus 1. With
            ' no numbers it is 2; with a highest of 7 it is 8.
            Dim nr = CStr(Math.Max(If(IsDBNull(maxNr), 0, CInt(maxNr)), 1) + 1)
            Assert.Equal(nr, FindControl(f, "txtProNr").Text)
            ' The values are typed with leading zeros; after the lookup they read "10042" and
            ' "1105", the entries written to PK.txt and Konten.txt.
            FindControl(f, "txtPersKonto").Text = "010042" : FindControl(f, "txtFibu").Text = "01105"
            ProgramSession.Click(FindButton(f, "KnopfSesamPK"))
            Directory.CreateDirectory(mandant)
            ' Each line holds key=value pairs, with fields of one record separated by a tab.
            File.WriteAllLines(Path.Combine(mandant, "Konten.txt"), {"KontoNr=1100", "KontoNr=1105"})
            File.WriteAllLines(Path.Combine(mandant, "PK.txt"), {"PkNr=10042" & vbTab & "KontoNr=1105"})
            File.WriteAllLines(Path.Combine(mandant, "Adressen.txt"), {"ID=77" & vbTab & "Firma=R4 AG"})
            ProgramSession.Click(FindButton(f, "KnopfSesamPK"))
            ProgramSession.Click(FindButton(f, "KnopfSesamFibu"))
            Assert.Equal({"10042", "1105"}, {FindControl(f, "txtPersKonto").Text, FindControl(f, "txtFibu").Text})
            ' The overwrite question from the second btnProNr click is answered No.
            boxes.Answer = DialogResult.No
            ProgramSession.Click(FindButton(f, "btnProNr"))
            f.Close()
            Dim a = session.ShowChild(Of frmAdressen)()
            ProgramSession.Click(a.UltraButton3)
            ' "077" is looked up and comes back as "77", the ID in Adressen.txt.
            a.txtFAdressId.Text = "077"
            ProgramSession.Click(a.KnopfSesamAdr)
            Assert.Equal("77", a.txtFAdressId.Text)
            ' TAF numbers the addresses itself: after 9 and 10 comes 11
            session.NewAddress(ProgramSession.Unique("TAF"))
            ' The oldest address gets '9' and the others '10'. As text "9" sorts after "10", so
            ' getting 11 shows that the next number is taken numerically.
            session.Scalar("UPDATE mAdressen SET FAdressenId = CASE WHEN AdressenId = (SELECT MIN(AdressenId) FROM mAdressen WHERE FirmaId = 1) THEN '9' ELSE '10' END WHERE FirmaId = 1")
            mySchnittstelle = "TAF"
            ProgramSession.Click(a.KnopfSesamAdr)
            ' The global interface setting is restored at once so that later code sees it empty
            ' again.
            mySchnittstelle = ""
            Assert.Equal("11", a.txtFAdressId.Text)
            a.Close()
            ' Only the first two messages are compared.
            Assert.Equal({"Sage Mandant konnte nicht geöffnet werden!", "Wollen Sie die Projekt-Nr. '" & nr & "' wirklich überschreiben?"}, boxes.Texts.Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub ST03_SperrenUndLoeschenMitLeistungenAbgelehntSonstMitAdresseGesperrtUndEntsperrt()
        Dim key = ProgramSession.Unique("PS"), code = ProgramSession.Unique("Prs")
        session.NewAddress(key)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmProjekte)()
            ProgramSession.Click(FindButton(f, "btnNeu"))
            FindControl(f, "txtProCode").Text = code
            ProgramSession.PickAddress(FindButton(f, "btnAdresse"), key)
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Dim id = CInt(session.Scalar("SELECT ProjekteId FROM mProjekte WHERE ProjekteCode=@p0", code))
            ' A report for the project with FakturenArt '0' gives it a service that is still open.
            session.Scalar("INSERT INTO mRapporte (MitarbeiterId, ProjekteId, RapporteDatum, RapporteNummer, Anzahl, FakturenArt, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, '1', 2, '0', 1, @p1)", id, Date.Today)
            Dim gesperrt = CType(FindControl(f, "cbProjektGesperrt"), Infragistics.Win.UltraWinEditors.UltraCheckEditor)
            ' The project and address Gesperrt flags are joined, so "00" means neither is locked
            ' and "11" means both are.
            Dim sperre = Function() CStr(session.Scalar("SELECT p.Gesperrt + a.Gesperrt FROM mProjekte p JOIN mAdressen a ON a.AdressenId = p.AdressenId WHERE p.ProjekteId=@p0", id))
            ' open services: the lock is refused and the box cleared
            gesperrt.Checked = True
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Assert.False(gesperrt.Checked)
            Assert.Equal("00", sperre())
            ' all invoiced: project and, on request, its address are locked, then unlocked again
            session.Scalar("UPDATE mRapporte SET FakturenArt='1' WHERE ProjekteId=@p0", id)
            ' With every report invoiced the lock is accepted; the address question is answered by
            ' the MessageBoxes default, and both rows become locked.
            gesperrt.Checked = True
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Assert.Equal("11", sperre())
            ' the overview lists the locked project while "gesperrte Projekte anzeigen" is checked, at each click of it
            Dim grid = ProgramSession.FormField(Of Infragistics.Win.UltraWinGrid.UltraGrid)(f, "DataGridProjekte")
            For Each anzeigen In {True, False}
                CType(FindControl(f, "cbMitGesp"), Infragistics.Win.UltraWinEditors.UltraCheckEditor).Checked = anzeigen
                ' Cell 1 holds the code, and the comparison ignores case.
                Assert.Equal(anzeigen, Enumerable.Range(0, grid.DisplayLayout.Rows.Count).Any(Function(i) String.Equals(CStr(grid.DisplayLayout.Rows(i).Cells(1).Value), code, StringComparison.OrdinalIgnoreCase)))
            Next
            gesperrt.Checked = False
            ProgramSession.Click(FindButton(f, "btnNeu1"))
            Assert.Equal("00", sperre())
            ' with its services the project is not deleted
            ProgramSession.Click(FindButton(f, "btnDelete1"))
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mProjekte WHERE ProjekteId=@p0", id))
            Assert.Equal({code & " hat noch offene Leistungen und kann nicht gesperrt werden!", "Soll die Adresse '" & key & "' auch gesperrt werden?", "Soll die Adresse '" & key & "' auch entsperrt werden?",
                          "Soll '" & code & "' definitiv gelöscht werden?", "Projekt wird in den Rapporten noch verwendet und kann nicht gelöscht werden!"}, boxes.Texts)
            f.Close()
        End Using
    End Sub
End Class
