''' <summary>
''' Drives the Extras forms as a user does: ExtrasMenu opens address import and export, the Outlook
''' sync or the admin form through the main menu, controls are set and buttons pressed with
''' ProgramSession.Click, and results are checked in the database through session.Scalar, in files
''' under ExtrasFolder and in the texts collected by MessageBoxes. ModalDialog and InputBoxAnswer
''' answer the dialogs a click opens; ShellOpened gives the files a click opens. The tests share the
''' session's database and one folder per process, so each keeps to its own search keys and numbers,
''' and some set environment variables that lead the forms to their stores.
''' </summary>
<Collection("Program")>
Public Class ExtrasTests
    Private ReadOnly session As ProgramSession
    ''' <summary>
    ''' Shared and named with a new Guid: all instances of the class, one per test, write into the
    ''' same folder, apart from any other run.
    ''' </summary>
    Private Shared ReadOnly ExtrasFolder As String = Path.Combine(Path.GetTempPath(), "ixrera-extras-" & Guid.NewGuid().ToString("N"))

    Public Sub New(s As ProgramSession)
        session = s
        ' Runs for every test; CreateDirectory does nothing when the folder already exists.
        Directory.CreateDirectory(ExtrasFolder)
    End Sub

    ''' <summary>Writes a ;-separated address file in the Adressliste layout (header + rows of 19 fields).</summary>
    Private Shared Function ExtrasAdressDatei(name As String, ParamArray rows As String()) As String
        Dim file = Path.Combine(ExtrasFolder, name)
        ' The header names 19 fields and each row is written as given, so a row needs 18
        ' semicolons; Suchschluessel is field 0 and Ort field 10. Encoding.Default matches the
        ' encoding the tests use when they read the program's files back.
        IO.File.WriteAllLines(file, {"Suchschluessel;Anrede;Name;Vorname;Zusatz1;Zusatz2;Strasse;Postfach;Land;PLZ;Ort;Briefanrede1;Briefanrede2;Kurzadresse;FrauName;FrauVorname;Sprache;x;y"}.Concat(rows), Text.Encoding.Default)
        Return file
    End Function

    ''' <summary>Opens an Extras form through its menu item, as the user does.</summary>
    Private Function ExtrasMenu(Of T As Form)() As T
        Dim m = session.Main
        ' The nested If picks the menu item from T; any type other than the three named ones opens
        ' mnuExtAdmin.
        Return session.MenuChild(Of T)(If(GetType(T) Is GetType(frmAdressenImport), m.mnuExtAdrImp, If(GetType(T) Is GetType(frmAdressenExport), m.mnuExtAdrExp, If(GetType(T) Is GetType(frmOutlookSync), m.mnuExtOutSync, m.mnuExtAdmin))))
    End Function

    ''' <summary>Enters addresses as the user does through Extras > Adressen importieren (Adressliste).</summary>
    Private Function ExtrasImport(ParamArray rows As String()) As List(Of String)
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdressenImport)()
            f.rbAdresse.Checked = True : f.rbAscii.Checked = True
            ' A new file name per call, so imports never reuse an earlier file.
            f.txtFileName.Text = ExtrasAdressDatei("adr-" & Guid.NewGuid().ToString("N") & ".csv", rows)
            ProgramSession.Click(f.btnOK)
            f.Close()
            ' The texts are returned so callers can check the "Total n Adressen importiert."
            ' summary.
            Return boxes.Texts
        End Using
    End Function

    <Fact>
    Public Sub AddressImportInsertsAndUpdatesAndExportWritesThem()
        Assert.Contains("Total 2 Adressen importiert.", ExtrasImport("P8IMP1;Herr;Muster;Hans;;;Weg 1;;CH;8000;Zuerich;Lieber Hans;;Muster Hans;;;;;", "P8IMP2;Frau;Beispiel;Eva;;;Gasse 2;;CH;3000;Bern;;;;;;;;"))
        Assert.Equal("Zuerich", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel=@p0", "P8IMP1"))
        Dim lines As String()
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdressenExport)()
            f.rbAdresse.Checked = True : f.rbAscii.Checked = True
            ' The range covers both imported keys, so the file holds a header and two rows.
            f.cmbVonAdr.Text = "P8IMP1" : f.cmbBisAdr.Text = "P8IMP2"
            f.txtVerzeichnis.Text = ExtrasFolder : f.txtDateiName.Text = "export"
            ' The export appends .TXT to txtDateiName and opens the file it wrote.
            Assert.Equal({Path.Combine(ExtrasFolder, "export.TXT")}, ShellOpened(Sub() ProgramSession.Click(f.btnOK)))
            lines = IO.File.ReadAllLines(Path.Combine(ExtrasFolder, "export.TXT"), Text.Encoding.Default)
            Assert.Equal(3, lines.Length)
            Assert.StartsWith("Suchschluessel", lines(0))
            Assert.StartsWith("P8IMP1;Herr;Muster;Hans;", lines(1))
            f.Close()
        End Using
        ' The exported file read back: with "Mutieren" the existing address is updated.
        Dim back = Path.Combine(ExtrasFolder, "zurueck.csv")
        ' A file with the exported header and only the P8IMP1 row, its Ort changed from Zuerich to
        ' Winterthur, shows the export layout can be imported again.
        IO.File.WriteAllLines(back, {lines(0), lines(1).Replace("Zuerich", "Winterthur")}, Text.Encoding.Default)
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdressenImport)()
            f.rbAdresse.Checked = True : f.rbAscii.Checked = True : f.cbMutieren.Checked = True
            f.txtFileName.Text = back
            ' With cbMutieren the existing key is updated ("Total 1"); the second click, without
            ' it, refuses the key with a message and then reports "Total 0", giving the three
            ' texts in that order.
            ProgramSession.Click(f.btnOK)
            f.cbMutieren.Checked = False
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Equal({"Total 1 Adressen importiert.", "Suchschlüssel <P8IMP1> bereits vorhanden!", "Total 0 Adressen importiert."}, boxes.Texts)
            Assert.Equal("Winterthur", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel=@p0", "P8IMP1"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportWithAllContactCodesKeepsZusatz2AndBriefanredeOfAnAddressWithoutContact()
        ' No contact row is added for this address, so the export with code "alle" must take
        ' Zusatz2 and Briefanrede1 from the address itself.
        session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Zusatz2, Briefanrede1, SpracheId, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, 'Ohnekontakt', 'Hans', 'P34EXPAP', 'Abteilung Bau', 'Lieber Hans', 1, '0', 1, GETDATE())")
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdressenExport)()
            f.rbAdresse.Checked = True : f.rbAscii.Checked = True
            f.cmbVonAdr.Text = "P34EXPAP" : f.cmbBisAdr.Text = "P34EXPAP" : f.cmbCode.Text = "alle"
            f.txtVerzeichnis.Text = ExtrasFolder : f.txtDateiName.Text = "export-alle"
            ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            f.Close()
        End Using
        Dim felder = IO.File.ReadAllLines(Path.Combine(ExtrasFolder, "export-alle.TXT"), Text.Encoding.Default)(1).Split(";"c)
        ' In the header order Zusatz2 is field 5 and Briefanrede1 is field 11, counting from 0.
        Assert.Equal({"Abteilung Bau", "Lieber Hans"}, {felder(5), felder(11)})
    End Sub

    <Fact>
    Public Sub ExportSettingsSavedAndChosenAgainBringBackEveryLineOfTheCriteriaList()
        Using boxes As New MessageBoxes, input As New InputBoxAnswer("P34 Kriterien")
            Dim f = ExtrasMenu(Of frmAdressenExport)()
            f.lbSQL.Items.Add("AND mAdressen.Name ='Meier'")
            f.lbSQL.Items.Add("OR mAdressen.Name ='Huber'")
            ' Saving asks for a name, which InputBoxAnswer gives as "P34 Kriterien".
            ProgramSession.Click(f.btnSaveFunk)
            f.Close()
            ' A fresh form from the menu, so the lines checked below come from choosing the saved
            ' criteria.
            f = ExtrasMenu(Of frmAdressenExport)()
            Using New ModalDialog(Of frmAdressenWahlSQLSuchen)(Sub(w)
                                                                   w.txtBezeichnung.Text = "P34 Kriterien"
                                                                   ProgramSession.Click(w.btnOK)
                                                               End Sub)
                ProgramSession.Click(f.btnWahl)
            End Using
            ' Both lines, the OR line included, must come back in their saved order.
            Assert.Equal({"AND mAdressen.Name ='Meier'", "OR mAdressen.Name ='Huber'"}, f.lbSQL.Items.Cast(Of String)())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OutlookSyncExportsAContactIntoANewFolderAndImportsAContactFromTheStore()
        Dim store = Path.Combine(ExtrasFolder, "outlook")
        ' Process-wide, so it stays set after the test; ExtrasKontakteExport sets the same path.
        Environment.SetEnvironmentVariable("IXRERA_OUTLOOK_STORE", store)
        ExtrasImport("P8OUT1;Herr;Kontakt;Karl;;;Weg 9;;CH;4000;Basel;;;;;;;;")
        ' The firm's documents folder (Datei > Firma bearbeiten) takes the sync's log files.
        Dim before = session.Scalar("SELECT PfadDokumente FROM mFirma2012 WHERE FirmaId=1")
        ' Restored at the end of the test; the import's log is expected in this folder, the
        ' export's in the temp folder.
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente=@p0 WHERE FirmaId=1", ExtrasFolder & "\")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = ExtrasMenu(Of frmOutlookSync)()
            f.rbExport.Checked = True : f.rbKontakte.Checked = True
            f.txtOrdner.Text = "P8Ordner"
            ' btnNeu makes the subfolder in the store's Contacts folder and selects it in
            ' cmbSubfolder for the export.
            ProgramSession.Click(f.btnNeu)
            Assert.True(Directory.Exists(Path.Combine(store, "Contacts", "P8Ordner")))
            Assert.Equal("P8Ordner", f.cmbSubfolder.Text)
            f.cmbVonAdr.Text = "P8OUT1" : f.cmbBisAdr.Text = "P8OUT1"
            ' Each run opens its log: the export's in the temp folder, the import's in the documents folder.
            Assert.Equal({Path.Combine(Path.GetTempPath(), "Outlook_Adressen_Export.txt")}, ShellOpened(Sub() ProgramSession.Click(f.btnOK)))
            ' Exactly one contact file, holding the city of the imported address, lands in the new
            ' subfolder.
            Dim saved = Directory.GetFiles(Path.Combine(store, "Contacts", "P8Ordner"), "*.xml").Select(Function(x) IO.File.ReadAllText(x)).ToList()
            Assert.Single(saved)
            Assert.Contains("Basel", saved(0))

            ' A contact is written straight into the store through the interop types; the import
            ' with "Kein Unterordner" reads it from the main contacts folder.
            Dim ol = New OfficeStandIns.Outlook.Application()
            Dim c As Object = ol.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olContactItem)
            c.FileAs = "P8OLIN" : c.LastName = "Aussen" : c.FirstName = "Olga" : c.MailingAddressCity = "Chur" : c.Body = "Kurze Notiz"
            c.Save()
            f.rbImport.Checked = True
            f.cmbSubfolder.Text = "Kein Unterordner"
            Assert.Equal({Path.Combine(ExtrasFolder, "Outlook_Adressen_Import.txt")}, ShellOpened(Sub() ProgramSession.Click(f.btnOK)))
            ' FileAs becomes the search key, LastName the Name and Body the Bemerkung1 of the new
            ' address.
            Assert.Equal("Aussen", session.Scalar("SELECT Name FROM mAdressen WHERE Suchschluessel=@p0", "P8OLIN"))
            Assert.Equal("Kurze Notiz", session.Scalar("SELECT Bemerkung1 FROM mAdressen WHERE Suchschluessel=@p0", "P8OLIN"))
            f.Close()
        End Using
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente=@p0 WHERE FirmaId=1", before)
    End Sub

    ''' <summary>Exports the addresses of a search-key range as contacts into Outlook's contacts folder; gives the store's contacts.</summary>
    Private Function ExtrasKontakteExport(von As String, bis As String, Optional runs As Integer = 1) As List(Of XElement)
        ' Each call sets the store itself, so it works in whatever order the tests run; GetFiles
        ' at the end reads only the top Contacts folder, not subfolders such as P8Ordner.
        Dim store = Path.Combine(ExtrasFolder, "outlook")
        Environment.SetEnvironmentVariable("IXRERA_OUTLOOK_STORE", store)
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = ExtrasMenu(Of frmOutlookSync)()
            f.rbExport.Checked = True : f.rbKontakte.Checked = True
            f.cmbSubfolder.Text = "Kein Unterordner"
            f.cmbVonAdr.Text = von : f.cmbBisAdr.Text = bis
            ' More than one run repeats the export on the same open form with the same range,
            ' which exercises updating existing contacts.
            For i = 1 To runs
                ShellOpened(Sub() ProgramSession.Click(f.btnOK))
            Next
            f.Close()
            ' No box starting with "Fehler" may appear during any run.
            Assert.Empty(boxes.Texts.Where(Function(t) t.StartsWith("Fehler")))
        End Using
        Return Directory.GetFiles(Path.Combine(store, "Contacts"), "*.xml").Select(Function(x) XElement.Load(x)).ToList()
    End Function

    <Fact>
    Public Sub OutlookSyncExportsAndUpdatesContactsWhoseSearchKeyHoldsAnApostrophe()
        session.NewAddress("P8D'ALESSANDRO") : session.NewAddress("P8DZ")
        ' In Germany (group separator ".") the key keeps its apostrophe; the second run updates the contacts of the first.
        Dim kontakte As List(Of XElement) = Nothing
        ' Two runs under de-DE; Single then fails if the second run added a contact instead of
        ' updating one, or if the key lost or changed its apostrophe.
        ProgramSession.UnderCulture("de-DE", Sub() kontakte = ExtrasKontakteExport("P8D'ALESSANDRO", "P8DZ", 2))
        Assert.Single(kontakte, Function(x) x.Element("FileAs").Value = "P8D'ALESSANDRO")
        Assert.Single(kontakte, Function(x) x.Element("FileAs").Value = "P8DZ")
    End Sub

    <Fact>
    Public Sub OutlookSyncPutsAPhoneOfTypeMIntoTheNewContactsMobileNumber()
        session.NewAddress("P8MOBIL")
        ' Tel1B 'M' with a number in Tel1; the key is unique, so Single finds exactly one contact.
        session.Scalar("UPDATE mAdressen SET Tel1B='M', Tel1='079 123 45 67' WHERE Suchschluessel='P8MOBIL'")
        Dim kontakt = ExtrasKontakteExport("P8MOBIL", "P8MOBIL").Single(Function(x) x.Element("FileAs").Value = "P8MOBIL")
        Assert.Equal("079 123 45 67", kontakt.Element("MobileTelephoneNumber").Value)
    End Sub

    <Fact>
    Public Sub UpdateRoutineUpgradesTheDatabaseAndASecondRunChangesNothing()
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpUpdate
            ProgramSession.Click(f.btnUpdate)
            Assert.Contains("Update SIEMI erfolgreich abgeschlossen.", f.txtInfo.Text)
            ' A second run on the upgraded database must report success as well, with no error
            ' box.
            ProgramSession.Click(f.btnUpdate)
            Assert.Contains("Update SIEMI erfolgreich abgeschlossen.", f.txtInfo.Text)
            Assert.Empty(boxes.Texts.Where(Function(t) t.StartsWith("Fehler")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TransferFlagsOfAnInvoiceRangeAreSetAndTheirInputIsChecked()
        ' Two invoices as the invoicing leaves them (not yet transferred to the Fibu).
        For Each nr In {880001, 880002}
            ' Both invoices start with BuchungFibu and ZahlungFibu '0' and belong to project 1.
            session.Scalar("INSERT INTO mRechnung (FakturenNummer, ProjekteId, BuchungFibu, ZahlungFibu) VALUES (@p0, 1, '0', '0')", nr)
        Next
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpDiverses
            ' An empty range gives the first message.
            f.cmbVonFakNr.Text = "" : f.cmbBisFakNr.Text = ""
            ProgramSession.Click(f.btnFlagEinAus)
            f.cmbVonFakNr.Text = "880001" : f.cmbBisFakNr.Text = "880002"
            ' With neither Leistungen nor Zahlungen chosen, the click gives the second message.
            f.rbSetFlag.Checked = True : f.cbLeistungen.Checked = False : f.cbZahlungen.Checked = False
            ProgramSession.Click(f.btnFlagEinAus)
            ' With Leistungen only, BuchungFibu becomes '1' for both invoices while ZahlungFibu
            ' stays '0'.
            f.cbLeistungen.Checked = True
            ProgramSession.Click(f.btnFlagEinAus)
            ' Take(2) compares only the two input messages, ignoring any later box.
            Assert.Equal({"Bitte zuerst von/bis Fakturen-Nr. auswählen!", "Bitte Leistungen und/oder Zahlungen wählen!"}, boxes.Texts.Take(2))
            Assert.Equal(2, CInt(session.Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer IN (880001, 880002) AND BuchungFibu = '1' AND ZahlungFibu = '0'")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ExtrasFormsRefuseMissingOrWrongInput()
        Dim wrong = Path.Combine(ExtrasFolder, "falsch.csv")
        ' Only two columns, so the import refuses it for its format rather than as an unreadable
        ' file.
        IO.File.WriteAllText(wrong, "Name;Ort" & vbLf & "X;Y" & vbLf)
        Using boxes As New MessageBoxes
            Dim exp = ExtrasMenu(Of frmAdressenExport)()
            exp.txtDateiName.Text = ""
            ProgramSession.Click(exp.btnOK)
            exp.Close()
            Dim imp = ExtrasMenu(Of frmAdressenImport)()
            imp.rbAscii.Checked = True
            imp.txtFileName.Text = Path.Combine(ExtrasFolder, "fehlt.csv")
            ProgramSession.Click(imp.btnOK)
            imp.txtFileName.Text = wrong
            ProgramSession.Click(imp.btnOK)
            imp.Close()
            Dim ol = ExtrasMenu(Of frmOutlookSync)()
            ol.rbExport.Checked = True : ol.rbKontakte.Checked = True
            ' A folder name of one blank counts as empty and gives "Bitte Ordnername eingeben!".
            ol.txtOrdner.Text = " "
            ProgramSession.Click(ol.btnNeu)
            ol.Close()
            ' The four messages follow the order of the clicks above.
            Assert.Equal({"Bitte Speicherort und Dateiname angeben!",
                          "Datei " & Path.Combine(ExtrasFolder, "fehlt.csv") & " kann nicht gelesen werden!",
                          "Datei " & wrong & " hat das falsche Format und kann nicht gelesen werden!",
                          "Bitte Ordnername eingeben!"}, boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub RapporteExportMovesTheEntriesOfTheRangeIntoTheFile()
        ' One entry on 15 March 2030, alone in the range set below, with a two-line comment that
        ' the export must keep on one line.
        session.Scalar("INSERT INTO mRapporte (RapporteNummer, MitarbeiterId, RapporteDatum, ProjekteId, AnsatzNummer, AnsatzBetrag, LeistungenId, LeistungenFlag, LeistungenFaktor, Jahr, Anzahl, WaehrungId, Kommentar, FakturenArt, UpdatedBy, UpdatedDate) " &
                       "VALUES ('P8RAP', 1, @p0, 1, 1, 120, 1, '0', 1, '2030', 2.5, 1, @p1, '0', 1, @p0)", #3/15/2030#, "Zeile 1" & vbCrLf & "Zeile 2")
        ' Rapporte exportieren is open on a station only (the login sets gSIEMIStation there).
        gSIEMIStation = True
        ' Finally resets gSIEMIStation even when an assertion fails, so later tests do not run as
        ' a station.
        Try
            Using boxes As New MessageBoxes
                Dim f = ExtrasMenu(Of frmAdmin)()
                f.TabControl1.SelectedTab = f.tpRapExport
                ' The folder is typed with a trailing "/"; the overwrite question below shows it
                ' in that form.
                f.txtVerzExport.Text = ExtrasFolder & "/" : f.txtDateiExport.Text = "rapporte"
                f.dtpVonRapDat.Value = #3/15/2030# : f.dtpBisRapDat.Value = #3/15/2030#
                Assert.Equal({Path.Combine(ExtrasFolder, "rapporte.TXT")}, ShellOpened(Sub() ProgramSession.Click(f.btnOKRapExport)))
                Dim lines = IO.File.ReadAllLines(Path.Combine(ExtrasFolder, "rapporte.TXT"), Text.Encoding.Default)
                Assert.Equal(2, lines.Length)
                Assert.StartsWith("RapporteId", lines(0))
                Assert.Contains("P8RAP", lines(1))
                ' The line break in Kommentar is written as "##".
                Assert.Contains("Zeile 1##Zeile 2", lines(1))
                ' Exporting removes the entries from mRapporte, so the range is empty afterwards.
                Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE RapporteNummer = 'P8RAP'")))
                ' The same range again: the entries are gone, nothing is exported.
                ProgramSession.Click(f.btnOKRapExport)
                ' The second click asks to overwrite the existing file and then reports that the
                ' range holds no data.
                Assert.Equal({"Wollen Sie die Datei '" & ExtrasFolder & "/rapporte.TXT' überschreiben?", "Keine Daten im gewählten Zeitbereich vorhanden! Es wurden keine Daten exportiert!"}, boxes.Texts)
                gSIEMIStation = False
                f.Close()
            End Using
        Finally
            gSIEMIStation = False
        End Try
    End Sub

    <Fact>
    Public Sub AdminSettingsAreKeptWhenTheFormClosesAndOutOfRangeValuesFallBack()
        ' The main window's place is stored, as its Beenden leaves it: only then the form reads the display values back.
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\IXRERA\Hauptmenu").SetValue("Left", 0)
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            ' KW 1 and Zoom 80 come back unchanged; DPI 200 comes back as 96, the value it falls
            ' back to when out of range.
            f.txtKW.Value = 1 : f.txtDPI.Value = 200 : f.txtZoom.Value = 80 : f.cbDicAus.Checked = True
            f.Close()
            ' Lets the closing form finish before the menu opens a new one.
            Application.DoEvents()
            f = ExtrasMenu(Of frmAdmin)()
            Try
                Assert.Equal({1, 96, 80}, {CInt(f.txtKW.Value), CInt(f.txtDPI.Value), CInt(f.txtZoom.Value)})
                Assert.True(f.cbDicAus.Checked)
            Finally
                ' Puts KW, Zoom and cbDicAus back before closing, also when an assertion fails.
                f.txtKW.Value = 0 : f.txtZoom.Value = 2 : f.cbDicAus.Checked = False
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub DataIntegrityFillsMissingValuesAndDeletedTasksAreRemoved()
        ' An entry with no Rabatt and no ProAnzahl, which btnDBrefresh must fill with 0 and 1.
        session.Scalar("INSERT INTO mRapporte (RapporteNummer, RapporteDatum, FakturenArt) VALUES ('P8INT', @p0, '0')", #4/1/2031#)
        ' A task row found again only by its Dauer of 88.5, which btnDelDef must remove.
        session.Scalar("INSERT INTO mPendenzenliste (MitarbeiterId, PendenzArtenId, Status, UpdatedBy, UpdatedDate, Dauer) VALUES (1, 1, '1', 1, @p0, 88.5)", #4/1/2031#)
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpUpdate
            ProgramSession.Click(f.btnDBrefresh)
            Assert.Contains("Überprüfung der Datenintegrität erfolgreich abgeschlossen!", f.txtInfo.Text)
            ' Replace removes ".0" from the text, so "0.0/1.0" becomes "0/1".
            Assert.Equal("0/1", session.Scalar("SELECT CAST(Rabatt AS varchar(5)) + '/' + CAST(ProAnzahl AS varchar(5)) FROM mRapporte WHERE RapporteNummer = 'P8INT'").ToString().Replace(".0", ""))
            ProgramSession.Click(f.btnDelDef)
            Assert.Contains("Die gelöschten Daten wurden definitiv entfernt!", f.txtInfo.Text)
            Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenliste WHERE Dauer = 88.5")))
            Assert.Empty(boxes.Texts.Where(Function(t) t.StartsWith("Fehler")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SageDebtorsAreImportedAsAddressesAndAWrongClientIsRefused()
        ' A Sage 50 client (the stand-in's store) with one debtor and one creditor.
        Dim client = Path.Combine(ExtrasFolder, "sage", "P8Mandant")
        Directory.CreateDirectory(client)
        ' PK.txt holds tab-separated Key=Value accounts, a debtor (IstKredi=False) and a creditor;
        ' each AdressID points to an ID in Adressen.txt.
        IO.File.WriteAllLines(Path.Combine(client, "PK.txt"), {"PkNr=1001" & vbTab & "AdressID=7" & vbTab & "KontoNr=1100" & vbTab & "Bezeichnung=P8SAGEPRO" & vbTab & "KundenNr=K7" & vbTab & "IstKredi=False",
                                                                "PkNr=2001" & vbTab & "AdressID=8" & vbTab & "KontoNr=2000" & vbTab & "Bezeichnung=P8KREDI" & vbTab & "IstKredi=True"})
        IO.File.WriteAllLines(Path.Combine(client, "Adressen.txt"), {"ID=7" & vbTab & "Firma=P8 Sage AG" & vbTab & "Strasse=Seeweg 3" & vbTab & "PLZ=6000" & vbTab & "Ort=Luzern" & vbTab & "Land=CH",
                                                                      "ID=8" & vbTab & "Firma=P8 Lieferant" & vbTab & "Ort=Olten"})
        ' The variable names the parent folder; the label below gives a path ending in the
        ' client's folder name, which the test expects to be found under it.
        Environment.SetEnvironmentVariable("IXRERA_SAGE50", Path.GetDirectoryName(client))
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpDiverses
            ' A client folder that does not exist gives the first message.
            f.lblSage50Mandant.Text = "C:\Sage\Fehlt"
            ProgramSession.Click(f.btnSageDebi)
            f.lblSage50Mandant.Text = "C:\Sage\P8Mandant" : f.cbnurAdressen.Checked = True
            ProgramSession.Click(f.btnSageDebi)
            Assert.Equal("Sage50 Mandant konnte nicht geöffnet werden!", boxes.Texts.First())
            ' The new address's search key is the company name in capitals; the creditor at Olten
            ' is not imported.
            Assert.Contains("- Neue Adresse: P8 SAGE AG", f.txtInfo2.Text)
            Assert.Equal("Luzern", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel = 'P8 SAGE AG'"))
            Assert.Equal(0, CInt(session.Scalar("SELECT COUNT(*) FROM mAdressen WHERE Ort = 'Olten'")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SageImportRunTwiceCreatesTheProjectOfADebtorOnce()
        ' The account's description differs from its address's company name, which is the project code.
        Dim client = Path.Combine(ExtrasFolder, "sage", "P8Projekte")
        Directory.CreateDirectory(client)
        IO.File.WriteAllLines(Path.Combine(client, "PK.txt"), {"PkNr=1003" & vbTab & "AdressID=9" & vbTab & "KontoNr=1100" & vbTab & "Bezeichnung=P8KONTO" & vbTab & "KundenNr=K9" & vbTab & "IstKredi=False"})
        IO.File.WriteAllLines(Path.Combine(client, "Adressen.txt"), {"ID=9" & vbTab & "Firma=P8 Projekt AG" & vbTab & "PLZ=6300" & vbTab & "Ort=Zug" & vbTab & "Land=CH"})
        Environment.SetEnvironmentVariable("IXRERA_SAGE50", Path.GetDirectoryName(client))
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpDiverses
            ' cbnurAdressen is off, so the import also creates the debtor's project.
            f.lblSage50Mandant.Text = "C:\Sage\P8Projekte" : f.cbnurAdressen.Checked = False
            ProgramSession.Click(f.btnSageDebi)
            ' The second run must find the project made by the first: one P8 PROJEKT AG project
            ' and no messages.
            ProgramSession.Click(f.btnSageDebi)
            Assert.Empty(boxes.Texts)
            Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mProjekte WHERE ProjekteCode = 'P8 PROJEKT AG'")))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TransferFlagsLeaveTheInvoicesOfAnotherFirmAlone()
        ' SCOPE_IDENTITY gives the new project's id; one project belongs to firm 1, the other to
        ' firm 2.
        Dim own = CInt(session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (1, 'P8FLAG1', 'P8FLAG1', 1, 1, '0', '0', '', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)"))
        Dim other = CInt(session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (2, 'P8FLAG2', 'P8FLAG2', 1, 1, '0', '0', '', 1, GETDATE()); SELECT CAST(SCOPE_IDENTITY() AS int)"))
        session.Scalar("INSERT INTO mRechnung (FakturenNummer, ProjekteId, BuchungFibu, ZahlungFibu) VALUES (880101, @p0, '0', '0')", own)
        session.Scalar("INSERT INTO mRechnung (FakturenNummer, ProjekteId, BuchungFibu, ZahlungFibu) VALUES (880102, @p0, '0', '0')", other)
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdmin)()
            f.TabControl1.SelectedTab = f.tpDiverses
            ' The range covers both invoices, yet only the invoice of firm 1 gets BuchungFibu '1'.
            f.cmbVonFakNr.Text = "880101" : f.cmbBisFakNr.Text = "880102"
            f.rbSetFlag.Checked = True : f.cbLeistungen.Checked = True : f.cbZahlungen.Checked = False
            ProgramSession.Click(f.btnFlagEinAus)
            Assert.Equal("1", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = 880101"))
            Assert.Equal("0", session.Scalar("SELECT BuchungFibu FROM mRechnung WHERE FakturenNummer = 880102"))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AddressImportWithUpdateLeavesTheSameKeyOfAnotherCompany()
        ' Firm 2 already holds the key P8IMPFREMD.
        session.Scalar("INSERT INTO mAdressen (FirmaID, Suchschluessel, Name, Ort, Status, Gesperrt) VALUES (2, 'P8IMPFREMD', 'Fremd', 'Basel', '0', '0')")
        Dim datei = ExtrasAdressDatei("fremd.csv", "P8IMPFREMD;Herr;Eigen;Hans;;;Weg 1;;CH;8000;Zuerich;;;;;;;;")
        Using boxes As New MessageBoxes
            Dim f = ExtrasMenu(Of frmAdressenImport)()
            f.rbAdresse.Checked = True : f.rbAscii.Checked = True : f.cbMutieren.Checked = True
            f.txtFileName.Text = datei
            ' Even with cbMutieren, the row of firm 2 is not updated; the import adds a new firm 1
            ' address instead, reported as "Total 1".
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Equal({"Total 1 Adressen importiert."}, boxes.Texts)
        End Using
        Assert.Equal("Basel", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel = 'P8IMPFREMD' AND FirmaID = 2"))
        Assert.Equal("Zuerich", session.Scalar("SELECT Ort FROM mAdressen WHERE Suchschluessel = 'P8IMPFREMD' AND FirmaID = 1"))
    End Sub
End Class
