' Jobs of the menu Extras left after ExtrasTests: Outlook export (E-03) of distribution lists, tasks and appointments
' into the Outlook stand-in's store, from addresses and task entries of the program's database.
<Collection("Program")>
Public Class ExtrasMoreTests
    Private ReadOnly session As ProgramSession
    ''' <summary>
    ''' Shared and named with a new Guid, so every instance of the class (one per test) uses the
    ''' same folder; the store lives in its outlook subfolder, and StoreItems reads from there.
    ''' </summary>
    Private Shared ReadOnly WorkFolder As String = Path.Combine(Path.GetTempPath(), "ixrera-q4-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Shared flag, so Seed runs once per process although the constructor runs for each test; all
    ''' tests of the class then share the seeded rows.
    ''' </summary>
    Private Shared seeded As Boolean

    Public Sub New(s As ProgramSession)
        session = s
        Directory.CreateDirectory(WorkFolder)
        ' Points the program's Outlook store at WorkFolder\outlook, the same path StoreItems
        ' reads.
        Environment.SetEnvironmentVariable("IXRERA_OUTLOOK_STORE", Path.Combine(WorkFolder, "outlook"))
        If Not seeded Then Seed() : seeded = True
    End Sub

    ' Two addresses (one with an e-mail), an employee Q4M, a project Q4-Projekt and an hour service 194401 with two
    ' task entries (FakturenArt 8) of the employee.
    Private Sub Seed()
        ' Only Q4VL1 gets an e-mail; Q4VL2 passes Nothing, and the export test expects it to be
        ' logged as not inserted into the list.
        For Each a In {"Q4VL1", "Q4VL2"}
            session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, SpracheId, Gesperrt, EMail1, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Jürg', @p0, 1, '0', @p1, 1, @p2)", a, If(a = "Q4VL1", "juerg@q4.ch", Nothing), #1/1/2018#)
        Next
        Dim adr = session.Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = 'Q4VL1'")
        session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, StundenAnsatz1, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Q4M', '0', @p1, 100, 1, @p1)", adr, #1/1/2018#)
        session.Scalar("INSERT INTO mProjekte (FirmaId, AdressenId, ProjekteCode, ProjekteNummer, Gesperrt, Status, AnsatzNummer, RabattLeistungen, MWSTBerechnen, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Q4-Projekt', '94401', '0', '0', 1, 0, '1', 1, @p1)", adr, #1/1/2018#)
        session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Gesperrt, Status, StundenAnsatzNr, StundenAnsatz1, MWSTId, UpdatedBy, UpdatedDate) VALUES (1, 194401, 'Q4 Prüfung', 'Q4 Prüfung', 'Std', 1, '0', '0', 1, 150, 2, 1, @p0)", #1/1/2018#)
        ' Two entries on 10 and 12 June 2031, each with Anzahl 1.5 and ZeitIn 09:30, and the day
        ' at the end of Kommentar so the tests can tell them apart; the appointment test expects
        ' start 9:30 and Duration 90, that is 1.5 × 60 minutes.
        For Each d In {#6/10/2031#, #6/12/2031#}
            session.Scalar("INSERT INTO mRapporte (MitarbeiterId, RapporteNummer, RapporteDatum, ProjekteId, LeistungenId, Anzahl, AnsatzNummer, AnsatzBetrag, LeistungenFaktor, LeistungenFlag, FakturenArt, WaehrungId, Kommentar, ZeitIn, UpdatedBy, UpdatedDate) " &
                "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = 'Q4M'), '4401', @p0, (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = 'Q4-Projekt'), (SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = 194401), 1.5, 1, 150, 1, '1', '8', 1, @p1, '09:30', 1, @p0",
                d, "Gespräch mit Müller " & d.Day)
        Next
    End Sub

    ''' <summary>Items of one folder of the Outlook stand-in's store, as their saved XML.</summary>
    Private Shared Function StoreItems(folder As String) As List(Of XElement)
        Dim dir = Path.Combine(WorkFolder, "outlook", folder)
        ' Before any export the folder may not exist; an empty list lets callers count items
        ' without an exception.
        If Not Directory.Exists(dir) Then Return New List(Of XElement)
        Return Directory.GetFiles(dir, "*.xml").Select(Function(f) XElement.Load(f)).ToList()
    End Function

    ''' <summary>Opens the Outlook form as its menu does, with the firm's documents folder (the logs' place) set to ours.</summary>
    Private Function OutlookForm() As frmOutlookSync
        ' PfadDokumente points to WorkFolder only while the menu opens the form and is restored in
        ' Finally, also when opening fails; the logs the tests expect in WorkFolder therefore show
        ' the form takes the path while opening.
        Dim before = session.Scalar("SELECT PfadDokumente FROM mFirma2012 WHERE FirmaId=1")
        session.Scalar("UPDATE mFirma2012 SET PfadDokumente=@p0 WHERE FirmaId=1", WorkFolder)
        Try
            Return session.MenuChild(Of frmOutlookSync)(session.Main.mnuExtOutSync)
        Finally
            session.Scalar("UPDATE mFirma2012 SET PfadDokumente=@p0 WHERE FirmaId=1", before)
        End Try
    End Function

    <Fact>
    Public Sub OutlookExportWritesADistributionListOfTheAddressesWithEMail()
        Using boxes As New MessageBoxes, input As New InputBoxAnswer("Q4 Verteiler")
            Dim f = OutlookForm()
            f.rbExport.Checked = True : f.rbVerteilerliste.Checked = True
            f.cmbVonAdr.Text = "Q4VL1" : f.cmbBisAdr.Text = "Q4VL2"
            ' OK answers the boxes the export shows; the input box is answered with the list name.
            boxes.Answer = DialogResult.OK
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Equal(1, input.Asked)
            Dim list = StoreItems("Contacts").Single(Function(x) x.Element("DLName")?.Value = "Q4 Verteiler")
            Assert.Equal("juerg@q4.ch", list.Element("Members").Value)
            ' The address export writes its log to the temp folder, not to WorkFolder.
            Dim log = IO.File.ReadAllLines(Path.Combine(Path.GetTempPath(), "Outlook_Adressen_Export.txt"), Text.Encoding.Default)
            Assert.Contains(log, Function(l) l.StartsWith("Q4VL1") AndAlso l.EndsWith("wurde in die Verteilerliste eingefügt"))
            Assert.Contains(log, Function(l) l.StartsWith("Q4VL2") AndAlso l.EndsWith("konnte nicht in die Verteilerliste eingefügt werden"))
        End Using
    End Sub

    <Fact>
    Public Sub OutlookExportWritesTheTaskEntriesAsTasksAndAppointments()
        Using boxes As New MessageBoxes
            Dim f = OutlookForm()
            f.rbExport.Checked = True : f.rbAufgaben.Checked = True
            f.cmbVonMit.Text = "Q4M" : f.cmbBisMit.Text = "Q4M"
            f.cmbVonPro.Text = "Q4-Projekt" : f.cmbBisPro.Text = "Q4-Projekt"
            f.dtpVonDat.Value = #6/1/2031# : f.dtpBisDat.Value = #6/30/2031#
            f.cbErinnerung.Checked = True : f.cmbErinnerungsZeit.Text = "08:00"
            boxes.Answer = DialogResult.OK
            ' ShellOpened gives the files opened during the click: each run opens its own log in
            ' WorkFolder.
            Assert.Equal({Path.Combine(WorkFolder, "Outlook_Aufgaben_Export.txt")}, ShellOpened(Sub() ProgramSession.Click(f.btnOK)))
            ' The same employee, project and date criteria are reused for the appointments.
            f.rbTermine.Checked = True
            Assert.Equal({Path.Combine(WorkFolder, "Outlook_Termine_Export.txt")}, ShellOpened(Sub() ProgramSession.Click(f.btnOK)))
            f.Close()
            Assert.Empty(boxes.Texts.Where(Function(t) t.StartsWith("Fehler")))
            ' Sorted by StartDate, so tasks(0) is the entry of 10 June; its reminder is that day
            ' at 08:00.
            Dim tasks = StoreItems("Tasks").Where(Function(x) x.Element("Subject").Value = "194401 - Q4 Prüfung").OrderBy(Function(x) x.Element("StartDate").Value).ToList()
            Assert.Equal(2, tasks.Count)
            Assert.Equal(#6/10/2031#, Date.Parse(tasks(0).Element("StartDate").Value))
            Assert.Equal(#6/10/2031 8:00:00 AM#, Date.Parse(tasks(0).Element("ReminderTime").Value))
            Assert.Contains("Projekt: Q4-Projekt (94401)", tasks(0).Element("Body").Value)
            Assert.Contains("Gespräch mit Müller 10", tasks(0).Element("Body").Value)
            Dim dates = StoreItems("Calendar").Where(Function(x) x.Element("Subject").Value = "Projekt: Q4-Projekt (94401) - 194401-Q4 Prüfung").OrderBy(Function(x) x.Element("Start").Value).ToList()
            Assert.Equal(2, dates.Count)
            ' dates(1) is the entry of 12 June: its start comes from ZeitIn 09:30 and its duration
            ' from Anzahl 1.5 hours.
            Assert.Equal(#6/12/2031 9:30:00 AM#, Date.Parse(dates(1).Element("Start").Value))
            Assert.Equal("90", dates(1).Element("Duration").Value)
            Assert.Contains("Gespräch mit Müller 12", dates(1).Element("Body").Value)
        End Using
    End Sub

    <Fact>
    Public Sub OutlookExportRefusesRangesWithoutEmployeesAddressesOrEntries()
        ' Counted before the runs and compared at the end: the refused runs must add no tasks or
        ' appointments, whatever earlier tests already left in the store.
        Dim tasks = StoreItems("Tasks").Count + StoreItems("Calendar").Count
        Using boxes As New MessageBoxes, input As New InputBoxAnswer("Q4 Leer")
            boxes.Answer = DialogResult.OK
            Dim f = OutlookForm()
            f.rbExport.Checked = True : f.rbAufgaben.Checked = True
            ' No employee lies in Q4X to Q4Y, which gives the first error message.
            f.cmbVonMit.Text = "Q4X" : f.cmbBisMit.Text = "Q4Y"
            f.cmbVonPro.Text = "Q4-Projekt" : f.cmbBisPro.Text = "Q4-Projekt"
            ProgramSession.Click(f.btnOK)
            f.rbTermine.Checked = True
            f.cmbVonMit.Text = "Q4M" : f.cmbBisMit.Text = "Q4M"
            ' The employee is found, but no entries exist in January 2040: the first "Keine Daten"
            ' message.
            f.dtpVonDat.Value = #1/1/2040# : f.dtpBisDat.Value = #1/31/2040#
            ProgramSession.Click(f.btnOK)
            ' A project group that the project (no groups) lacks: both exports find no data.
            session.Scalar("INSERT INTO mProjekteGruppen (Code, Beschreibung, FirmaID, UpdatedBy, UpdatedDate) VALUES ('27Q', 'Q4 Gruppe', 1, 1, GETDATE())")
            Using New ModalDialog(Of frmProjektGruppen)(Sub(d)
                                                             d.lbAll.SelectedItem = d.lbAll.Items.Cast(Of Object).First(Function(x) CStr(x).StartsWith("27Q"))
                                                             ProgramSession.Click(d.btnSelOne)
                                                             ProgramSession.Click(d.btnOK)
                                                         End Sub)
                ' Selects the new group 27Q as a criterion for the following exports.
                ProgramSession.Click(f.btnProGru)
            End Using
            ' Appointments and then tasks with the group selected give the second and third "Keine
            ' Daten".
            ProgramSession.Click(f.btnOK)
            f.rbAufgaben.Checked = True
            ProgramSession.Click(f.btnOK)
            f.rbVerteilerliste.Checked = True
            ' No address in Q4ZZ1 to Q4ZZ2 gives the address error, and no list named Q4 Leer is
            ' saved.
            f.cmbVonAdr.Text = "Q4ZZ1" : f.cmbBisAdr.Text = "Q4ZZ2"
            ProgramSession.Click(f.btnOK)
            f.Close()
            Assert.Equal({"Fehler beim Einlesen der Mitarbeiter", "Keine Daten zu den gewählten Kriterien gefunden!", "Keine Daten zu den gewählten Kriterien gefunden!",
                          "Keine Daten zu den gewählten Kriterien gefunden!", "Fehler beim Einlesen der Adressen"}, boxes.Texts.Where(Function(t) Not t.StartsWith("Wollen Sie")))
            Assert.Equal(tasks, StoreItems("Tasks").Count + StoreItems("Calendar").Count)
            Assert.DoesNotContain(StoreItems("Contacts"), Function(x) x.Element("DLName")?.Value = "Q4 Leer")
        End Using
    End Sub
End Class
