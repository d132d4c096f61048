Imports Microsoft.Win32

''' <summary>Jobs of issue 12 beyond StartTests: windows the main window opens (M-04, M-06, M-07), Firma bearbeiten's tabs (D-01), Onlinehilfe (H-02),
''' the login's SIEMI2016 server keys, frmFirmaOeffnen's height under Mono and frmAusStaPro's project combos.</summary>
<Collection("Program")>
Public Class StartMoreTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    ''' <summary>Puts back the globals the tests change, as the login set them.</summary>
    Private Sub Q2Restore()
        myServer = "127.0.0.1," & session.Server.Port : myDB = "IXRERA_Test" : myDatabase = "MSSQL"
        gWoher = "" : gBenutzerName = "admin" : gFirmaName = "Musterfirma" : gSIEMIStation = False
        gStatus = 1 : gStatusName = "Administrator" : gProjektBezeichnungMZ = "Projekte"
        StartDBSQL()
    End Sub

    Private Shared Sub Q2Leave(c As Control)
        GetType(Control).GetMethod("OnLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Function Q2NewChild(Of T As Form)(act As Action) As T
        Dim before = session.Main.MdiChildren.ToList()
        act() : Application.DoEvents()
        Return session.Main.MdiChildren.Except(before).OfType(Of T)().SingleOrDefault()
    End Function

    <Fact>
    Public Sub M04_ResizeSizesStatusBarAndRefreshesTitleAndProjectWording()
        Q2Restore()
        Dim m = session.Main
        For Each c In m.MdiChildren : c.Close() : c.Dispose() : Next
        Try
            gProjektBezeichnungMZ = "Aufträge"
            m.WindowState = FormWindowState.Normal : m.Width = 1000 : Application.DoEvents()
            Assert.Equal("Aufträge", m.mnuProjekte.Text)
            Assert.Equal("SIEMI 2018 - Musterfirma", m.Text)
            Assert.Equal({200, 195, 180, 195, 200}, {m.ToolStripStatusLabel1.Width, m.ToolStripStatusLabel2.Width, m.ToolStripStatusLabel3.Width, m.ToolStripStatusLabel4.Width, m.ToolStripStatusLabel5.Width})
        Finally
            Q2Restore() : m.Width = 1012 : Application.DoEvents()
        End Try
    End Sub

    <Fact>
    Public Sub M06_RapportErfassungAnzeigenOpensTheTimeEntryWindow()
        Using boxes As New MessageBoxes
            Q2Restore()
            Dim f = Q2NewChild(Of frmRapporteUebersicht)(AddressOf session.Main.RapportErfassungAnzeigen)
            Try
                Assert.NotNull(f)
                Assert.True(f.bolMitarbeiter)
                Assert.False(f.btnNeuSave.Enabled)
                Assert.Empty(boxes.Texts)
            Finally
                If f IsNot Nothing Then f.Close() : f.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub M07_PendenzenListeOpensWithTheOptionAndIsRefusedWithout()
        Dim option0 = gPendenzenverwaltung
        Using boxes As New MessageBoxes
            Q2Restore()
            Dim m = session.Main
            Try
                gStatusName = "ADMIN"
                gPendenzenverwaltung = True : m.Zugriffsrechte()
                Dim f = Q2NewChild(Of frmRapportePendenzenListe)(AddressOf m.PendenzenListeAnzeigen)
                Assert.NotNull(f)
                Assert.False(f.btnNeuSave.Enabled)
                Assert.True(f.bolChange)
                f.Close() : f.Dispose()
                Assert.Empty(boxes.Texts)

                gPendenzenverwaltung = False : m.Zugriffsrechte()
                Assert.Null(Q2NewChild(Of frmRapportePendenzenListe)(AddressOf m.PendenzenListeAnzeigen))
                Assert.Equal({"Sie haben keine Berechtigung für dieses Menu"}, boxes.Texts.ToArray())
            Finally
                gPendenzenverwaltung = option0 : Q2Restore() : m.Zugriffsrechte()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub D01_LeavingAChangedTabAsksToSaveItAndSaves()
        Using boxes As New MessageBoxes
            Q2Restore()
            Dim f = Q2NewChild(Of frmFirmaBearbeiten)(Sub() session.Main.mnuFirmaBearbeiten.PerformClick())
            Dim click = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Try
                Dim zusatz = "Q2Jahr" & Guid.NewGuid().ToString("N").Substring(0, 4)
                f.TabControl.SelectedIndex = 1 : click.Invoke(f.TabControl, {EventArgs.Empty})
                f.txtRapportZusatz.Text = zusatz
                f.TabControl.SelectedIndex = 0 : click.Invoke(f.TabControl, {EventArgs.Empty})
                Assert.Equal({"Änderungen in den Grundeinstellungen speichern?"}, boxes.Texts.ToArray())
                Assert.Equal(zusatz, session.Scalar("SELECT RapportZusatz FROM mFirma2012 WHERE FirmaId = 1"))
                Assert.False(f.btnSpeichern1.Enabled)
            Finally
                f.Close() : f.Dispose()
                ProgramSession.SetLoginGlobals() : Q2Restore() ' closing copies the firm's values into the globals
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub H02_OnlinehilfeHandsTheUrlToTheOpener()
        Dim opened = ShellOpened(Sub() session.Main.mnuOnlineHilfe.PerformClick())
        Assert.Equal({"http://get.teamviewer.com/your-id"}, opened)
        Assert.False(session.Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub S01_LoginFallsBackToTheSiemi2016ServerKeys()
        Q2Restore()
        Dim ixrera = Registry.CurrentUser.CreateSubKey("Software\IXRERA\Server")
        Dim old = Registry.CurrentUser.CreateSubKey("Software\SIEMI2016\Server")
        Dim db = "Q2_" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ixrera.DeleteValue("Name", False) : ixrera.SetValue("PwSave", 1) : ixrera.SetValue("PW", "q2")
        old.SetValue("Name", "127.0.0.1,1") : old.SetValue("Datenbank", db) : old.SetValue("SQL", "MSSQL")
        gWoher = "Hauptmenu"
        Dim f As New frmLogin
        Try
            f.Show() : Application.DoEvents()
            Assert.Equal({"127.0.0.1,1", db, "MSSQL"}, {myServer, myDB, myDatabase})
            Assert.Equal({"1", "0", ""}, {CStr(ixrera.GetValue("AutoUpdateAus")), CStr(ixrera.GetValue("PwSave")), CStr(ixrera.GetValue("PW"))})
            f.Close()
            Assert.Equal(db, Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("Datenbank"))
        Finally
            f.Dispose()
            Registry.CurrentUser.DeleteSubKeyTree("Software\SIEMI2016", False)
            Q2Restore()
            With Registry.CurrentUser.CreateSubKey("Software\IXRERA\Server")
                .SetValue("Name", myServer) : .SetValue("Datenbank", myDB) : .SetValue("SQL", "MSSQL")
            End With
        End Try
    End Sub

    <Fact>
    Public Sub S04_FirmaOeffnenIsHighEnoughForTheServerField()
        Q2Restore()
        Dim f As New frmFirmaOeffnen
        Try
            f.Show() : Application.DoEvents()
            Assert.True(f.Height >= f.MinimumSize.Height, "Height " & f.Height)
            Assert.True(f.ClientSize.Height >= f.txtServer.Bottom, "ClientSize " & f.ClientSize.ToString())
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub A07_ProjectCodeInNoProjectTypedIsRefusedOnLeaveWithoutCrash()
        Using boxes As New MessageBoxes
            Q2Restore()
            Dim code = "Q2PRO" & Guid.NewGuid().ToString("N").Substring(0, 6)
            session.Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, WaehrungId, Zustaendig, Gesperrt, Status, ProjekteGruppen, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p0, 1, 1, 1, '0', '0', '', 1, GETDATE())", code)
            Dim f = Q2NewChild(Of frmAusStaPro)(Sub() session.Main.mnuAusStaPro.PerformClick())
            Try
                For Each c In {f.cmbVonPro, f.cmbBisPro}
                    If c.Items.Count > 0 Then c.SelectedIndex = 0
                    f.Activate() : c.Focus() : Application.DoEvents()
                    Assert.True(c.Focused, c.Name)
                    c.Text = "Q2-GIBT-ES-NICHT"
                    Q2Leave(c)
                    Assert.Equal(0, c.SelectedIndex)
                Next
                Assert.Equal({"Bitte von Projekt wählen!", "Bitte bis Projekt wählen!"}, boxes.Texts.ToArray())
            Finally
                f.Close() : f.Dispose()
            End Try
        End Using
    End Sub
End Class
