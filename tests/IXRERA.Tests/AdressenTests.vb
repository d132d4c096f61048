''' <summary>
''' Stammdaten › Adressen (ST-01) and the address pickers, run through the forms' own code behind the login.
''' </summary>
<Collection("Program")>
Public Class AdressenTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>Enters a new address on the Detail tab (Übersicht › Neu) and saves it.</summary>
    Private Shared Sub AdresseErfassen(f As frmAdressen, key As String, name As String)
        ' Starting from the overview tab lets the same steps work wherever an earlier call left
        ' the form.
        ProgramSession.ClickTab(f.TabControl1, 0)
        ProgramSession.Click(f.UltraButton3)
        f.txtSuchschluessel.Text = key
        f.txtName.Text = name
        f.txtVorname.Text = "Hans"
        f.txtStrasse.Text = "Bahnhofstrasse 1"
        f.txtPLZ.Text = "8001"
        f.txtOrt.Text = "Zürich"
        ' btnNeu1 saves the new entry. With an empty or duplicate search key, a message is
        ' expected instead of a save.
        ProgramSession.Click(f.btnNeu1)
    End Sub

    <Fact>
    Public Sub NeueAdresseWirdGespeichertUndGeaendertOhneOderMitDoppeltemSchluesselAbgelehnt()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "p2 neu eins", "Neumann")
            ' The key typed as "p2 neu eins" must be stored upper-cased as "P2 NEU EINS".
            Assert.Equal("Neumann", session.Scalar("SELECT Name FROM mAdressen WHERE Suchschluessel = @p0", "P2 NEU EINS"))
            Assert.Equal("&Neu", f.btnNeu1.Text)
            ' a change of a field switches to editing; Speichern writes it
            f.txtName.Text = "Neumann-Meier"
            Assert.Equal("&Speichern", f.btnNeu1.Text)
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("Neumann-Meier", session.Scalar("SELECT Name FROM mAdressen WHERE Suchschluessel = @p0", "P2 NEU EINS"))
            ' Neither the first save nor the change produces a message.
            Assert.Empty(boxes.Texts)
            ' without a search key, or with one already taken, nothing is saved
            boxes.Answer = DialogResult.No
            AdresseErfassen(f, "", "Ohneschluessel")
            AdresseErfassen(f, "p2 neu eins", "Zweiter")
            Assert.Equal({"Bitte Suchschlüssel erfassen!", "Adresse mit diesem Suchschlüssel bereits vorhanden!"}, boxes.Texts.Where(Function(t) Not t.StartsWith("Änderungen")))
            ' The duplicate is caught after upper-casing, so the lower-case key still counts as
            ' taken and one row remains.
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mAdressen WHERE Suchschluessel = @p0", "P2 NEU EINS"))
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mAdressen WHERE Name IN ('Ohneschluessel', 'Zweiter')"))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    Private Function Anzahl(key As String) As Integer
        ' Exact match on the stored search key; 0 after a delete.
        Return CInt(session.Scalar("SELECT COUNT(*) FROM mAdressen WHERE Suchschluessel = @p0", key))
    End Function

    <Fact>
    Public Sub UebersichtSuchtUndWaehltAdresse()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 SUCHE A", "Alpha")
            AdresseErfassen(f, "P2 SUCHE B", "Beta")
            ProgramSession.ClickTab(f.TabControl1, 0)
            f.txtSucheSuchschluessel.Text = "P2 SUCHE B"
            ' The search field alone filters the overview grid, so the key matches one row.
            Assert.Equal(1, UebersichtZeilen(f))
            ProgramSession.Click(f.btnOK)
            Assert.Equal("Beta", f.txtName.Text)
            ProgramSession.ClickTab(f.TabControl1, 0)
            f.txtSucheSuchschluessel.Text = "P2 SUCHE KEINE"
            ProgramSession.Click(f.btnOK)
            ' OK with no matching row gives this message and loads nothing.
            Assert.Equal({"Bitte eine Adresse wählen!"}, boxes.Texts)
            ' a locked address is listed only with "gesperrte Adressen anzeigen"
            ProgramSession.Click(f.UltraButton3)
            f.txtSuchschluessel.Text = "P2 SUCHE GESPERRT" : f.txtName.Text = "Alt"
            f.cbAdresseGesperrt.Checked = True
            ProgramSession.Click(f.btnNeu1)
            ProgramSession.ClickTab(f.TabControl1, 0)
            f.cbMitGesp.Checked = False
            f.txtSucheSuchschluessel.Text = "P2 SUCHE GESPERRT"
            ' With cbMitGesp cleared, the locked address is left out of the grid even though its
            ' key matches; checking cbMitGesp lists it.
            Assert.Equal(0, UebersichtZeilen(f))
            f.cbMitGesp.Checked = True
            Assert.Equal(1, UebersichtZeilen(f))
            f.cbMitGesp.Checked = False
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub BlaetternZeigtNaechsteUndVorherigeAdresse()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 NAV A", "Erste")
            AdresseErfassen(f, "P2 NAV B", "Zweite")
            ' After B is saved, Prev is expected to show A, the neighbour in search-key order.
            ProgramSession.Click(f.btnPrev1)
            Assert.Equal("P2 NAV A", f.txtSuchschluessel.Text)
            ProgramSession.Click(f.btnNext1)
            Assert.Equal("Zweite", f.txtName.Text)
            ProgramSession.Click(f.btnLast1)
            ' Last is expected to show the largest search key among addresses not locked (Gesperrt
            ' <> '1'), whatever other tests have added.
            Assert.Equal(session.Scalar("SELECT MAX(Suchschluessel) FROM mAdressen WHERE Gesperrt <> '1'"), f.txtSuchschluessel.Text)
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub LoeschenUeberUebersichtUndDetail()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 WEG A", "Weg")
            AdresseErfassen(f, "P2 WEG B", "Weg")
            ' Delete on the detail tab removes the address shown, here the last one saved. The
            ' confirmation question is recorded in boxes.Texts, and the count of 0 shows it was
            ' accepted.
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, Anzahl("P2 WEG B"))
            ProgramSession.ClickTab(f.TabControl1, 0)
            f.txtSucheSuchschluessel.Text = "P2 WEG A"
            ' On the overview, btnDel removes the row found by the search field.
            ProgramSession.Click(f.btnDel)
            Assert.Equal(0, Anzahl("P2 WEG A"))
            Assert.Equal({"Soll die Adresse 'P2 WEG B' definitiv gelöscht werden?", "Soll die Adresse 'P2 WEG A' definitiv gelöscht werden?"}, boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub KopieAlsNeueZAdresse()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 KOPIE", "Kopiert")
            ' The copy's key is the original padded to 29 characters with a "Z" at position 30:
            ' "P2 KOPIE" has 8 characters, so 21 spaces come before the Z. The original key still
            ' counts once.
            ProgramSession.Click(f.btnCopy2)
            Assert.Equal("Kopiert", session.Scalar("SELECT Name FROM mAdressen WHERE Suchschluessel = @p0", "P2 KOPIE".PadRight(29) & "Z"))
            Assert.Equal(1, Anzahl("P2 KOPIE"))
            ProgramSession.Click(f.btnCopy)
            ' btnCopy is expected to put the address text, street included, on the clipboard.
            Assert.Contains("Bahnhofstrasse 1", Clipboard.GetText())
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ProjektErstellenUndLoeschsperre()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 PROJEKT", "Bauherr")
            ProgramSession.Click(f.btnProBearbeiten)
            ' With no project yet, editing projects gives this as the only message.
            Assert.Equal("Keine Projekte zu dieser Adresse definiert!", boxes.Texts.Single())
            ProgramSession.Click(f.btnProErstellen)
            ProgramSession.Click(f.btnProBearbeiten)
            ' Two project forms are expected among the MDI children, in this order: one with an
            ' empty code and one with the address's search key as its code.
            Assert.Equal({"", "P2 PROJEKT"}, session.Main.MdiChildren.OfType(Of frmProjekte)().Select(Function(p) p.txtProjektCode.Text))
            ' The new project is linked to the address by its AdressenId.
            Assert.Equal(session.Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = @p0", "P2 PROJEKT"), session.Scalar("SELECT AdressenId FROM mProjekte WHERE ProjekteCode = @p0", "P2 PROJEKT"))
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(1, Anzahl("P2 PROJEKT"))
            Assert.Contains("Adresse wird in den Projekte noch verwendet und kann nicht gelöscht werden!", boxes.Texts)
            ' btnNeu1 now starts a new entry that is not yet saved, so creating a project must be
            ' refused.
            ProgramSession.Click(f.btnNeu1)
            ProgramSession.Click(f.btnProErstellen)
            Assert.Equal("Bitte zuerst Adresse speichern!", boxes.Texts.Last())
            ProgramSession.CloseAdressen(f, boxes)
            ' The project forms opened here are closed, so that later checks which count
            ' frmProjekte children find none left over.
            For Each p In session.Main.MdiChildren.OfType(Of frmProjekte)().ToList()
                p.Close()
            Next
        End Using
    End Sub

    <Fact>
    Public Sub BemerkungSpeichernUndLoeschsperre()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 BEMERKT", "Notiz")
            ProgramSession.ClickTab(f.TabControl1, 3)
            f.txtBemerkung.Text = "Nur vormittags anrufen"
            ' Tab 3 holds the remark, which is stored in mAdressenBemerkung against the address's
            ' AdressenId.
            ProgramSession.Click(f.btnSpeichern3)
            Assert.Equal("Nur vormittags anrufen", session.Scalar("SELECT b.Bemerkung FROM mAdressenBemerkung b JOIN mAdressen a ON a.AdressenId = b.AdressenId WHERE a.Suchschluessel = @p0", "P2 BEMERKT"))
            ProgramSession.ClickTab(f.TabControl1, 1)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(1, Anzahl("P2 BEMERKT"))
            Assert.Contains("Adresse hat noch Bemerkungen und kann nicht gelöscht werden!", boxes.Texts)
            ProgramSession.ClickTab(f.TabControl1, 3)
            ' Once the remark is deleted, the address has nothing left that blocks its deletion,
            ' and it goes.
            ProgramSession.Click(f.btnDelete3)
            ProgramSession.ClickTab(f.TabControl1, 1)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, Anzahl("P2 BEMERKT"))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    ''' <summary>Opens the address group of the code with "Ändern" on the group tab, makes the change there and saves it with no message.</summary>
    Private Sub AdressgruppeAendern(code As String, aenderung As Action(Of frmAdressenGruppen))
        ' Tab 6 holds the groups. The search code selects the group that btnChange6 opens in the
        ' group dialog. The caller's change is made there and saved, and no message may appear.
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.ClickTab(f.TabControl1, 6)
            f.txtSucheCode.Text = code
            Using New ModalDialog(Of frmAdressenGruppen)(Sub(d)
                                                             aenderung(d)
                                                             ProgramSession.Click(d.btnSpeichern)
                                                         End Sub)
                ProgramSession.Click(f.btnChange6)
            End Using
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    Private Function AdressenId(key As String) As Integer
        ' CInt fails if the key has no address.
        Return CInt(session.Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = @p0", key))
    End Function

    <Fact>
    Public Sub UnteradresseUeberAdressenWahl()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 HAUPTSITZ", "Hauptsitz")
            ProgramSession.ClickTab(f.TabControl1, 5)
            ProgramSession.Click(f.btnNeu5)
            ' Two clicks with no sub-address chosen are expected to give exactly one message.
            ProgramSession.Click(f.btnNeu5)
            Assert.Equal({"Bitte Unteradresse wählen!"}, boxes.Texts)
            ' the picker's Neu: the address entered in the address form it opens comes back selected and is chosen
            Using New ModalDialog(Of frmAdressenWahl)(Sub(d)
                                                          Using New ModalDialog(Of frmAdressen)(Sub(n)
                                                                                                    n.txtSuchschluessel.Text = "P2 FILIALE" : n.txtName.Text = "Filiale"
                                                                                                    ProgramSession.Click(n.btnNeu1)
                                                                                                    ProgramSession.Click(n.btnClose1)
                                                                                                End Sub)
                                                              ProgramSession.Click(d.btnNeu)
                                                          End Using
                                                          ProgramSession.Click(d.btnOK)
                                                      End Sub)
                ProgramSession.Click(f.btnAdresse5)
            End Using
            ' The code typed as "fil" is stored upper-cased as "FIL" on the link row between the
            ' main and sub address.
            f.txtCode5.Text = "fil"
            ProgramSession.Click(f.btnNeu5)
            Assert.Equal("FIL", session.Scalar("SELECT UnterAdressenCode FROM mAdressenUnterAdressen WHERE HauptID = @p0 AND UnterID = @p1", AdressenId("P2 HAUPTSITZ"), AdressenId("P2 FILIALE")))
            ProgramSession.ClickTab(f.TabControl1, 1)
            ProgramSession.Click(f.btnDelete1)
            ' While the link exists, the main address cannot be deleted.
            Assert.Equal("Adresse hat noch Unteradressen und kann nicht gelöscht werden!", boxes.Texts.Last())
            ProgramSession.ClickTab(f.TabControl1, 0)
            f.txtSucheSuchschluessel.Text = "P2 FILIALE"
            Assert.Equal(1, UebersichtZeilen(f))
            ' With cboUAdressen checked, the overview no longer lists the sub-address.
            f.cboUAdressen.Checked = True
            Assert.Equal(0, UebersichtZeilen(f))
            f.cboUAdressen.Checked = False
            ' The search is set back to the main address before tab 5 is opened, so btnDelete5
            ' removes that address's link.
            f.txtSucheSuchschluessel.Text = "P2 HAUPTSITZ"
            ProgramSession.ClickTab(f.TabControl1, 5)
            ProgramSession.Click(f.btnDelete5)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mAdressenUnterAdressen WHERE HauptID = @p0", AdressenId("P2 HAUPTSITZ")))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AdressgruppeErfassenUndZuweisen()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.ClickTab(f.TabControl1, 6)
            Using New ModalDialog(Of frmAdressenGruppen)(Sub(d)
                                                             ' Position 41 is outside 1 to 40 and is refused with
                                                             ' a message. Position 37 is accepted. The code "q"
                                                             ' is stored upper-cased after the position, as
                                                             ' "37Q".
                                                             d.txtStelle.Text = "41" : d.txtCode.Text = "q" : d.txtBeschreibung.Text = "P2 Gruppe"
                                                             ProgramSession.Click(d.btnSpeichern)
                                                             d.txtStelle.Text = "37"
                                                             ProgramSession.Click(d.btnSpeichern)
                                                         End Sub)
                ProgramSession.Click(f.btnNeu6)
            End Using
            Assert.Equal({"Stelle muss zwischen 1 und 40 liegen!"}, boxes.Texts)
            Assert.Equal("P2 Gruppe", session.Scalar("SELECT Beschreibung FROM mAdressenGruppen WHERE Code = '37Q'"))
            AdresseErfassen(f, "P2 GRUPPIERT", "Gruppe")
            Using New ModalDialog(Of frmAdressgruppen)(Sub(d)
                                                           ' FindString matches the first item that begins with
                                                           ' "37Q".
                                                           d.lbAll.SelectedIndex = d.lbAll.FindString("37Q")
                                                           ProgramSession.Click(d.btnSelOne)
                                                           ProgramSession.Click(d.btnOK)
                                                       End Sub)
                ProgramSession.Click(f.btnAdresse)
            End Using
            ProgramSession.Click(f.btnNeu1)
            ' AdressenGruppen holds one character per position, 40 in all, with dots for empty
            ' positions. Group Q at position 37 gives 36 dots, "Q" and 3 dots.
            Assert.Equal(New String("."c, 36) & "Q...", session.Scalar("SELECT AdressenGruppen FROM mAdressen WHERE Suchschluessel = 'P2 GRUPPIERT'"))
            ProgramSession.ClickTab(f.TabControl1, 6)
            f.txtSucheCode.Text = "37Q"
            ProgramSession.Click(f.btnDelete6)
            ' A code used by an address cannot be deleted, and its row stays.
            Assert.Equal("Code wird noch verwendet und kann nicht gelöscht werden!", boxes.Texts.Last())
            Assert.Equal(1, session.Scalar("SELECT COUNT(*) FROM mAdressenGruppen WHERE Code = '37Q'"))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ZusatzfeldDefinierenUndErfassen()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 ZUSATZ", "Zusatz")
            ProgramSession.ClickTab(f.TabControl1, 2)
            Using New ModalDialog(Of frmAdressenZusatzdefinition)(Sub(d)
                                                                      ' Takes the first empty slot of the 20 definition
                                                                      ' fields, so earlier definitions do not get in the
                                                                      ' way. Controls.Find with True also searches nested
                                                                      ' containers.
                                                                      Dim frei = Enumerable.Range(1, 20).Select(Function(i) d.Controls.Find("txtZusDef" & i, True)(0)).First(Function(c) c.Text = "")
                                                                      frei.Text = "P2 Hobby"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                  End Sub)
                ProgramSession.Click(f.btnZusatzfelderDefinieren)
            End Using
            ' The label whose text is the new definition gives the slot number, and the input
            ' field with the same number receives the value.
            Dim nr = Enumerable.Range(1, 20).First(Function(i) f.Controls.Find("lblZusatz" & i, True)(0).Text = "P2 Hobby")
            f.Controls.Find("txtZus" & nr, True)(0).Text = "Segeln"
            ProgramSession.Click(f.btnSpeichern2)
            Assert.Equal("Segeln", session.Scalar("SELECT d.DetailText FROM mAdressenDetail d JOIN mAdressenZusatz z ON z.AdressenZusatzId = d.AdressenZusatzId WHERE d.AdressenId = @p0 AND z.Bezeichnung = 'P2 Hobby'", AdressenId("P2 ZUSATZ")))
            ProgramSession.ClickTab(f.TabControl1, 1)
            ' After the details are saved, no change is pending, so the close button reads
            ' "&Schliessen" and not "&Abbrechen".
            Assert.Equal("&Schliessen", f.btnClose1.Text)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal("Adresse hat noch Details und kann nicht gelöscht werden!", boxes.Texts.Last())
            ProgramSession.ClickTab(f.TabControl1, 2)
            ProgramSession.Click(f.btnDelete2)
            ' btnDelete2 removes every detail row of the address, after which its deletion is no
            ' longer blocked by details.
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mAdressenDetail WHERE AdressenId = @p0", AdressenId("P2 ZUSATZ")))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AnsprechpersonErfassen()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 KONTAKT", "Kontakt AG")
            Using New ModalDialog(Of frmAdressenAnsprechpersonen)(Sub(d)
                                                                      ' Of the three saves, only one message is expected,
                                                                      ' the one about the missing name. Only the last
                                                                      ' save, with both code and name, stores the person.
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.txtCode.Text = "mm"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.txtName.Text = "Maria Muster"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.Close()
                                                                  End Sub)
                ProgramSession.Click(f.btnAnsprechpersonen)
            End Using
            Assert.Equal("Maria Muster", session.Scalar("SELECT Name FROM mAdressenAnsprechpersonen WHERE AdressenId = @p0", AdressenId("P2 KONTAKT")))
            Assert.Equal("Bitte Name der Ansprechperson erfassen!", boxes.Texts.Single())
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal("Adresse hat noch Ansprechperson(en) und kann nicht gelöscht werden!", boxes.Texts.Last())
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub DokumenteOrdnerUndDateienAnlegenKopierenLoeschen()
        ' The folder is stored as PfadDokumente with a trailing separator. The address folder is
        ' expected beneath it under the search key.
        Dim pfad = Path.Combine(session.DataFolder, "Dokumente") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(pfad)
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente = @p0 WHERE FirmaId = 1", pfad)
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 DOKU", "Dokumente")
            ProgramSession.ClickTab(f.TabControl1, 4)
            ProgramSession.Click(f.btnNeu4)
            f.txtOrdner.Text = "Briefe"
            ' The second click creates the typed folder inside the address folder. A third click
            ' is expected to give exactly one message, ending with the address folder's name.
            ProgramSession.Click(f.btnNeu4)
            Assert.True(Directory.Exists(Path.Combine(pfad, "P2 DOKU", "Briefe")))
            ProgramSession.Click(f.btnNeu4)
            Assert.EndsWith("P2 DOKU bereits vorhanden!", boxes.Texts.Single())
            ' Datei kopieren und einfügen (als "-Kopie" im selben Ordner), dann löschen
            File.WriteAllText(Path.Combine(pfad, "P2 DOKU", "Notiz.txt"), "Notiz")
            ProgramSession.Click(f.Button1)
            ' Pasting before anything has been copied is refused.
            ProgramSession.Click(f.btnDateiEinfuegen)
            Assert.Equal("Bitte zuerst eine Datei kopieren!", boxes.Texts.Last())
            f.lv1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Notiz.txt").Selected = True
            ProgramSession.Click(f.btnDateiKopieren)
            ' The pasted file is expected in the same folder, with "-Kopie" before the extension.
            ProgramSession.Click(f.btnDateiEinfuegen)
            Assert.True(File.Exists(Path.Combine(pfad, "P2 DOKU", "Notiz-Kopie.txt")))
            f.lv1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Notiz-Kopie.txt").Selected = True
            ProgramSession.Click(f.btnDelDatei)
            Assert.False(File.Exists(Path.Combine(pfad, "P2 DOKU", "Notiz-Kopie.txt")))
            ' Ordner löschen: the folder chosen in the list goes with its files
            File.WriteAllText(Path.Combine(pfad, "P2 DOKU", "Briefe", "Brief.txt"), "Brief")
            f.lv1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "Briefe").Selected = True
            ' The selected folder is removed together with the file inside it.
            ProgramSession.Click(f.btnDelete4)
            Assert.False(Directory.Exists(Path.Combine(pfad, "P2 DOKU", "Briefe")))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub TwixTelAdresseAusZwischenablage()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.Click(f.UltraButton3)
            ' Lines for salutation, name, street, postcode with place, and phone. After pasting
            ' and saving, the search key is expected to be the upper-cased name line and the phone
            ' number to be stored without its "Tel. " prefix.
            Clipboard.SetText("Herr" & vbCrLf & "Tester Fritz" & vbCrLf & "Seeweg 5" & vbCrLf & "3000 Bern" & vbCrLf & "Tel. 031 123 45 67")
            ProgramSession.Click(f.btnTwixTel)
            ProgramSession.Click(f.btnNeu1)
            Assert.Equal("Bern", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel = 'TESTER FRITZ' AND Strasse = 'Seeweg 5' AND Tel1 = '031 123 45 67'"))
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AuswahlBedingungSpeichernUndWiederWaehlen()
        Using boxes As New MessageBoxes
            Dim liste As New List(Of String), gespeichert = ""
            Using New ModalDialog(Of frmAdressenWahlSQL)(Sub(d)
                                                             ' The first line's link is set to index 1, which is
                                                             ' expected to give the message that the first link
                                                             ' must be UND. The check at the end still finds
                                                             ' exactly one line containing Meier.
                                                             d.ListBoxAuswahl.Items.Clear()
                                                             ProgramSession.Click(d.btnNeu)
                                                             d.cbUNDODER.SelectedIndex = 1
                                                             d.cbFeld.SelectedIndex = d.cbFeld.FindStringExact("Name")
                                                             d.txtArgument.Text = "Meier"
                                                             ProgramSession.Click(d.btnSave)
                                                             ProgramSession.Click(d.btnOK)
                                                             d.txtBezFunk.Text = "P2 Meier"
                                                             ' Saves the condition under the typed name in
                                                             ' mFunktionen. The list is then cleared, and btnWahl
                                                             ' must load the saved condition back through the
                                                             ' search dialog.
                                                             ProgramSession.Click(d.btnSaveFunk)
                                                             d.ListBoxAuswahl.Items.Clear()
                                                             Using New ModalDialog(Of frmAdressenWahlSQLSuchen)(Sub(w)
                                                                                                                    w.txtBezeichnung.Text = "P2 Meier"
                                                                                                                    ProgramSession.Click(w.btnOK)
                                                                                                                End Sub)
                                                                 ProgramSession.Click(d.btnWahl)
                                                             End Using
                                                             liste.AddRange(d.ListBoxAuswahl.Items.Cast(Of String)())
                                                             ' saved again under its name with a second line: the saved condition is replaced
                                                             ProgramSession.Click(d.btnNeu)
                                                             d.cbFeld.SelectedIndex = d.cbFeld.FindStringExact("Name")
                                                             d.txtArgument.Text = "Huber"
                                                             ProgramSession.Click(d.btnSave)
                                                             ProgramSession.Click(d.btnSaveFunk)
                                                             ' Stores "count|text". The later check expects one
                                                             ' row whose text holds Meier and then Huber, so
                                                             ' saving again under the same name replaces the row
                                                             ' and keeps the earlier line.
                                                             gespeichert = String.Join("|", session.Scalar("SELECT COUNT(*) FROM mFunktionen WHERE Bezeichnung = 'P2 Meier'"), session.Scalar("SELECT Text FROM mFunktionen WHERE Bezeichnung = 'P2 Meier'"))
                                                             ' deleted in the picker, which then has nothing left to choose
                                                             Using New ModalDialog(Of frmAdressenWahlSQLSuchen)(Sub(w)
                                                                                                                    w.txtBezeichnung.Text = "P2 Meier"
                                                                                                                    ' Deleting asks a question, which is recorded. OK
                                                                                                                    ' afterwards finds nothing left to choose and gives
                                                                                                                    ' the last expected message.
                                                                                                                    ProgramSession.Click(w.btnDel3)
                                                                                                                    ProgramSession.Click(w.btnOK)
                                                                                                                    ProgramSession.Click(w.btnQuit)
                                                                                                                End Sub)
                                                                 ProgramSession.Click(d.btnWahl)
                                                             End Using
                                                             ProgramSession.Click(d.btnQuit)
                                                         End Sub)
                ' The form is shown modally, and the outer handler runs the steps above while it
                ' is open.
                Using f As New frmAdressenWahlSQL
                    f.ShowDialog(session.Main)
                End Using
            End Using
            Assert.Equal({"Erste Verknüpfungsart muss immer UND sein!", "Wollen Sie den Eintrag 'P2 Meier' wirklich löschen?", "Bitte zuerst einen Eintrag wählen!"}, boxes.Texts)
            Assert.Contains("Meier", liste.Single())
            Assert.Matches("^1\|.*Meier.*Huber", gespeichert)
            Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mFunktionen WHERE Bezeichnung = 'P2 Meier'"))
        End Using
    End Sub

    <Fact>
    Public Sub AuswahlSuchenSchliesstAuchNachFehlgeschlagenerAbfrage()
        Dim verbindung = myConnectionString, main = session.Main
        ' A server that does not answer: the dialog's query fails while it loads.
        myConnectionString = New SqlClient.SqlConnectionStringBuilder(verbindung) With {.DataSource = "127.0.0.1,1", .ConnectTimeout = 2}.ConnectionString
        Try
            Using boxes As New MessageBoxes
                Using w As New frmAdressenWahlSQLSuchen With {.strFenster = "frmAdressenWahlSQL"}
                    w.Show(main)
                    w.Close()
                    ' The form must close and hide even though its load failed, with the failure
                    ' reported once.
                    Assert.False(w.Visible)
                End Using
                Assert.Equal({"Fehler beim Einlesen der Einträge!"}, boxes.Texts)
            End Using
        Finally
            myConnectionString = verbindung
        End Try
    End Sub

    <Fact>
    Public Sub AuswahlSuchenOkNachFehlgeschlagenerAbfrageVerlangtEinenEintrag()
        Dim verbindung = myConnectionString, main = session.Main
        myConnectionString = New SqlClient.SqlConnectionStringBuilder(verbindung) With {.DataSource = "127.0.0.1,1", .ConnectTimeout = 2}.ConnectionString
        Try
            Using boxes As New MessageBoxes
                Using w As New frmAdressenWahlSQLSuchen With {.strFenster = "frmAdressenWahlSQL"}
                    w.Show(main)
                    ' With nothing loaded, OK and delete each give the same message.
                    ProgramSession.Click(w.btnOK)
                    ProgramSession.Click(w.btnDel3)
                    w.Close()
                End Using
                Assert.Equal({"Fehler beim Einlesen der Einträge!", "Bitte zuerst einen Eintrag wählen!", "Bitte zuerst einen Eintrag wählen!"}, boxes.Texts)
            End Using
        Finally
            myConnectionString = verbindung
        End Try
    End Sub

    <Fact>
    Public Sub PlzMitMehrerenOrtenWaehltOrtschaft()
        ' Two places share postcode 3999, so leaving the postcode field has to ask which place is
        ' meant.
        session.Scalar("INSERT INTO dPost (PLZ, Ort, Land) VALUES ('3999', 'P2 Oberdorf', 'CH'), ('3999', 'P2 Unterdorf', 'CH')")
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ProgramSession.Click(f.UltraButton3)
            f.txtPLZ.Text = "3999"
            Using New ModalDialog(Of frmPLZOrtWahl)(Sub(d)
                                                        ' The row at index 1 is expected to be the second
                                                        ' place, which is then written to the place field.
                                                        d.DataGridPLZOrt.CurrentCell = d.DataGridPLZOrt.Rows(1).Cells(2)
                                                        ProgramSession.Click(d.btnOK)
                                                    End Sub)
                ' Leaving the postcode field starts the lookup that opens the choice dialog.
                ProgramSession.Leave(f.txtPLZ)
            End Using
            Assert.Equal("P2 Unterdorf", f.txtOrt.Text)
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AbbrechenUndDrucken()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 ABBRUCH", "Bleibt")
            f.txtName.Text = "Verworfen"
            ' An unsaved change turns the close button into "&Abbrechen". Clicking it reloads the
            ' stored values and keeps the database unchanged.
            Assert.Equal("&Abbrechen", f.btnClose1.Text)
            ProgramSession.Click(f.btnClose1)
            Assert.Equal("Bleibt", f.txtName.Text)
            Assert.Equal("Bleibt", session.Scalar("SELECT Name FROM mAdressen WHERE Suchschluessel = 'P2 ABBRUCH'"))
            ProgramSession.Click(f.btnDrucken)
            ' Print opens the report form as an MDI child, with both the from and to fields set to
            ' the current address's key.
            Dim druck = session.Main.MdiChildren.OfType(Of frmAusStaAdr)().Single()
            Assert.Equal({"P2 ABBRUCH", "P2 ABBRUCH"}, {druck.cmbVonAdr.Text, druck.cmbBisAdr.Text})
            druck.Close()
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    Private Shared Function UebersichtZeilen(f As frmAdressen) As Integer
        ' Counts the rows of the only UltraGrid on the overview page. Single fails if that page
        ' holds any other number of grids.
        Return f.TabPage1.Controls.OfType(Of Infragistics.Win.UltraWinGrid.UltraGrid)().Single().Rows.Count
    End Function

    <Fact>
    Public Sub LoeschenDerKleinstenAdresseZeigtDieNaechste()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            ' Keys beginning with "!" sort before letters and digits, so these are the smallest
            ' keys. After the smallest is deleted, the next one is expected to be shown.
            AdresseErfassen(f, "!P3 ERSTE", "Erste")
            AdresseErfassen(f, "!P3 ZWEITE", "Zweite")
            ProgramSession.Click(f.btnPrev1)
            Assert.Equal("!P3 ERSTE", f.txtSuchschluessel.Text)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, Anzahl("!P3 ERSTE"))
            Assert.Equal("!P3 ZWEITE", f.txtSuchschluessel.Text)
            ProgramSession.Click(f.btnDelete1)
            Assert.Equal(0, Anzahl("!P3 ZWEITE"))
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub AdressgruppeAendernTrotzGleichemCodeEinerAnderenFirma()
        ' The same code exists for firm 2 and firm 1. Changing it through the form must succeed
        ' without a message, and firm 1's row must take the change.
        session.Scalar("INSERT INTO mAdressenGruppen (FirmaID, Code, Beschreibung) VALUES (2, '38R', 'P3 andere Firma'), (1, '38R', 'P3 Gruppe')")
        AdressgruppeAendern("38R", Sub(d) d.txtBeschreibung.Text = "P3 Gruppe neu")
        Assert.Equal("P3 Gruppe neu", session.Scalar("SELECT Beschreibung FROM mAdressenGruppen WHERE Code = '38R' AND FirmaID = 1"))
    End Sub

    <Fact>
    Public Sub AdressgruppeAufAndereStelleVerschobenBehaeltIhreAdressen()
        session.Scalar("INSERT INTO mAdressenGruppen (FirmaID, Code, Beschreibung) VALUES (1, '36S', 'P34 Gruppe')")
        ' The member's group string has the S at position 36: 35 dots, "S", 4 dots. Moving the
        ' group to position 35 must move the letter to 34 dots, "S", 5 dots.
        session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Suchschluessel, SpracheId, Gesperrt, AdressenGruppen, UpdatedBy, UpdatedDate) VALUES (1, 'Mitglied', 'P34 MITGLIED', 1, '0', @p0, 1, GETDATE())", New String("."c, 35) & "S....")
        AdressgruppeAendern("36S", Sub(d) d.txtStelle.Text = "35")
        Assert.Equal(New String("."c, 34) & "S.....", session.Scalar("SELECT AdressenGruppen FROM mAdressen WHERE Suchschluessel = 'P34 MITGLIED'"))
    End Sub

    <Fact>
    Public Sub AnsprechpersonAendernMarkiertIhreZeileUndSpeichert()
        Using boxes As New MessageBoxes
            Dim f = session.ShowStammdaten(Of frmAdressen)()
            AdresseErfassen(f, "P2 KONTAKTE", "Kontakte AG")
            Dim nachNeu = ""
            Using New ModalDialog(Of frmAdressenAnsprechpersonen)(Sub(d)
                                                                      ' The saves run in this order: empty, person A, A
                                                                      ' again unchanged, then person B. None of them may
                                                                      ' give a message.
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.txtCode.Text = "A" : d.txtName.Text = "Anna Alt"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.txtCode.Text = "B" : d.txtName.Text = "Bruno Berg"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      ' the saved person's row is selected and shown, and a change of it is saved
                                                                      nachNeu = d.txtName.Text
                                                                      d.txtName.Text = "Bruno Berg-Meier"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                      d.Close()
                                                                  End Sub)
                ProgramSession.Click(f.btnAnsprechpersonen)
            End Using
            Assert.Equal("Bruno Berg", nachNeu)
            Assert.Equal("Bruno Berg-Meier", session.Scalar("SELECT Name FROM mAdressenAnsprechpersonen WHERE AdressenId = @p0 AND Code = 'B'", AdressenId("P2 KONTAKTE")))
            Assert.Equal("Anna Alt", session.Scalar("SELECT Name FROM mAdressenAnsprechpersonen WHERE AdressenId = @p0 AND Code = 'A'", AdressenId("P2 KONTAKTE")))
            Assert.Empty(boxes.Texts)
            ProgramSession.CloseAdressen(f, boxes)
        End Using
    End Sub

    <Fact>
    Public Sub ZusatzdefinitionZeigtUndSpeichertNurDieDerFirma()
        ' The definition belongs to firm 2. The dialog for firm 1 must neither show it nor save a
        ' copy of it under firm 1.
        session.Scalar("INSERT INTO mAdressenZusatz (Bezeichnung, FirmaId, UpdatedBy, UpdatedDate) VALUES ('P2 Fremdfirma', 2, 1, GETDATE())")
        Using boxes As New MessageBoxes
            Using New ModalDialog(Of frmAdressenZusatzdefinition)(Sub(d)
                                                                      ' Because the other firm's definition is not shown,
                                                                      ' it takes no slot, and the first empty field is
                                                                      ' free for firm 1's own definition.
                                                                      Dim frei = Enumerable.Range(1, 20).Select(Function(i) d.Controls.Find("txtZusDef" & i, True)(0)).First(Function(c) c.Text = "")
                                                                      frei.Text = "P2 Eigene"
                                                                      ProgramSession.Click(d.btnSpeichern)
                                                                  End Sub)
                Using z As New frmAdressenZusatzdefinition
                    z.ShowDialog(session.Main)
                End Using
            End Using
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mAdressenZusatz WHERE Bezeichnung = 'P2 Eigene' AND FirmaId = 1")))
        Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mAdressenZusatz WHERE Bezeichnung = 'P2 Fremdfirma' AND FirmaId = 1")))
    End Sub
End Class
