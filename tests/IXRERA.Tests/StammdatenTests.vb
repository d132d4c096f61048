''' <summary>Jobs of the Stammdaten menu (ST-02..ST-10), run through the forms as a user runs them.</summary>
<Collection("Program")>
Public Class StammdatenTests
    ''' <summary>
    ''' The one ProgramSession that xUnit hands to every test of the "Program" collection, so all
    ''' tests here drive the same running program and database and see each other's rows; that is
    ''' why every name is made by Unique and why counts are filtered by those names.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>
    ''' Clicking btnNeu switches to a blank entry, and btnNeu1 then saves it. Right after a save,
    ''' btnNeu1 starts the next blank entry, which is why the loop clicks it once before typing b.
    ''' Every message box text is caught in boxes.
    ''' </summary>
    <Fact>
    Public Sub ST05_AbteilungenNewChangeDeleteAndDuplicateRefused()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAbteilungen)()
            ' Two fresh department names, so the IN query at the count counts only rows this test
            ' made, whatever earlier runs left behind.
            Dim a = ProgramSession.Unique("A"), b = ProgramSession.Unique("B")
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtAbteilungName.Text = n : f.txtKommentar.Text = "K " & n
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM mAbteilung WHERE AbteilungName IN (@p0,@p1)", a, b))
            ' Record b is still shown after its save, so this edit and the next btnNeu1 are
            ' expected to change b's comment rather than add a row.
            f.txtKommentar.Text = "geaendert"
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("geaendert", session.Scalar("SELECT Kommentar FROM mAbteilung WHERE AbteilungName=@p0", b))
            ' This btnNeu1 opens a blank entry; saving it under a's name must be refused with the
            ' duplicate message, and btnClose1 then leaves that entry unsaved.
            ProgramSession.Click(f.btnNeu1)
            f.txtAbteilungName.Text = a
            ProgramSession.Click(f.btnNeu1)
            Assert.Contains("Abteilung bereits vorhanden!", boxes.Texts)
            ProgramSession.Click(f.btnClose1)
            ' The name is set back to b before deleting, and the count after it expects b's row
            ' gone.
            f.txtAbteilungName.Text = b
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mAbteilung WHERE AbteilungName=@p0", b))
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST05_AbteilungClosedWhileInEntryStaysOpenWhenItsSaveFails()
        ' Name a is inserted straight into the table, so a save under a on the form must clash
        ' with an existing row.
        Dim a = ProgramSession.Unique("A"), b = ProgramSession.Unique("B")
        session.Scalar("INSERT INTO mAbteilung (FirmaId, AbteilungName, Kommentar) VALUES (1, @p0, '')", a)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAbteilungen)()
            ProgramSession.Click(f.btnNeu)
            f.txtAbteilungName.Text = a
            ' Closed with "Änderungen der Abteilung speichern?" answered Yes: the name is taken, the save fails and the form stays
            f.Close() : Application.DoEvents()
            Assert.False(f.IsDisposed)
            ' The exact sequence is asserted: first the save prompt, then the refusal, and nothing
            ' else.
            Assert.Equal({"Änderungen der Abteilung speichern?", "Abteilung bereits vorhanden!"}, boxes.Texts)
            ' With a free name the same Yes-answered close saves and disposes the form, and b must
            ' then exist exactly once.
            f.txtAbteilungName.Text = b
            f.Close() : Application.DoEvents()
            Assert.True(f.IsDisposed)
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mAbteilung WHERE AbteilungName=@p0", b))
        End Using
    End Sub
    ' ST-05 change under a client culture whose dates the server reads otherwise (month first, AM/PM): the change date goes as a value.
    <Fact>
    Public Sub ST05_AbteilungChangeSavesUnderAnotherDateCulture()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAbteilungen)()
            Dim a = ProgramSession.Unique("A")
            ' Finally closes the form even when an assert fails, so the next test does not find it
            ' still open.
            Try
                ProgramSession.Click(f.btnNeu)
                f.txtAbteilungName.Text = a : f.txtKommentar.Text = "K " & a
                ProgramSession.Click(f.btnNeu1)
                f.txtKommentar.Text = "geaendert"
                ' Only the change save runs under en-US. An empty boxes list means the save raised
                ' no error message, and the comment must be stored.
                ProgramSession.UnderCulture("en-US", Sub() ProgramSession.Click(f.btnNeu1))
                Assert.Empty(boxes.Texts)
                Assert.Equal("geaendert", session.Scalar("SELECT Kommentar FROM mAbteilung WHERE AbteilungName=@p0", a))
            Finally
                f.Close()
            End Try
        End Using
    End Sub
    <Fact>
    Public Sub ST07_OrteNewChangeDeleteAndDuplicateRefused()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmOrte)()
            ' Both names start with "Ort", so Substring(3, 3) takes three characters right after
            ' that prefix. Prefixed with "9" they give a four-character PLZ, which keeps each
            ' PLZ/Ort pair in a run its own.
            Dim a = ProgramSession.Unique("Ort"), b = ProgramSession.Unique("Ort")
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtPLZ.Text = "9" & n.Substring(3, 3) : f.txtOrt.Text = n : f.txtLand.Text = "CH"
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM dPost WHERE Ort IN (@p0,@p1)", a, b))
            f.txtKanton.Text = "SG"
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("SG", session.Scalar("SELECT Kanton FROM dPost WHERE Ort=@p0", b))
            ProgramSession.Click(f.btnNeu1)
            ' Typing a's PLZ and Ort into a blank entry must be refused as a duplicate pair.
            ' Clearing the PLZ and saving again must then be refused for the missing PLZ.
            f.txtPLZ.Text = "9" & a.Substring(3, 3) : f.txtOrt.Text = a
            ProgramSession.Click(f.btnNeu1)
            f.txtPLZ.Text = ""
            ProgramSession.Click(f.btnNeu1)
            ' An exact match here also proves that the saves and the Kanton change before it
            ' raised no message.
            Assert.Equal({"PLZ/Ort bereits vorhanden!", "Bitte PLZ erfassen!"}, boxes.Texts)
            ProgramSession.Click(f.btnClose1)
            ' PLZ and Ort are set back to b's values before the delete, and b's row is expected to
            ' go.
            f.txtPLZ.Text = "9" & b.Substring(3, 3) : f.txtOrt.Text = b
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM dPost WHERE Ort=@p0", b))
            ' a place typed on the blank detail page of an empty list is saved as a new one
            Dim c = ProgramSession.Unique("Ort")
            ' The search for a name not yet saved leaves the list empty. Clicking the second tab
            ' then shows a blank detail page, and btnNeu1 on it must insert c as a new place.
            f.txtSucheOrt.Text = c : ProgramSession.ClickTab(f.TabControl1, 1)
            f.txtPLZ.Text = "9" & c.Substring(3, 3) : f.txtOrt.Text = c
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM dPost WHERE Ort=@p0", c))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST08_LaenderNewChangeDeleteAndDuplicateRefused()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmLaender)()
            ' Two three-character codes cut from unique strings serve as country codes; the
            ' language stays "Deutsch" throughout.
            Dim a = ProgramSession.Unique("").Substring(0, 3), b = ProgramSession.Unique("").Substring(0, 3)
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtCode.Text = n : f.cmbSprache.Text = "Deutsch" : f.txtName.Text = "Land " & n
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM dLand WHERE code IN (@p0,@p1)", a, b))
            f.txtName.Text = "Neuland"
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("Neuland", session.Scalar("SELECT name FROM dLand WHERE code=@p0", b))
            ProgramSession.Click(f.btnNeu1)
            ' Code a with the same language "Deutsch" must be refused as a duplicate; the refusal
            ' names the language, so the check covers code and language together. Clearing the
            ' name afterwards must be refused for the missing name.
            f.txtCode.Text = a : f.cmbSprache.Text = "Deutsch" : f.txtName.Text = "x"
            ProgramSession.Click(f.btnNeu1)
            f.txtName.Text = ""
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal({"Land in der gewählten Sprache bereits vorhanden!", "Bitte Name erfassen!"}, boxes.Texts)
            ProgramSession.Click(f.btnClose1)
            ' All three fields are set back to b's values before the delete.
            f.txtCode.Text = b : f.cmbSprache.Text = "Deutsch" : f.txtName.Text = "Neuland"
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM dLand WHERE code=@p0", b))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST10_PendenzartenNewChangeDeleteAndDuplicateRefused()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmPendenzArten)()
            ' Both kinds start with "Art", so their names are unique per run.
            Dim a = ProgramSession.Unique("Art"), b = ProgramSession.Unique("Art")
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtPendenzArt.Text = n
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM mPendenzArten WHERE Art IN (@p0,@p1)", a, b))
            ' The test expects the third priority entry, index 2, to be stored as PrioritaetDef
            ' "B".
            f.cmbPrioritaet.SelectedIndex = 2
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("B", session.Scalar("SELECT PrioritaetDef FROM mPendenzArten WHERE Art=@p0", b))
            ProgramSession.Click(f.btnNeu1)
            f.txtPendenzArt.Text = a
            ProgramSession.Click(f.btnNeu1)
            f.txtPendenzArt.Text = ""
            ProgramSession.Click(f.btnNeu1)
            ' The texts are checked here, before the close below adds more, so later prompts do
            ' not change this assertion.
            Assert.Equal({"Pendenzart bereits vorhanden!", "Bitte Pendenzart erfassen!"}, boxes.Texts)
            ' closing with a duplicate name, Yes to saving: the save is refused, so the form stays open
            f.txtPendenzArt.Text = a : f.Close()
            Assert.False(f.IsDisposed)
            ProgramSession.Click(f.btnClose1)
            f.txtPendenzArt.Text = b
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mPendenzArten WHERE Art=@p0", b))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST06_BankenNewChangeDeleteIbanCheckAndFirstBanksKept()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmBanken)()
            ' Three new banks: the delete check in the middle is done on the newest, while the
            ' first bank of the list is used for the undeletable case.
            Dim names = {ProgramSession.Unique("Bank"), ProgramSession.Unique("Bank"), ProgramSession.Unique("Bank")}
            ProgramSession.Click(f.btnNeu)
            For Each n In names
                If n <> names(0) Then ProgramSession.Click(f.btnNeu1)
                ' Substring(4) drops the "Bank" prefix, so each bank number is "30-" plus the
                ' unique rest of its name, and the Fibukonto is 1020.
                f.txtBankNummer.Text = "30-" & n.Substring(4) : f.txtKonto.Text = "1020" : f.txtBank.Text = n
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(3, session.Scalar("SELECT COUNT(*) FROM dBank WHERE Bank IN (@p0,@p1,@p2)", names(0), names(1), names(2)))
            ' btnFirst1 goes to the start of the list, and up to 50 btnNext1 clicks walk to
            ' names(2), as a user would page there.
            ProgramSession.Click(f.btnFirst1)
            For i = 1 To 50 ' other tests' banks may follow; step to the third new one as a user would
                If f.txtBank.Text = names(2) Then Exit For
                ProgramSession.Click(f.btnNext1)
            Next
            Assert.Equal(names(2), f.txtBank.Text)
            ' Moving the focus away from txtIBAN raises its leave handling, and DoEvents processes
            ' it. With the valid check digits 93 the warning label stays hidden; with 94 it must
            ' show.
            f.txtIBAN.Text = "CH93 0076 2011 6238 5295 7"
            f.txtIBAN.Focus() : f.txtBankOrt.Focus() : Application.DoEvents()
            Assert.False(f.lblIBAN.Visible)
            f.txtIBAN.Text = "CH94 0076 2011 6238 5295 7"
            f.txtIBAN.Focus() : f.txtBankOrt.Focus() : Application.DoEvents()
            Assert.True(f.lblIBAN.Visible)
            ' Saving still stores the IBAN that raised the warning, so lblIBAN only warns and does
            ' not block the save.
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("CH94 0076 2011 6238 5295 7", session.Scalar("SELECT IBAN FROM dBank WHERE Bank=@p0", names(2)))
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM dBank WHERE Bank=@p0", names(2)))
            ' The first bank must not be deleted ("Die ersten drei Banken…"). A new bank without a
            ' Konto must then be refused with "Bitte Fibukonto erfassen!".
            ProgramSession.Click(f.btnFirst1)
            ProgramSession.Click(f.btnDelete1)
            ProgramSession.Click(f.btnNeu1)
            f.txtBankNummer.Text = "30-1" : f.txtBank.Text = "ohne Konto"
            ProgramSession.Click(f.btnNeu1)
            ProgramSession.Click(f.btnClose1)
            ' Texts starting with "Wollen" are the confirm prompts, which boxes answers with Yes;
            ' they are left out so only the refusals are compared.
            Assert.Equal({"Die ersten drei Banken können nicht gelöscht werden!", "Bitte Fibukonto erfassen!"}, boxes.Texts.Where(Function(t) Not t.StartsWith("Wollen")))
            ' closing with an edit that can't be saved (the first bank has no Fibukonto): Yes keeps the window open
            f.txtBankOrt.Text = "Zürich"
            f.Close()
            Assert.True(f.Visible)
            Assert.Equal("Bitte Fibukonto erfassen!", boxes.Texts.Last())
            ' Answering No to the save prompt lets the window close without saving.
            boxes.Answer = DialogResult.No
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST04_LeistungenNewChangeDeleteAndChecks()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmLeistungen)()
            Dim a = ProgramSession.Unique("L"), b = ProgramSession.Unique("L")
            ' Next(800000) gives 0 to 799999, so codeA lies in 100000..899999 and codeB = codeA +
            ' 1 at most 900000. Both stay inside the 100000-999999 range that the form demands,
            ' for example 100000 + 523417 = 623417 and 623418.
            Dim codeA = 100000 + New Random().Next(800000), codeB = codeA + 1
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtCode.Value = If(n = a, codeA, codeB) : f.txtBezeichnung.Text = n : f.txtEinheit.Text = "h"
                ProgramSession.Click(f.btnNeu1)
            Next
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM mLeistungen WHERE Bezeichnung IN (@p0,@p1)", a, b))
            f.txtAnsatz1.Value = 150.5
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal(150.5, CDbl(session.Scalar("SELECT StundenAnsatz1 FROM mLeistungen WHERE Bezeichnung=@p0", b)))
            ' On record b, code codeA must be refused as taken; code 99 must be refused as outside
            ' the range; codeB with an empty Bezeichnung must be refused for the missing text.
            f.txtCode.Value = codeA
            ProgramSession.Click(f.btnNeu1)
            f.txtCode.Value = 99
            ProgramSession.Click(f.btnNeu1)
            f.txtCode.Value = codeB : f.txtBezeichnung.Text = ""
            ProgramSession.Click(f.btnNeu1)
            ' b's name is restored before the delete so the count query can find its row gone.
            f.txtBezeichnung.Text = b
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mLeistungen WHERE Bezeichnung=@p0", b))
            Assert.Equal({"Leistungscode bereits vorhanden!", "Bitte einen Leistungscode (100000-999999) erfassen!", "Bitte Bezeichnung erfassen!"}, boxes.Texts.Where(Function(t) Not t.StartsWith("Wollen")))
            f.Close()
        End Using
    End Sub
    <Fact>
    Public Sub ST02_MitarbeiterNewChangeDeleteAndChecks()
        Using boxes As New MessageBoxes
            ' Kurzzeichen are cut to five characters; both employees are linked to the same new
            ' address, picked through btnAdresse by its key.
            Dim key = ProgramSession.Unique("MA"), a = ProgramSession.Unique("M").Substring(0, 5), b = ProgramSession.Unique("N").Substring(0, 5)
            Dim adr = session.NewAddress(key)
            Dim f = session.ShowStammdaten(Of frmMitarbeiter)()
            ProgramSession.Click(f.btnNeu)
            For Each n In {a, b}
                If n = b Then ProgramSession.Click(f.btnNeu1)
                f.txtKurzzeichen.Text = n : f.txtFunktion.Text = "Tester"
                ProgramSession.PickAddress(f.btnAdresse, key)
                ProgramSession.Click(f.btnNeu1)
            Next
            ' Counting by the shared AdressenId gives 2, one row per employee.
            Assert.Equal(2, session.Scalar("SELECT COUNT(*) FROM mMitarbeiter WHERE AdressenId=@p0", adr))
            f.txtFunktion.Text = "Chef"
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("Chef", session.Scalar("SELECT Funktion FROM mMitarbeiter WHERE Kurzzeichen=@p0", b))
            ' b has a user and is responsible for a project: the delete is refused and the user kept
            Dim user = ProgramSession.Unique("U")
            ' A user and a project that has b as responsible are made to point at b, so the delete
            ' below must be refused and the user left in place.
            session.Scalar("INSERT INTO mBenutzer (FirmaId, BenutzerName, MitarbeiterId) SELECT 1, @p0, MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen=@p1", user, b)
            session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, AdressenId, Gesperrt, Zustaendig) SELECT 1, @p0, @p1, '0', MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen=@p2", user, adr, b)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mBenutzer WHERE BenutzerName=@p0", user))
            ' Removing both references lets the second delete of b succeed.
            session.Scalar("DELETE FROM mProjekte WHERE ProjekteCode=@p0", user) : session.Scalar("DELETE FROM mBenutzer WHERE BenutzerName=@p0", user)
            ' btnDrucken opens exactly one frmAusRapMit1 MDI child, and its from-employee box must
            ' be preset to the current employee b.
            ProgramSession.Click(f.btnDrucken)
            Dim druck = session.Main.MdiChildren.OfType(Of frmAusRapMit1)().Single()
            Assert.Equal(b, druck.cmbVonMit.Text)
            druck.Close()
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mMitarbeiter WHERE Kurzzeichen=@p0", b))
            ' A new entry with only a Kurzzeichen must be refused for the missing address,
            ' followed by the general save failure.
            ProgramSession.Click(f.btnNeu1)
            f.txtKurzzeichen.Text = ProgramSession.Unique("X").Substring(0, 5)
            ProgramSession.Click(f.btnNeu1)
            ' Kurzzeichen a with an address must be refused as taken, again followed by the
            ' general save failure.
            f.txtKurzzeichen.Text = a
            ProgramSession.PickAddress(f.btnAdresse, key)
            ProgramSession.Click(f.btnNeu1)
            ProgramSession.Click(f.btnClose1)
            ' Texts starting with "Soll " are prompts answered by boxes; only the refusals are
            ' compared, in the order they were raised.
            Assert.Equal({"Mitarbeiter wird in Projekte noch verwendet und kann nicht gelöscht werden!", "Bitte Adresse wählen!", "Mitarbeiter konnte nicht gespeichert werden!", "Kurzzeichen bereits vorhanden!", "Mitarbeiter konnte nicht gespeichert werden!"},
                         boxes.Texts.Where(Function(t) Not t.StartsWith("Soll ")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ST02a_SollzeitAndSollIstPerYearWithCarryOverCopyChangeDelete()
        Using boxes As New MessageBoxes
            ' The code "2025" is also the business year used below, which the carry-over relies
            ' on.
            Dim key = ProgramSession.Unique("MS"), kurz = ProgramSession.Unique("S").Substring(0, 5), code = "2025"
            session.NewAddress(key)
            Dim f = session.ShowStammdaten(Of frmMitarbeiter)()
            ' Tab 2 holds the Sollzeit codes, and btnNeu2 there opens frmSollzeit modally.
            ProgramSession.ClickTab(f.TabControl1, 2)
            ' Sollzeit code (named after its year, as the carry-over reads it) through frmSollzeit, then the same code once more (refused)
            For i = 1 To 2
                ' ModalDialog runs the given action on the frmSollzeit dialog that the click
                ' inside the Using block opens. The second pass saves the same code again and must
                ' be refused, so only one row is left.
                Using New ModalDialog(Of frmSollzeit)(Sub(d)
                                                          d.txtCode.Text = code : d.uneMonat1.Value = 160 : d.uneMonat2.Value = 150
                                                          ProgramSession.Click(d.btnSpeichern)
                                                      End Sub)
                    ProgramSession.Click(f.btnNeu2)
                End Using
            Next
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mSollZeit WHERE SollZeitCode=@p0", code))
            Assert.Equal(160.0, CDbl(session.Scalar("SELECT Month1 FROM mSollZeit WHERE SollZeitCode=@p0", code)))
            ' the employee, and on its detail page its Soll/Ist per business year
            ProgramSession.ClickTab(f.TabControl1, 0)
            ProgramSession.Click(f.btnNeu)
            f.txtKurzzeichen.Text = kurz
            ProgramSession.PickAddress(f.btnAdresse, key)
            ProgramSession.Click(f.btnNeu1)
            Dim id = CInt(session.Scalar("SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen=@p0", kurz))
            ' Soll/Ist for business year 2025 with that code, and the same year again (refused)
            For i = 1 To 2
                Using New ModalDialog(Of frmMitarbeiterSollIst)(Sub(d)
                                                                    d.txtGJahr.Text = "2025" : d.cmbSollZeit.Text = code
                                                                    d.uneAnstellung1.Value = 100 : d.uneFerien.Value = 25
                                                                    ProgramSession.Click(d.btnSpeichern)
                                                                End Sub)
                    ProgramSession.Click(f.btnNeuSI)
                End Using
            Next
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mMitarbeiterSollIst WHERE MitarbeiterId=@p0 AND GJahr='2025'", id))
            ' Neues GJ: next year from the selected one, with the balances carried over
            Dim jahr = "", ferienVJ As Object = Nothing
            ' The action only reads the dialog that btnNeuSIVJ opens before saving it. It must
            ' propose 2026, one year after the selected 2025, and carry the 25 holiday days of
            ' 2025 into FerienVJ.
            Using New ModalDialog(Of frmMitarbeiterSollIst)(Sub(d)
                                                                jahr = d.txtGJahr.Text : ferienVJ = d.uneFerienVJ.Value
                                                                ProgramSession.Click(d.btnSpeichern)
                                                            End Sub)
                ProgramSession.Click(f.btnNeuSIVJ)
            End Using
            Assert.Equal("2026", jahr)
            Assert.Equal(25.0, CDbl(ferienVJ))
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mMitarbeiterSollIst WHERE MitarbeiterId=@p0 AND GJahr='2026'", id))
            ' Ändern: 2025 gets 30 days of holiday; a blank year and the year of the other row are refused first. Löschen: 2026
            Dim si = ProgramSession.FormField(Of DataGridView)(f, "DataGridSollIst")
            Dim siZeile = Sub(j As String) si.CurrentCell = si.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = j).Cells(1)
            Dim status = ""
            siZeile("2025")
            ' In change mode the status label reads "Ändern". A blank year and the other row's
            ' year 2026 are each refused before 2025 saves, so the dialog must stay open across
            ' those refusals.
            Using New ModalDialog(Of frmMitarbeiterSollIst)(Sub(d)
                                                                status = d.ToolStripStatusLabel1.Text : d.uneFerien.Value = 30
                                                                For Each j In {"", "2026", "2025"}
                                                                    d.txtGJahr.Text = j : ProgramSession.Click(d.btnSpeichern)
                                                                Next
                                                            End Sub)
                ProgramSession.Click(f.btnChangeSI)
            End Using
            Assert.Equal("Ändern", status)
            Assert.Equal(30.0, CDbl(session.Scalar("SELECT Ferien FROM mMitarbeiterSollIst WHERE MitarbeiterId=@p0 AND GJahr='2025'", id)))
            ' After deleting 2026, only the 2025 row is expected in the grid and no 2026 row in
            ' the table.
            siZeile("2026") : ProgramSession.Click(f.btnDeleteSI)
            Assert.Equal({"2025"}, si.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mMitarbeiterSollIst WHERE MitarbeiterId=@p0 AND GJahr='2026'", id))
            ' the codes: a copy under its own code, changed, then deleted; the code in use is kept
            ProgramSession.ClickTab(f.TabControl1, 2)
            Dim grid = ProgramSession.FormField(Of DataGridView)(f, "DataGridSollZeit")
            ' zeile selects a Sollzeit row by its code in column 1, and monat1 reads Month1 of the
            ' copy "2025K".
            Dim zeile = Sub(c As String) grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = c).Cells(1)
            Dim monat1 = Function() session.Scalar("SELECT Month1 FROM mSollZeit WHERE SollZeitCode='2025K'")
            ' First pass: btnCopy2 on "2025" saves a copy under "2025K", which takes Month1 160
            ' from its source. Second pass: btnChange2 on "2025K" sets Month1 to 170.
            For Each knopf In {f.btnCopy2, f.btnChange2}
                zeile(If(knopf Is f.btnCopy2, code, "2025K"))
                Using New ModalDialog(Of frmSollzeit)(Sub(d)
                                                          If knopf Is f.btnCopy2 Then d.txtCode.Text = "2025K" Else d.uneMonat1.Value = 170
                                                          ProgramSession.Click(d.btnSpeichern)
                                                      End Sub)
                    ProgramSession.Click(knopf)
                End Using
                If knopf Is f.btnCopy2 Then Assert.Equal(160.0, CDbl(monat1()))
            Next
            Assert.Equal(170.0, CDbl(monat1()))
            ' "2025" is still used by the 2025 Soll/Ist row, so its delete must be refused, while
            ' "2025K" is deleted; this leaves a count of 1.
            For Each c In {code, "2025K"}
                zeile(c) : ProgramSession.Click(f.btnDelete2)
            Next
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mSollZeit WHERE SollZeitCode IN (@p0, '2025K')", code))
            ' The two duplicate-year texts differ by "den". The first comes from the new dialog,
            ' the second from the change dialog.
            Assert.Equal({"Code für Sollzeit bereits vorhanden!", "Geschäftsjahr für gewählten Mitarbeiter bereits vorhanden!", "Bitte Geschäftsjahr erfassen!", "Geschäftsjahr für den gewählten Mitarbeiter bereits vorhanden!", "Sollzeit wird noch verwendet und kann nicht gelöscht werden!"}, boxes.Texts.Where(Function(t) Not t.StartsWith("Wollen")))
            f.Close()
        End Using
    End Sub

    ''' <summary>The master data rule: a record still used elsewhere is not deleted (each made through its form, then used).</summary>
    <Fact>
    Public Sub LoeschenVerweigertSolangeVerwendet()
        ' One unique name per kind of master record, plus the address key for the employee.
        Dim abt = ProgramSession.Unique("A"), art = ProgramSession.Unique("Art"), bank = ProgramSession.Unique("Bank"), lst = ProgramSession.Unique("L"), kurz = ProgramSession.Unique("V").Substring(0, 5), key = ProgramSession.Unique("MV")
        session.NewAddress(key)
        Using boxes As New MessageBoxes
            Dim fa = session.ShowStammdaten(Of frmAbteilungen)()
            ProgramSession.Click(fa.btnNeu) : fa.txtAbteilungName.Text = abt : ProgramSession.Click(fa.btnNeu1)
            ' An employee inserted straight into the table refers to the new department, so the
            ' department delete must be refused.
            session.Scalar("INSERT INTO mMitarbeiter (FirmaId, Kurzzeichen, Status, AbteilungId) SELECT 1, @p0, '0', AbteilungId FROM mAbteilung WHERE AbteilungName=@p1", ProgramSession.Unique("W").Substring(0, 5), abt)
            ProgramSession.Click(fa.btnDelete1)
            Dim fp = session.ShowStammdaten(Of frmPendenzArten)()
            ProgramSession.Click(fp.btnNeu) : fp.txtPendenzArt.Text = art : ProgramSession.Click(fp.btnNeu1)
            ' A Pendenzenliste row refers to the new kind, so its delete must be refused.
            session.Scalar("INSERT INTO mPendenzenListe (PendenzArtenId) SELECT PendenzArtenId FROM mPendenzArten WHERE Art=@p0", art)
            ProgramSession.Click(fp.btnDelete1)
            session.Scalar("INSERT INTO mBank (Bank) VALUES ('P3 Platz'), ('P3 Platz')") ' the first three bank codes are kept anyway (ST06)
            Dim fb = session.ShowStammdaten(Of frmBanken)()
            ProgramSession.Click(fb.btnNeu) : fb.txtBankNummer.Text = "30-9" : fb.txtKonto.Text = "1020" : fb.txtBank.Text = bank : ProgramSession.Click(fb.btnNeu1)
            ' An invoice row refers to the new bank, so its delete must be refused for use, not
            ' for being one of the first three.
            session.Scalar("INSERT INTO mRechnung (BankId) SELECT BankId FROM dBank WHERE Bank=@p0", bank)
            ProgramSession.Click(fb.btnDelete1)
            Dim fl = session.ShowStammdaten(Of frmLeistungen)()
            ProgramSession.Click(fl.btnNeu) : fl.txtCode.Value = 100000 + New Random().Next(800000) : fl.txtBezeichnung.Text = lst : fl.txtEinheit.Text = "h" : ProgramSession.Click(fl.btnNeu1)
            Dim fm = session.ShowStammdaten(Of frmMitarbeiter)()
            ProgramSession.Click(fm.btnNeu) : fm.txtKurzzeichen.Text = kurz : ProgramSession.PickAddress(fm.btnAdresse, key) : ProgramSession.Click(fm.btnNeu1)
            ' One Rapport row refers to both the new employee and the new Leistung, so both
            ' deletes must be refused.
            session.Scalar("INSERT INTO mRapporte (MitarbeiterId, LeistungenId, RapporteDatum, RapporteNummer, Anzahl, FakturenArt) SELECT m.MitarbeiterId, l.LeistungenId, @p2, '1', 1, '0' FROM mMitarbeiter m, mLeistungen l WHERE m.Kurzzeichen=@p0 AND l.Bezeichnung=@p1", kurz, lst, Date.Today)
            ProgramSession.Click(fl.btnDelete1)
            ProgramSession.Click(fm.btnDelete1)
            Dim fad = session.ShowStammdaten(Of frmAdressen)()
            ' The address list is narrowed to the key, and btnDel must be refused because the
            ' employee uses the address.
            fad.txtSucheSuchschluessel.Text = key
            ProgramSession.Click(fad.btnDel)
            ' Only texts containing "verwendet" are compared, which leaves out the confirm
            ' prompts; the six refusals must come in this order.
            Assert.Equal({"Abteilung wird noch in Mitarbeiter verwendet und kann nicht gelöscht werden!", "Pendenzart wird noch in Pendenzenliste verwendet und kann nicht gelöscht werden!",
                          "Bank wird noch verwendet und kann nicht gelöscht werden!", "Leistung wird noch in Rapporten oder Projekte verwendet und kann nicht gelöscht werden!",
                          "Mitarbeiter wird in den Rapporten noch verwendet und kann nicht gelöscht werden!", "Adresse wird in den Mitarbeitern noch verwendet und kann nicht gelöscht werden!"}, boxes.Texts.Where(Function(t) t.Contains("verwendet")))
            ' The six sub-counts add up to 6 only if each record is still there exactly once.
            Assert.Equal(6, session.Scalar("SELECT (SELECT COUNT(*) FROM mAbteilung WHERE AbteilungName=@p0) + (SELECT COUNT(*) FROM mPendenzArten WHERE Art=@p1) + (SELECT COUNT(*) FROM dBank WHERE Bank=@p2) + (SELECT COUNT(*) FROM mLeistungen WHERE Bezeichnung=@p3) + (SELECT COUNT(*) FROM mMitarbeiter WHERE Kurzzeichen=@p4) + (SELECT COUNT(*) FROM mAdressen WHERE Suchschluessel=@p5)", abt, art, bank, lst, kurz, key))
            For Each f As Form In {fa, fp, fb, fl, fm, fad} : f.Close() : Next
        End Using
    End Sub

    ''' <summary>Übersicht of each master data form: the search narrows the list, Wählen shows the record on the detail page.</summary>
    <Fact>
    Public Sub UebersichtSuchenUndWaehlen()
        ' One unique text n is used for every kind of record. The employee gets its first five
        ' characters as Kurzzeichen, and the Leistung gets a random code in 100000..899999.
        Dim n = ProgramSession.Unique("W"), key = ProgramSession.Unique("WA"), lst = 100000 + New Random().Next(800000)
        Dim adr = session.NewAddress(key)
        session.Scalar("INSERT INTO mAbteilung (FirmaId, AbteilungName, Kommentar) VALUES (1, @p0, '')", n)
        session.Scalar("INSERT INTO mPendenzArten (Art, PrioritaetDef) VALUES (@p0, 'A')", n)
        session.Scalar("INSERT INTO dPost (PLZ, Ort, Land) VALUES ('9876', @p0, 'CH')", n)
        session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Gesperrt) VALUES (1, @p0, @p1, '0')", lst, n)
        session.Scalar("INSERT INTO mMitarbeiter (FirmaId, Kurzzeichen, Status, AdressenId) VALUES (1, @p0, '0', @p1)", n.Substring(0, 5), adr)
        session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, AdressenId, Gesperrt) VALUES (1, @p0, @p1, '0')", n, adr)
        ' waehlen types into the named search box anywhere in the form's control tree, lets
        ' DoEvents apply the filter, then clicks btnOK. It reads the named detail field, closes
        ' the form and returns what it read. Find(…)(0) throws if no control has that name.
        Dim waehlen = Function(f As Form, suche As String, text As String, feld As String)
                          f.Controls.Find(suche, True)(0).Text = text
                          Application.DoEvents()
                          ProgramSession.Click(CType(f.Controls.Find("btnOK", True)(0), Button))
                          Dim wert = f.Controls.Find(feld, True)(0).Text
                          f.Close()
                          Return wert
                      End Function
        Using boxes As New MessageBoxes
            ' No is given to any save prompt on close, so looking at a record saves nothing; Empty
            ' then proves no message box was shown at all.
            boxes.Answer = DialogResult.No
            Assert.Equal(n, waehlen(session.ShowStammdaten(Of frmAbteilungen)(), "txtSucheAbteilungName", n, "txtAbteilungName"))
            Assert.Equal(n, waehlen(session.ShowStammdaten(Of frmPendenzArten)(), "txtSucheArt", n, "txtPendenzArt"))
            Assert.Equal(n, waehlen(session.ShowStammdaten(Of frmOrte)(), "txtSucheOrt", n, "txtOrt"))
            ' Countries and banks are found by entries already in the database: "Liechtenstein"
            ' must show code "LI", and bank number search "1" must show "Postfinance".
            Assert.Equal("LI", waehlen(session.ShowStammdaten(Of frmLaender)(), "txtSucheName", "Liechtenstein", "txtCode"))
            Assert.Equal("Postfinance", waehlen(session.ShowStammdaten(Of frmBanken)(), "txtSucheBankenNr", "1", "txtBank"))
            Assert.Equal(n, waehlen(session.ShowStammdaten(Of frmLeistungen)(), "txtSuche", n, "txtBezeichnung"))
            Assert.Equal(n.Substring(0, 5), waehlen(session.ShowStammdaten(Of frmMitarbeiter)(), "txtSucheKurzz", n.Substring(0, 5), "txtKurzzeichen"))
            Assert.Equal(n, waehlen(session.ShowStammdaten(Of frmProjekte)(), "txtSucheCode", n, "txtProCode"))
            Assert.Empty(boxes.Texts)
        End Using
    End Sub
End Class
