Imports Infragistics.Win.UltraWinGrid

' The Pendenzenliste's tab "Projekt" (R-07), its Heute buttons, the print of the tabs (A-23) and the
' Rapporte window's Heute and time buttons (R-01), run through the forms as the menus and buttons open them.
<Collection("Program")>
Public Class PendenzenTests
    Private ReadOnly session As ProgramSession
    Private Shared seeded As Boolean

    Public Sub New(s As ProgramSession)
        session = s
        If Not seeded Then Seed() : seeded = True
    End Sub

    ' One employee (R5A), three projects (R5-Alpha, R5-Beta, R5-Gamma), an hour service (195501), a task type without
    ' and one with a repetition in years.
    Private Sub Seed()
        gPendenzenverwaltung = True
        session.GrantMenus("mnuRapporte", "mnuRapporteBearbeiten", "mnuRapportePendenzenliste")
        session.NewEmployee("R5A")
        session.NewProject("R5-Alpha", "95501") : session.NewProject("R5-Beta", "95502") : session.NewProject("R5-Gamma", "95503")
        session.NewService(195501, "R5 Arbeit")
        session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, UpdatedBy, UpdatedDate) VALUES ('R5 Frist', '0', 0, 0, 1, @p0)", #1/1/2018#)
        session.Scalar("INSERT INTO mPendenzArten (Art, Status, Wiederholung, Jahr, WiederholungAddJahre, UpdatedBy, UpdatedDate) VALUES ('R5 Jährlich', '0', 1, 1, 1, 1, @p0)", #1/1/2018#)
    End Sub

    Private Function TaskCount(where As String, ParamArray args As Object()) As Integer
        Return CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenListe WHERE " & where, args))
    End Function

    ' Opens the Pendenzenliste from its menu and clicks its tab "Projekt" as the user does.
    Private Function OpenProjektTab() As frmRapportePendenzenListe
        Dim f = session.MenuChild(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
        ProgramSession.ClickTab(f.TabControl1, 1)
        Return f
    End Function

    ' The tab's grid, which the form keeps in a private field.
    Private Shared Function ProjektGrid(f As frmRapportePendenzenListe) As UltraGrid
        Return ProgramSession.FormField(Of UltraGrid)(f, "DataGridPendenzenPro")
    End Function

    Private Shared Function Comments(grid As UltraGrid) As List(Of String)
        Return Enumerable.Range(0, grid.Rows.Count).Select(Function(i) Convert.ToString(grid.DisplayLayout.Rows(i).Cells(7).Value)).ToList()
    End Function

    ' R-07 tab Projekt: choosing a project code (or its number) shows only that project's tasks and sets the other
    ' combo; a code or number without an entry sets both combos back to "ALLE" on leaving; Kopieren copies the chosen
    ' task and Löschen keeps it with Status 1; Schliessen closes the window.
    <Fact>
    Public Sub R07_ProjektTabFilterCopyDelete()
        session.NewTask("R5A", "R5-Alpha", "R5 Frist", "R5 Alpha Vertrag", #5/31/2022#)
        session.NewTask("R5A", "R5-Beta", "R5 Frist", "R5 Beta Offerte", #6/30/2022#)
        Using boxes As New MessageBoxes
            gProjektNrAktiv = True ' shows the project number combo
            Dim f = OpenProjektTab()
            Try
                Dim grid = ProjektGrid(f)
                Assert.Contains("R5 Beta Offerte", Comments(grid))
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Alpha")
                Assert.Equal("95501", f.cmbProjektNummerSuche.Text)
                Assert.Equal({"R5 Alpha Vertrag"}, Comments(grid))
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-GIBTS-NICHT", f.cmbWelchePendenzen2)
                Assert.Equal({"ALLE", "ALLE"}, {f.cmbProjektCodeSuche.Text, f.cmbProjektNummerSuche.Text})
                Assert.Contains("R5 Beta Offerte", Comments(grid))
                ProgramSession.TypeInto(f.cmbProjektNummerSuche, "95502")
                Assert.Equal("R5-Beta", f.cmbProjektCodeSuche.Text)
                Assert.Equal({"R5 Beta Offerte"}, Comments(grid))
                ProgramSession.TypeInto(f.cmbProjektNummerSuche, "99999", f.cmbWelchePendenzen2)
                Assert.Equal({"ALLE", "ALLE"}, {f.cmbProjektCodeSuche.Text, f.cmbProjektNummerSuche.Text})
                Assert.Contains("R5 Alpha Vertrag", Comments(grid))
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Beta")
                ProgramSession.SelectRow(grid, "R5 Beta Offerte")
                ProgramSession.Click(f.btnCopy2)
                Assert.Equal(2, TaskCount("Kommentar = 'R5 Beta Offerte' AND Status = '0'"))
                Assert.Equal(2, grid.Rows.Count)
                ProgramSession.SelectRow(grid, "R5 Beta Offerte")
                ProgramSession.Click(f.btnDelete2)
                Assert.StartsWith("Wollen Sie die Pendenz mit der ID/PendenzArt", boxes.Texts.Last())
                Assert.Equal(1, TaskCount("Kommentar = 'R5 Beta Offerte' AND Status = '1'"))
                ProgramSession.Click(f.btnQuit2)
                Assert.True(f.IsDisposed)
            Finally
                gProjektNrAktiv = False
                If Not f.IsDisposed Then f.Close()
            End Try
        End Using
    End Sub

    ' R-07 Heute and Erledigt on the tab Projekt: Eingang/Erfassung "Heute" put today into the dates (closing the window
    ' and cancelling its question keeps the edit), which are saved;
    ' Erledigt saves today as the done date and, for a type repeated yearly (no months given), adds the task again
    ' with its deadline and year one year later.
    <Fact>
    Public Sub R07_ProjektTabTodayAndDoneRepeatsYearly()
        session.NewTask("R5A", "R5-Alpha", "R5 Jährlich", "R5 Jahresabschluss", #3/31/2022#)
        Using boxes As New MessageBoxes
            Dim f = OpenProjektTab()
            Try
                Dim grid = ProjektGrid(f)
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Alpha")
                ProgramSession.SelectRow(grid, "R5 Jahresabschluss")
                ProgramSession.Click(f.btnEingang)
                ProgramSession.Click(f.btnErfassung)
                Assert.Equal("&Speichern", f.btnNeuSave.Text)
                boxes.Answer = DialogResult.Cancel : f.Close() : Application.DoEvents()
                Assert.Equal({"&Speichern", "False"}, {f.btnNeuSave.Text, CStr(f.cmbProjektCodeSuche.Enabled)})
                boxes.Answer = DialogResult.Yes : boxes.Texts.Clear()
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal(Date.Today, CDate(session.Scalar("SELECT DatumEingang FROM mPendenzenListe WHERE Kommentar = 'R5 Jahresabschluss'")))
                Assert.Equal(Date.Today, CDate(session.Scalar("SELECT DatumErfassung FROM mPendenzenListe WHERE Kommentar = 'R5 Jahresabschluss'")))
                ProgramSession.SelectRow(grid, "R5 Jahresabschluss")
                ProgramSession.Click(f.btnErledigt)
                Assert.Empty(boxes.Texts)
                Assert.Equal(Date.Today, CDate(session.Scalar("SELECT DatumErledigt FROM mPendenzenListe WHERE Kommentar = 'R5 Jahresabschluss' AND DatumFrist = @p0", #3/31/2022#)))
                Assert.Equal(2023, CInt(session.Scalar("SELECT Jahr FROM mPendenzenListe WHERE Kommentar = 'R5 Jahresabschluss' AND DatumErledigt IS NULL AND DatumEingang IS NULL AND DatumFrist = @p0", #3/31/2023#)))
                Assert.Equal(2, Comments(grid).Where(Function(k) k = "R5 Jahresabschluss").Count())
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 Neu on the tab Projekt (a task chosen first): the new task takes the searched project; after Speichern it
    ' is in the tab's grid, and the tab's grid, search combos and buttons can be used again.
    <Fact>
    Public Sub R07_ProjektTabNewTaskSavedUnlocksTab()
        session.NewTask("R5A", "R5-Gamma", "R5 Frist", "R5 Vorlage Neu", #8/31/2022#)
        Using boxes As New MessageBoxes
            Dim f = OpenProjektTab()
            Try
                Dim grid = ProjektGrid(f)
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Gamma")
                ProgramSession.SelectRow(grid, "R5 Vorlage Neu")
                ProgramSession.Click(f.btnNeuSave)
                Assert.Equal("R5-Gamma", f.cmbProjekteCode.Text)
                ProgramSession.TypeInto(f.cmbSachbearbeiter, "R5A")
                ProgramSession.TypeInto(f.cmbArt, "R5 Frist")
                ProgramSession.TypeInto(f.dtpDatFrist, #9/30/2022#)
                ProgramSession.TypeInto(f.txtKommentar, "R5 Neu auf Projekt")
                ProgramSession.Click(f.btnNeuSave)
                Assert.Empty(boxes.Texts)
                Assert.Contains("R5 Neu auf Projekt", Comments(grid))
                Assert.All(New Control() {grid, f.cmbProjektCodeSuche, f.cmbProjektNummerSuche, f.cmbWelchePendenzen2, f.btnCopy2, f.btnDelete2, f.btnPrint2, f.btnQuit2},
                           Sub(c) Assert.True(c.Enabled, c.Name))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 refusals on the tab Projekt: Kopieren and Löschen without a task (a project without tasks).
    <Fact>
    Public Sub R07_ProjektTabRefusesWithoutTask()
        Using boxes As New MessageBoxes
            Dim f = OpenProjektTab()
            Try
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Beta")
                session.Scalar("UPDATE mPendenzenListe SET Status = '1' WHERE ProjekteId = (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = 'R5-Beta')")
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Alpha")
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Beta")
                Assert.Equal(0, ProjektGrid(f).Rows.Count)
                Dim before = CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenListe"))
                ProgramSession.Click(f.btnCopy2)
                ProgramSession.Click(f.btnDelete2)
                Assert.Equal({"Bitte zuerst eine Pendenz wählen!", "Bitte zuerst eine Pendenz wählen!"}, boxes.Texts)
                Assert.Equal(before, CInt(session.Scalar("SELECT COUNT(*) FROM mPendenzenListe")))
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 Drucken (A-23): the tab Projekt's print button opens the task list report with the chosen project as its
    ' range, whose OK shows that project's tasks only; the tab Mitarbeiter's passes the chosen employee.
    <Fact>
    Public Sub R07_PrintPassesProjectAndEmployee()
        session.NewTask("R5A", "R5-Alpha", "R5 Frist", "R5 Druck Alpha", #8/31/2022#)
        session.NewTask("R5A", "R5-Beta", "R5 Frist", "R5 Druck Beta", #8/31/2022#)
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = OpenProjektTab()
            Try
                ProgramSession.TypeInto(f.cmbProjektCodeSuche, "R5-Alpha")
                ProgramSession.Click(f.btnPrint2)
                Dim a = session.Main.MdiChildren.OfType(Of frmAusPendListe)().Single()
                Assert.Equal({"R5-Alpha", "R5-Alpha"}, {a.cmbVonPro.Text, a.cmbBisPro.Text})
                a.rbFrist.Checked = True : ProgramSession.TypeInto(a.dtpVonDat, #1/1/2022#) : ProgramSession.TypeInto(a.dtpBisDat, #12/31/2022#)
                ProgramSession.Click(a.btnOK)
                Assert.Empty(boxes.Texts)
                Dim rpt = Application.OpenForms.OfType(Of frmAusPendListeRpt)().Single()
                Dim codes = rpt.DsAuswertung.Tables(0).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("ProjekteCode"))).Distinct()
                Assert.Equal({"R5-Alpha"}, codes)
                rpt.Close() : a.Close()
                f.TabControl1.SelectedIndex = 0
                ProgramSession.TypeInto(f.cmbKurzzeichen, "R5A")
                ProgramSession.Click(f.btnPrint1)
                a = session.Main.MdiChildren.OfType(Of frmAusPendListe)().Single()
                Assert.Equal({"R5A", "R5A"}, {a.cmbVonMit.Text, a.cmbBisMit.Text})
                a.Close()
                Assert.Empty(boxes.Texts)
            Finally
                For Each c In Application.OpenForms.Cast(Of Form)().Where(Function(x) TypeOf x Is frmAusPendListe OrElse TypeOf x Is frmAusPendListeRpt).ToList() : c.Close() : Next
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 tab "Übersicht Mitarbeiter": clicking it shows the employee's working time of the chosen report number;
    ' "Zeitbereich" shows the time of the date range instead.
    <Fact>
    Public Sub R01_OverviewTotalsReportAndRange()
        session.NewEntry("R5A", 8851, #2/3/2021#, "R5-Alpha", 195501, 2, "R5 Eintrag")
        session.NewEntry("R5A", 8851, #2/4/2021#, "R5-Alpha", 195501, 1.5, "R5 Eintrag")
        session.NewEntry("R5A", 8852, #3/1/2021#, "R5-Alpha", 195501, 4, "R5 Eintrag")
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "R5A", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 8851, f.dtpRapDat)
                ProgramSession.ClickTab(f.TabControl1, 1)
                Assert.Equal("Total Arbeitszeit für Rapport-Nr. 8851", f.lblText0.Text)
                Assert.Equal(3.5, CDbl(f.lblText01.Text))
                ProgramSession.TypeInto(f.dtpVonDat, #2/1/2021#) : ProgramSession.TypeInto(f.dtpBisDat, #3/31/2021#)
                f.RBZeitbereich.Checked = True
                f.RBZeitbereich.PerformClick() : Application.DoEvents()
                Assert.StartsWith("Total Arbeitszeit im Zeitbereich", f.lblText0.Text)
                Assert.Equal(7.5, CDbl(f.lblText01.Text))
                Assert.Empty(boxes.Texts)
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    ' R-01 Heute and the time buttons: Heute goes back to the user's report with today's number (JJJJMMTT rule);
    ' "Zeit bis" puts the current time into the end and the hours between start and end into Anzahl.
    <Fact>
    Public Sub R01_TodayAndTimeButtons()
        Dim jjjjkw = gJJJJKW, vorschlag = gRapNrVorschlag
        Using boxes As New MessageBoxes With {.Answer = DialogResult.OK}
            Dim f = session.MenuChild(Of frmRapporteUebersicht)(session.Main.mnuRapporteBearbeiten)
            Try
                gJJJJKW = True : gRapNrVorschlag = 1
                Dim user = f.cmbKurzzeichen.Text
                ProgramSession.TypeInto(f.cmbKurzzeichen, "R5A", f.uneRapNr)
                ProgramSession.TypeInto(f.uneRapNr, 8853, f.dtpRapDat)
                ProgramSession.Click(f.btnHeute)
                Assert.Equal(user, f.cmbKurzzeichen.Text)
                Assert.Equal(CInt(Date.Today.ToString("yyyyMMdd")), CInt(f.uneRapNr.Value))
                If Not f.mnuZeitAusEin.Checked Then f.mnuZeitAusEin.PerformClick() : Application.DoEvents() ' shows the time fields
                ProgramSession.TypeInto(f.dtpRapDat, #4/6/2021#)
                ProgramSession.TypeInto(f.txtZeitVon, Date.Now.AddMinutes(-90).ToString("HH:mm"))
                Dim vorher = Date.Now.ToString("HH:mm")
                ProgramSession.Click(f.btnBisZeit)
                Assert.Contains(f.txtZeitBis.Text, {vorher, Date.Now.ToString("HH:mm")})
                Assert.InRange(CDbl(f.uneAnzahl.Value), 1.5, 1.55)
                Assert.Empty(boxes.Texts)
            Finally
                gJJJJKW = jjjjkw : gRapNrVorschlag = vorschlag
                If f.mnuZeitAusEin.Checked Then f.mnuZeitAusEin.PerformClick() : Application.DoEvents()
                f.Close()
            End Try
        End Using
    End Sub

    ' R-07 Mitarbeiter grid (FormatDataGridPendenzenListe) and the column menu: the titles are set, an overdue open task
    ' is red and a done one not; "Jahr" from the menu shows the year column on this tab and on the tab Projekt, and
    ' hides it again.
    <Fact>
    Public Sub R07_GridColoursAndColumnMenu()
        session.NewTask("R5A", "R5-Alpha", "R5 Frist", "R5 Überfällig", #1/31/2022#)
        session.NewTask("R5A", "R5-Alpha", "R5 Frist", "R5 Erledigt alt", #1/31/2022#, #1/20/2022#)
        Using boxes As New MessageBoxes
            Dim f = session.MenuChild(Of frmRapportePendenzenListe)(session.Main.mnuRapportePendenzenliste)
            Try
                ProgramSession.TypeInto(f.cmbKurzzeichen, "R5A")
                Dim grid = f.DataGridPendenzenMit
                Dim cols = grid.DisplayLayout.Bands(0).Columns
                Assert.Equal({"Pendenz-Art", "Beschreibung", "Frist"}, {cols(3).Header.Caption, cols(7).Header.Caption, cols(10).Header.Caption})
                Assert.True(cols(6).Hidden) ' the chosen employee's code
                Dim rows = grid.DisplayLayout.Rows
                Assert.Equal(Color.LightCoral, rows(Comments(grid).IndexOf("R5 Überfällig")).Appearance.BackColor)
                Assert.NotEqual(Color.LightCoral, rows(Comments(grid).IndexOf("R5 Erledigt alt")).Appearance.BackColor)
                Assert.True(cols(4).Hidden)
                f.cmJahr.PerformClick() : Application.DoEvents()
                Assert.False(grid.DisplayLayout.Bands(0).Columns(4).Hidden)
                ProgramSession.ClickTab(f.TabControl1, 1)
                Assert.False(ProjektGrid(f).DisplayLayout.Bands(0).Columns(4).Hidden)
                f.cmJahr.PerformClick() : Application.DoEvents()
                Assert.True(ProjektGrid(f).DisplayLayout.Bands(0).Columns(4).Hidden)
                Assert.Empty(boxes.Texts)
            Finally
                If f.cmJahr.Checked Then f.cmJahr.PerformClick() : Application.DoEvents()
                f.Close()
            End Try
        End Using
    End Sub
End Class
