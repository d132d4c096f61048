Imports Infragistics.Win.UltraWinEditors

' Jobs of the menu Rapporte (R-01..R-07): time and service entry, copying, rate/factor/code changes and the
' task list, run through the forms as the menus open them.
<Collection("Program")>
Public Class RapporteTests
    Private ReadOnly session As ProgramSession
    Private Shared rapSeeded As Boolean

    Public Sub New(s As ProgramSession)
        session = s
        If Not rapSeeded Then RapSeed() : rapSeeded = True
    End Sub

    ' Two employees (P4A, P4B), two projects (P4-Alpha, P4-Beta) and two hour services (194001, 194002); the administrator's
    ' status gets the Rapporte menus, and a login with the task-list option sets gPendenzenverwaltung.
    Private Sub RapSeed()
        gPendenzenverwaltung = True
        session.GrantMenus("mnuRapporte", "mnuRapporteBearbeiten", "mnuRapporteKopieren", "mnuRapporteStdAnp", "mnuRapporteLstAnp", "mnuRapporteLstCodeAnp", "mnuRapporteProAnp", "mnuRapportePendenzenliste")
        session.NewEmployee("P4A") : session.NewEmployee("P4B")
        session.NewProject("P4-Alpha", "94001") : session.NewProject("P4-Beta", "94002")
        session.NewService(194001, "P4 Beratung") : session.NewService(194002, "P4 Planung")
    End Sub

    Private Function RapCount(where As String, ParamArray args As Object()) As Integer
        Return CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId WHERE " & where, args))
    End Function

    ' R-01 (opened through the main window's RapportErfassungAnzeigen, M-06): a new entry typed in for an employee and day
    ' is saved with the service's rate; date and project stay for the next one.
    <Fact>
    Public Sub R01_M06_NewEntryIsSavedAndShown()
        session.NewService(9401, "P4 Kurz")
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "P4A", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 3, f.dtpRapDat)
                ProgramSession.TypeInto(f.dtpRapDat, #3/2/2020#, f.cmbProjekteCode)
                ProgramSession.TypeInto(f.cmbProjekteCode, "P4-Alpha", f.cmbLeistungscode)
                ProgramSession.TypeInto(f.cmbLeistungscode, "194001 - P4 Beratung", f.uneAnzahl)
                ProgramSession.TypeInto(f.uneAnzahl, 2.5, f.txtKommentar)
                ProgramSession.TypeInto(f.txtKommentar, "Besprechung P4")
                ProgramSession.Click(f.btnNeuSave)
                Assert.Empty(boxes.Texts)
                Assert.Equal(150.0, CDbl(session.Scalar("SELECT AnsatzBetrag FROM mRapporte WHERE Kommentar = 'Besprechung P4' AND Anzahl = 2.5 AND RapporteDatum = @p0", #3/2/2020#)))
                Assert.Equal("1 Eintrag gefunden", f.ToolStripStatusLabel2.Text)
                Assert.Equal(#3/2/2020#, CDate(f.dtpRapDat.Value))
                Assert.Equal("P4-Alpha", f.cmbProjekteCode.Text)
                ' Anzahl 0 is asked about (here refused), also for the administrator before the lock date.
                ProgramSession.TypeInto(f.cmbLeistungscode, "194001 - P4 Beratung", f.uneAnzahl)
                ProgramSession.TypeInto(f.uneAnzahl, 0, f.txtKommentar)
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal({"Wollen Sie die Leistung mit Anzahl 0 speichern?"}, boxes.Texts)
                ' A service code of four digits is saved as that service.
                ProgramSession.TypeInto(f.cmbLeistungscode, "9401 - P4 Kurz", f.uneAnzahl)
                ProgramSession.TypeInto(f.uneAnzahl, 1, f.txtKommentar)
                ProgramSession.TypeInto(f.txtKommentar, "Kurz P4")
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal(9401, CInt(session.Scalar("SELECT LeistungenCode FROM mRapporte INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId WHERE Kommentar = 'Kurz P4'")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-02: all services of one employee's report are copied to the other employee's report, shifted by days.
    <Fact>
    Public Sub R02_CopyShiftsEntriesToOtherEmployee()
        session.NewEntry("P4B", 7, #4/6/2020#, "P4-Alpha", 194001, 3, "P4 Eintrag")
        session.NewEntry("P4B", 7, #4/7/2020#, "P4-Alpha", 194002, 1.5, "P4 Eintrag", ansatz:=180)
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = session.MenuChild(Of frmRapporteKopieren)(session.Main.mnuRapporteKopieren)
            Try
                ProgramSession.TypeInto(f.cmbVonMit, "P4B", f.uneVonRapNr)
                ProgramSession.TypeInto(f.uneVonRapNr, 7, f.cmbNachMit)
                ProgramSession.TypeInto(f.cmbNachMit, "P4A", f.uneNachRapNr)
                ProgramSession.TypeInto(f.uneNachRapNr, 7, f.uneJahr)
                ProgramSession.TypeInto(f.uneJahr, 2020, f.uneTage)
                ProgramSession.TypeInto(f.uneTage, 7, f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Die Rapporte wurden erfolgreich kopiert!", boxes.Texts)
                Assert.Equal(1, RapCount("Kurzzeichen = 'P4A' AND RapporteNummer = '7' AND RapporteDatum = @p0 AND Anzahl = 3", #4/13/2020#))
                Assert.Equal(1, RapCount("Kurzzeichen = 'P4A' AND RapporteNummer = '7' AND RapporteDatum = @p0 AND Anzahl = 1.5", #4/14/2020#))
                Assert.Equal(2, RapCount("Kurzzeichen = 'P4B' AND RapporteNummer = '7'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' The firm's lock date (Firma bearbeiten, "Sperren bis") for the time of a test.
    Private Class RapLockDate
        Implements IDisposable
        Private ReadOnly before As Date = gSIEMISperrenBis
        Public Sub New(d As Date)
            gSIEMISperrenBis = d
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            gSIEMISperrenBis = before
        End Sub
    End Class

    ' Sets the ranges the four change forms share: projects, employees, services and period.
    Private Shared Sub RapRanges(f As Form, vonPro As String, bisPro As String, mit As String, von As Date, bis As Date)
        Dim c = Function(n As String) f.Controls.Find(n, True).FirstOrDefault()
        If c("cmbBisPro") IsNot Nothing Then ProgramSession.TypeInto(c("cmbVonPro"), vonPro) : ProgramSession.TypeInto(c("cmbBisPro"), bisPro) Else ProgramSession.TypeInto(c("cmbVonPro"), vonPro)
        ProgramSession.TypeInto(c("cmbVonMit"), mit) : ProgramSession.TypeInto(c("cmbBisMit"), mit)
        If c("cmbVonLst") IsNot Nothing Then
            Dim v = CType(c("cmbVonLst"), UltraComboEditor), b = CType(c("cmbBisLst"), UltraComboEditor)
            ProgramSession.TypeInto(v, v.Items(0).DisplayText) : ProgramSession.TypeInto(b, b.Items(b.Items.Count - 1).DisplayText)
        End If
        ProgramSession.TypeInto(c("dtpVonDat"), von) : ProgramSession.TypeInto(c("dtpBisDat"), bis, c("btnOK"))
    End Sub

    ' R-03: the old hourly rate of open services in the ranges is replaced by the new one; other rates stay, and so
    ' does an entry of another firm whose employee and project have the same codes. The range starts at a short code.
    <Fact>
    Public Sub R03_RatesReplacedInRanges()
        session.NewEntry("P4B", 31, #5/3/2021#, "P4-Beta", 194002, 2, "P4 Eintrag", ansatz:=180)
        session.NewEntry("P4B", 31, #5/4/2021#, "P4-Beta", 194001, 2, "P4 Eintrag")
        session.NewEntry("P4B", 31, #6/4/2021#, "P4-Beta", 194002, 2, "P4 Eintrag", ansatz:=180)
        session.Scalar("INSERT INTO mMitarbeiter (FirmaId, Kurzzeichen, Status, UpdatedBy, UpdatedDate) VALUES (2, 'P4B', '0', 1, @p0); " &
            "INSERT INTO mProjekte (FirmaId, AdressenId, ProjekteCode, Gesperrt, Status, UpdatedBy, UpdatedDate) VALUES (2, 1, 'P4-Beta', '0', '0', 1, @p0); " &
            "INSERT INTO mRapporte (MitarbeiterId, ProjekteId, LeistungenId, RapporteNummer, RapporteDatum, Anzahl, AnsatzBetrag, FakturenArt, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MAX(MitarbeiterId) FROM mMitarbeiter), (SELECT MAX(ProjekteId) FROM mProjekte), LeistungenId, '39', @p1, 2, 180, '0', 1, @p0 FROM mLeistungen WHERE LeistungenCode = 194002",
            #1/1/2018#, #5/3/2021#)
        session.NewService(41, "P4 Kurz")
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmRapStdAnp)(session.Main.mnuRapporteStdAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4B", #5/1/2021#, #5/31/2021#)
                ProgramSession.TypeInto(f.rbOffene, "") : f.rbOffene.Checked = True
                ProgramSession.TypeInto(f.txtAnsatzAlt, 180) : ProgramSession.TypeInto(f.txtAnsatzNeu, 200, f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Stundenansätze angepasst!", boxes.Texts)
                Assert.Equal(1, RapCount("Kurzzeichen = 'P4B' AND RapporteNummer = '31' AND AnsatzBetrag = 200 AND RapporteDatum = @p0", #5/3/2021#))
                Assert.Equal(2, RapCount("Kurzzeichen = 'P4B' AND RapporteNummer = '31' AND AnsatzBetrag <> 200"))
                Assert.Equal(180.0, CDbl(session.Scalar("SELECT AnsatzBetrag FROM mRapporte WHERE RapporteNummer = '39'")))
            Finally
                f.Close()
                session.Scalar("DELETE FROM mRapporte WHERE RapporteNummer = '39'; DELETE FROM mMitarbeiter WHERE FirmaId = 2 AND Kurzzeichen = 'P4B'; DELETE FROM mProjekte WHERE FirmaId = 2 AND ProjekteCode = 'P4-Beta'; DELETE FROM mLeistungen WHERE LeistungenCode = 41")
            End Try
        End Using
    End Sub

    ' R-04: the service factor of open services in the ranges is changed from the old to the new value; entries
    ' outside the period stay.
    <Fact>
    Public Sub R04_FactorChangedInRanges()
        session.NewEntry("P4A", 41, #6/7/2021#, "P4-Beta", 194001, 4, "P4 Eintrag")
        session.NewEntry("P4A", 41, #7/7/2021#, "P4-Beta", 194001, 4, "P4 Eintrag")
        session.NewEntry("P4A", 41, #6/2/2021#, "P4-Beta", 194001, 4, "P4 Eintrag")
        Using boxes As New MessageBoxes, lock As New RapLockDate(#6/5/2021#)
            Dim f = session.MenuChild(Of frmRapLstAnp)(session.Main.mnuRapporteLstAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4A", #6/1/2021#, #6/30/2021#)
                ProgramSession.TypeInto(f.txtFaktorAlt, 1) : ProgramSession.TypeInto(f.txtFaktorNeu, 1.5, f.btnOK)
                ProgramSession.Click(f.btnOK)
                ' The administrator's change passes the lock date (status > 2 is bound: R04_LockDateBindsStatusAboveTwo).
                Assert.Contains("Leistungsfaktor bei 2 Leistungen angepasst!", boxes.Texts)
                Assert.Equal(1.5, CDbl(session.Scalar("SELECT LeistungenFaktor FROM mRapporte WHERE RapporteNummer = '41' AND RapporteDatum = @p0", #6/7/2021#)))
                Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE RapporteNummer = '41' AND LeistungenFaktor = 1")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' Lock date (the change forms follow the program's rule): a user with status > 2 leaves the services before the
    ' firm's "Sperren bis" alone; the administrator's change passes it (R04_FactorChangedInRanges).
    <Fact>
    Public Sub R04_LockDateBindsStatusAboveTwo()
        session.NewEntry("P4B", 42, #6/2/2021#, "P4-Alpha", 194001, 4, "P4 Eintrag")
        Dim status = gStatus
        Using boxes As New MessageBoxes, lock As New RapLockDate(#6/5/2021#)
            gStatus = 3
            Dim f = session.MenuChild(Of frmRapLstAnp)(session.Main.mnuRapporteLstAnp)
            Try
                RapRanges(f, "P4-Alpha", "P4-Alpha", "P4B", #6/1/2021#, #6/30/2021#)
                ProgramSession.TypeInto(f.txtFaktorAlt, 1) : ProgramSession.TypeInto(f.txtFaktorNeu, 2, f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Es wurden keine Leistungsfaktoren angepasst!", boxes.Texts)
                Assert.Equal(1.0, CDbl(session.Scalar("SELECT LeistungenFaktor FROM mRapporte WHERE RapporteNummer = '42'")))
            Finally
                gStatus = status
                f.Close()
            End Try
        End Using
    End Sub

    ' R-05: open services of the old service code are booked on the new code; the same code twice is refused.
    <Fact>
    Public Sub R05_ServiceCodeChanged()
        session.NewEntry("P4A", 51, #8/2/2021#, "P4-Beta", 194001, 1, "P4 Eintrag")
        Using boxes As New MessageBoxes, lock As New RapLockDate(#1/1/2021#)
            Dim f = session.MenuChild(Of frmRapLstCodeAnp)(session.Main.mnuRapporteLstCodeAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4A", #8/1/2021#, #8/31/2021#)
                ProgramSession.TypeInto(f.cmbLstAlt, "194001 - P4 Beratung") : ProgramSession.TypeInto(f.cmbLstNeu, "194001 - P4 Beratung", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Alter und neuer Leistungscode sind gleich!", boxes.Texts)
                ProgramSession.TypeInto(f.cmbLstNeu, "194002 - P4 Planung", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Leistungscode bei 1 Leistungen angepasst!", boxes.Texts)
                Assert.Equal(194002, CInt(session.Scalar("SELECT LeistungenCode FROM mRapporte INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId WHERE RapporteNummer = '51'")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-06: open services of one project are moved to another; invoiced ones stay.
    <Fact>
    Public Sub R06_OpenServicesMovedToOtherProject()
        session.NewEntry("P4B", 61, #9/6/2021#, "P4-Beta", 194001, 1, "P4 Eintrag")
        session.NewEntry("P4B", 61, #9/7/2021#, "P4-Beta", 194001, 1, "P4 Eintrag", "1")
        Using boxes As New MessageBoxes, lock As New RapLockDate(#1/1/2021#)
            Dim f = session.MenuChild(Of frmRapProAnp)(session.Main.mnuRapporteProAnp)
            Try
                RapRanges(f, "P4-Beta", "", "P4B", #9/1/2021#, #9/30/2021#)
                ProgramSession.TypeInto(f.cmbNachPro, "P4-Beta", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Von Projekt und nach Projekt sind gleich!", boxes.Texts)
                ProgramSession.TypeInto(f.cmbNachPro, "P4-Alpha", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("1 Leistungen verschoben!", boxes.Texts)
                Assert.Equal("P4-Alpha", session.Scalar("SELECT ProjekteCode FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId WHERE RapporteNummer = '61' AND FakturenArt = '0'"))
                Assert.Equal("P4-Beta", session.Scalar("SELECT ProjekteCode FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId WHERE RapporteNummer = '61' AND FakturenArt = '1'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 (opened through the main window's PendenzenListeAnzeigen, M-07): a task entered in the Pendenzenliste is saved
    ' (the missing type refused first); marking it done saves the done date and, with a repetition of 3 months, adds the
    ' next task with its deadline 3 months later.
    <Fact>
    Public Sub R07_TaskSavedAndRepeatedWhenDone()
        If CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzArten WHERE Art = 'P4 Steuern'")) = 0 Then
            session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, UpdatedBy, UpdatedDate) VALUES ('P4 Steuern', '0', 1, 0, 1, @p0)", #1/1/2018#)
        End If
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = session.MenuChild(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "P4B")
                ProgramSession.Click(f.btnNeuSave)
                ProgramSession.TypeInto(f.cmbSachbearbeiter, "P4B")
                ProgramSession.TypeInto(f.cmbProjekteCode, "P4-Alpha")
                ProgramSession.TypeInto(f.dtpDatFrist, #3/31/2022#)
                ProgramSession.TypeInto(f.txtBemerkungen, "P4 Steuererklärung")
                ProgramSession.TypeInto(f.uneWiederholung, 3)
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal({"Bitte Pendenzart erfassen!"}, boxes.Texts)
                ProgramSession.TypeInto(f.cmbArt, "P4 Steuern")
                ProgramSession.TypeInto(f.uneWiederholung, 3)
                ProgramSession.Click(f.btnNeuSave)
                Assert.Single(boxes.Texts)
                Assert.Equal(1, f.DataGridPendenzenMit.Rows.Count)
                f.DataGridPendenzenMit.DisplayLayout.Rows(0).Selected = True
                Application.DoEvents()
                ProgramSession.Click(f.btnErledigt)
                Assert.Equal(#3/31/2022#, CDate(session.Scalar("SELECT DatumFrist FROM mPendenzenListe WHERE Bemerkung = 'P4 Steuererklärung' AND DatumErledigt IS NOT NULL")))
                Assert.Equal(#6/30/2022#, CDate(session.Scalar("SELECT DatumFrist FROM mPendenzenListe WHERE Bemerkung = 'P4 Steuererklärung' AND DatumErledigt IS NULL")))
                Assert.Equal(2, f.DataGridPendenzenMit.Rows.Count)
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
