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

    ' Two employees (P4A, P4B), two projects (P4-Alpha, P4-Beta) and two hour services (194001, 194002).
    Private Sub RapSeed()
        ' Rights of the administrator's status on the Rapporte menus, as frmBenutzer grants them; a login with the
        ' task-list option sets gPendenzenverwaltung.
        For Each m In {"mnuRapporte", "mnuRapporteBearbeiten", "mnuRapporteKopieren", "mnuRapporteStdAnp", "mnuRapporteLstAnp", "mnuRapporteLstCodeAnp", "mnuRapporteProAnp", "mnuRapportePendenzenliste"}
            If CInt(session.Scalar("SELECT COUNT(*) FROM mMenu2 WHERE MenuName = @p0", m)) = 0 Then session.Scalar("INSERT INTO mMenu2 (MenuName, Anzeige, Beschreibung, MenuLevel) VALUES (@p0, @p0, @p0, '300000')", m)
            session.Scalar("INSERT INTO mStatusFunktion2 (StatusId, FirmaId, MenuId, StatusFlag) SELECT 1, 1, MenuId, '1' FROM mMenu2 WHERE MenuName = @p0", m)
        Next
        gPendenzenverwaltung = True
        session.Main.Zugriffsrechte()
        For Each k In {"P4A", "P4B"}
            session.Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Test', @p0, '0', 1, @p1)", "Mitarbeiter " & k, #1/1/2018#)
            Dim adr = session.Scalar("SELECT MAX(AdressenId) FROM mAdressen")
            session.Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, StundenAnsatz1, StundenAnsatz2, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, '0', @p2, 100, 120, 1, @p2)", adr, k, #1/1/2018#)
        Next
        For Each p In {"P4-Alpha", "P4-Beta"}
            session.Scalar("INSERT INTO mProjekte (FirmaId, AdressenId, ProjekteCode, ProjekteNummer, Gesperrt, Status, AnsatzNummer, RabattLeistungen, MWSTBerechnen, UpdatedBy, UpdatedDate) VALUES (1, 1, @p0, @p1, '0', '0', 1, 0, '1', 1, @p2)", p, If(p = "P4-Alpha", "94001", "94002"), #1/1/2018#)
        Next
        For Each l In {194001, 194002}
            session.Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Gesperrt, Status, StundenAnsatzNr, StundenAnsatz1, StundenAnsatz2, MWSTId, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, @p1, 'Std', 1, '0', '0', 1, 150, 180, 2, 1, @p2)", l, If(l = 194001, "P4 Beratung", "P4 Planung"), #1/1/2018#)
        Next
    End Sub

    ' An open (not invoiced) entry as the Rapporte window stores it, for the jobs that work on existing entries.
    Private Sub RapEntry(kurz As String, rapNr As Integer, datum As Date, projekt As String, lst As Integer, anzahl As Double, ansatz As Double, Optional art As String = "0")
        session.Scalar("INSERT INTO mRapporte (MitarbeiterId, RapporteNummer, RapporteDatum, ProjekteId, LeistungenId, Anzahl, AnsatzNummer, AnsatzBetrag, LeistungenFaktor, LeistungenFlag, FakturenArt, ProAnzahl, Rabatt, AnzahlFW, WaehrungId, Kommentar, ZeitIn, ZeitOut, Visum1, Visum2, SternFak, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), @p1, @p2, (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p3), (SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = @p4), @p5, 1, @p6, 1, '1', @p7, 1, 0, 0, 1, 'P4 Eintrag', '08:00', '', 0, 0, 0, 1, @p2",
            kurz, CStr(rapNr), datum, projekt, lst, anzahl, ansatz, art)
    End Sub

    Private Function RapCount(where As String, ParamArray args As Object()) As Integer
        Return CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId WHERE " & where, args))
    End Function

    Private Function RapMenuOpen(Of T As Form)(item As ToolStripMenuItem) As T
        item.PerformClick()
        Application.DoEvents()
        Return session.Main.MdiChildren.OfType(Of T)().Single()
    End Function

    ' Types into a control as the user does: focus, value, then leave it for the next control.
    Private Shared Sub RapType(c As Control, value As Object, Optional leaveTo As Control = Nothing)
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

    ' Screenshot of the screen for a look at the result (only when RAP_SHOTS names a folder).
    Private Shared Sub RapShot(name As String)
        Dim dir = Environment.GetEnvironmentVariable("RAP_SHOTS")
        If dir Is Nothing Then Exit Sub
        For Each f In Application.OpenForms.OfType(Of mdiSIEMI)() : f.Bounds = New Rectangle(0, 0, 1600, 1200) : Next
        For i = 1 To 10 : Application.DoEvents() : Threading.Thread.Sleep(30) : Next
        System.Diagnostics.Process.Start("import", "-window root " & Path.Combine(dir, name & ".png")).WaitForExit()
    End Sub

    ' R-01: a new entry typed in for an employee and day is saved with the service's rate; date and project stay for the next one.
    <Fact>
    Public Sub R01_NewEntryIsSavedAndShown()
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = RapMenuOpen(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                RapType(f.cmbKurzzeichen, "P4A", f.uneRapNr)
                RapType(f.uneRapNr, 3, f.dtpRapDat)
                RapType(f.dtpRapDat, #3/2/2020#, f.cmbProjekteCode)
                RapType(f.cmbProjekteCode, "P4-Alpha", f.cmbLeistungscode)
                RapType(f.cmbLeistungscode, "194001 - P4 Beratung", f.uneAnzahl)
                RapType(f.uneAnzahl, 2.5, f.txtKommentar)
                RapType(f.txtKommentar, "Besprechung P4")
                ProgramSession.Click(f.btnNeuSave)
                RapShot("r01-saved")
                Assert.Empty(boxes.Texts)
                Assert.Equal(150.0, CDbl(session.Scalar("SELECT AnsatzBetrag FROM mRapporte WHERE Kommentar = 'Besprechung P4' AND Anzahl = 2.5 AND RapporteDatum = @p0", #3/2/2020#)))
                Assert.Equal("1 Eintrag gefunden", f.ToolStripStatusLabel2.Text)
                Assert.Equal(#3/2/2020#, CDate(f.dtpRapDat.Value))
                Assert.Equal("P4-Alpha", f.cmbProjekteCode.Text)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-02: all services of one employee's report are copied to the other employee's report, shifted by days.
    <Fact>
    Public Sub R02_CopyShiftsEntriesToOtherEmployee()
        RapEntry("P4B", 7, #4/6/2020#, "P4-Alpha", 194001, 3, 150)
        RapEntry("P4B", 7, #4/7/2020#, "P4-Alpha", 194002, 1.5, 180)
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = RapMenuOpen(Of frmRapporteKopieren)(session.Main.mnuRapporteKopieren)
            Try
                RapType(f.cmbVonMit, "P4B", f.uneVonRapNr)
                RapType(f.uneVonRapNr, 7, f.cmbNachMit)
                RapType(f.cmbNachMit, "P4A", f.uneNachRapNr)
                RapType(f.uneNachRapNr, 7, f.uneJahr)
                RapType(f.uneJahr, 2020, f.uneTage)
                RapType(f.uneTage, 7, f.btnOK)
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
        If c("cmbBisPro") IsNot Nothing Then RapType(c("cmbVonPro"), vonPro) : RapType(c("cmbBisPro"), bisPro) Else RapType(c("cmbVonPro"), vonPro)
        RapType(c("cmbVonMit"), mit) : RapType(c("cmbBisMit"), mit)
        If c("cmbVonLst") IsNot Nothing Then
            Dim v = CType(c("cmbVonLst"), UltraComboEditor), b = CType(c("cmbBisLst"), UltraComboEditor)
            RapType(v, v.Items(0).DisplayText) : RapType(b, b.Items(b.Items.Count - 1).DisplayText)
        End If
        RapType(c("dtpVonDat"), von) : RapType(c("dtpBisDat"), bis, c("btnOK"))
    End Sub

    ' R-03: the old hourly rate of open services in the ranges is replaced by the new one; other rates stay.
    <Fact>
    Public Sub R03_RatesReplacedInRanges()
        RapEntry("P4B", 31, #5/3/2021#, "P4-Beta", 194002, 2, 180)
        RapEntry("P4B", 31, #5/4/2021#, "P4-Beta", 194001, 2, 150)
        RapEntry("P4B", 31, #6/4/2021#, "P4-Beta", 194002, 2, 180)
        Using boxes As New MessageBoxes
            Dim f = RapMenuOpen(Of frmRapStdAnp)(session.Main.mnuRapporteStdAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4B", #5/1/2021#, #5/31/2021#)
                RapType(f.rbOffene, "") : f.rbOffene.Checked = True
                RapType(f.txtAnsatzAlt, 180) : RapType(f.txtAnsatzNeu, 200, f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Stundenansätze angepasst!", boxes.Texts)
                Assert.Equal(1, RapCount("Kurzzeichen = 'P4B' AND RapporteNummer = '31' AND AnsatzBetrag = 200 AND RapporteDatum = @p0", #5/3/2021#))
                Assert.Equal(2, RapCount("Kurzzeichen = 'P4B' AND RapporteNummer = '31' AND AnsatzBetrag <> 200"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-04: the service factor of open services in the ranges is changed from the old to the new value; entries
    ' outside the period stay.
    <Fact>
    Public Sub R04_FactorChangedInRanges()
        RapEntry("P4A", 41, #6/7/2021#, "P4-Beta", 194001, 4, 150)
        RapEntry("P4A", 41, #7/7/2021#, "P4-Beta", 194001, 4, 150)
        RapEntry("P4A", 41, #6/2/2021#, "P4-Beta", 194001, 4, 150)
        Using boxes As New MessageBoxes, lock As New RapLockDate(#6/5/2021#)
            Dim f = RapMenuOpen(Of frmRapLstAnp)(session.Main.mnuRapporteLstAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4A", #6/1/2021#, #6/30/2021#)
                RapType(f.txtFaktorAlt, 1) : RapType(f.txtFaktorNeu, 1.5, f.btnOK)
                ProgramSession.Click(f.btnOK)
                ' The administrator's change passes the lock date (RapporteMoreTests checks the rule).
                Assert.Contains("Leistungsfaktor bei 2 Leistungen angepasst!", boxes.Texts)
                Assert.Equal(1.5, CDbl(session.Scalar("SELECT LeistungenFaktor FROM mRapporte WHERE RapporteNummer = '41' AND RapporteDatum = @p0", #6/7/2021#)))
                Assert.Equal(1, CInt(session.Scalar("SELECT COUNT(*) FROM mRapporte WHERE RapporteNummer = '41' AND LeistungenFaktor = 1")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-05: open services of the old service code are booked on the new code; the same code twice is refused.
    <Fact>
    Public Sub R05_ServiceCodeChanged()
        RapEntry("P4A", 51, #8/2/2021#, "P4-Beta", 194001, 1, 150)
        Using boxes As New MessageBoxes, lock As New RapLockDate(#1/1/2021#)
            Dim f = RapMenuOpen(Of frmRapLstCodeAnp)(session.Main.mnuRapporteLstCodeAnp)
            Try
                RapRanges(f, "P4-Beta", "P4-Beta", "P4A", #8/1/2021#, #8/31/2021#)
                RapType(f.cmbLstAlt, "194001 - P4 Beratung") : RapType(f.cmbLstNeu, "194001 - P4 Beratung", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Alter und neuer Leistungscode sind gleich!", boxes.Texts)
                RapType(f.cmbLstNeu, "194002 - P4 Planung", f.btnOK)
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
        RapEntry("P4B", 61, #9/6/2021#, "P4-Beta", 194001, 1, 150)
        RapEntry("P4B", 61, #9/7/2021#, "P4-Beta", 194001, 1, 150, "1")
        Using boxes As New MessageBoxes, lock As New RapLockDate(#1/1/2021#)
            Dim f = RapMenuOpen(Of frmRapProAnp)(session.Main.mnuRapporteProAnp)
            Try
                RapRanges(f, "P4-Beta", "", "P4B", #9/1/2021#, #9/30/2021#)
                RapType(f.cmbNachPro, "P4-Beta", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Von Projekt und nach Projekt sind gleich!", boxes.Texts)
                RapType(f.cmbNachPro, "P4-Alpha", f.btnOK)
                ProgramSession.Click(f.btnOK)
                Assert.Contains("1 Leistungen verschoben!", boxes.Texts)
                Assert.Equal("P4-Alpha", session.Scalar("SELECT ProjekteCode FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId WHERE RapporteNummer = '61' AND FakturenArt = '0'"))
                Assert.Equal("P4-Beta", session.Scalar("SELECT ProjekteCode FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId WHERE RapporteNummer = '61' AND FakturenArt = '1'"))
            Finally
                f.Close()
            End Try
        End Using
    End Sub
    ' R-07: a task entered in the Pendenzenliste is saved (the missing type refused first); marking it done
    ' saves the done date and, with a repetition of 3 months, adds the next task with its deadline 3 months later.
    <Fact>
    Public Sub R07_TaskSavedAndRepeatedWhenDone()
        If CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzArten WHERE Art = 'P4 Steuern'")) = 0 Then
            session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, UpdatedBy, UpdatedDate) VALUES ('P4 Steuern', '0', 1, 0, 1, @p0)", #1/1/2018#)
        End If
        Using boxes As New MessageBoxes
            boxes.Answer = DialogResult.OK
            Dim f = RapMenuOpen(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                RapType(f.cmbKurzzeichen, "P4B")
                ProgramSession.Click(f.btnNeuSave)
                RapType(f.cmbSachbearbeiter, "P4B")
                RapType(f.cmbProjekteCode, "P4-Alpha")
                RapType(f.dtpDatFrist, #3/31/2022#)
                RapType(f.txtBemerkungen, "P4 Steuererklärung")
                RapType(f.uneWiederholung, 3)
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal({"Bitte Pendenzart erfassen!"}, boxes.Texts)
                RapType(f.cmbArt, "P4 Steuern")
                RapType(f.uneWiederholung, 3)
                ProgramSession.Click(f.btnNeuSave)
                Assert.Single(boxes.Texts)
                Assert.Equal(1, f.DataGridPendenzenMit.Rows.Count)
                f.DataGridPendenzenMit.DisplayLayout.Rows(0).Selected = True
                Application.DoEvents()
                ProgramSession.Click(f.btnErledigt)
                RapShot("r07-done")
                Assert.Equal(#3/31/2022#, CDate(session.Scalar("SELECT DatumFrist FROM mPendenzenListe WHERE Bemerkung = 'P4 Steuererklärung' AND DatumErledigt IS NOT NULL")))
                Assert.Equal(#6/30/2022#, CDate(session.Scalar("SELECT DatumFrist FROM mPendenzenListe WHERE Bemerkung = 'P4 Steuererklärung' AND DatumErledigt IS NULL")))
                Assert.Equal(2, f.DataGridPendenzenMit.Rows.Count)
            Finally
                f.Close()
            End Try
        End Using
    End Sub
End Class
