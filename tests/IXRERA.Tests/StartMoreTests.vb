Imports Microsoft.Win32

''' <summary>Jobs beyond StartTests: the main window's resize (M-04) and its refusal of the Pendenzenliste (M-07), Firma bearbeiten's tabs (D-01),
''' Onlinehilfe (H-02), the toolbar's Update, the login's SIEMI2016 server keys and frmFirmaOeffnen's height under Mono.</summary>
<Collection("Program")>
Public Class StartMoreTests
    ''' <summary>
    ''' The session is the fixture of the xUnit collection "Program", so the tests here share one
    ''' main window, its globals and the database with the other classes in that collection, and
    ''' they run one after another.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub M04_ResizeSizesStatusBarAndRefreshesTitleAndProjectWording()
        session.ResetLogin()
        Dim m = session.Main
        ' Closes the MDI children that other tests left open in the shared main window, so the
        ' resize works on a window without children.
        For Each c In m.MdiChildren : c.Close() : c.Dispose() : Next
        Try
            gProjektBezeichnungMZ = "Aufträge"
            ' The window is set to Normal first, because a maximized window would not take the new
            ' width; DoEvents lets the resize run before the asserts.
            m.WindowState = FormWindowState.Normal : m.Width = 1000 : Application.DoEvents()
            Assert.Equal("Aufträge", m.mnuProjekte.Text)
            Assert.Equal("SIEMI 2018 - Musterfirma", m.Text)
            Assert.Equal({200, 195, 180, 195, 200}, {m.ToolStripStatusLabel1.Width, m.ToolStripStatusLabel2.Width, m.ToolStripStatusLabel3.Width, m.ToolStripStatusLabel4.Width, m.ToolStripStatusLabel5.Width})
        Finally
            ' ResetLogin comes before the width is restored, so the resize back to 1012 refreshes
            ' the title and menus from the reset globals.
            session.ResetLogin() : m.Width = 1012 : Application.DoEvents()
        End Try
    End Sub

    ' M-07: without the firm's task option the Pendenzenliste is refused (with it, the R-07 tests open it through the same entry).
    <Fact>
    Public Sub M07_PendenzenListeIsRefusedWithoutTheOption()
        ' The firm's task option is a global that other tests share, so its value is kept here and
        ' put back in Finally.
        Dim oldOption = gPendenzenverwaltung
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim m = session.Main
            Try
                ' With ADMIN status, the refusal can come only from the missing option.
                gStatusName = "ADMIN"
                ' Zugriffsrechte reapplies the rights, so it has to follow the change of the
                ' global.
                gPendenzenverwaltung = False : m.Zugriffsrechte()
                m.PendenzenListeAnzeigen() : Application.DoEvents()
                Assert.Empty(m.MdiChildren.OfType(Of frmRapportePendenzenListe)())
                Assert.Equal({"Sie haben keine Berechtigung für dieses Menu"}, boxes.Texts.ToArray())
            Finally
                gPendenzenverwaltung = oldOption : session.ResetLogin() : m.Zugriffsrechte()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub D01_LeavingAChangedTabAsksToSaveItAndSaves()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim f = session.MenuChild(Of frmFirmaBearbeiten)(session.Main.mnuFirmaBearbeiten)
            Try
                ' A fresh four-character hex suffix makes the saved value differ from any earlier
                ' run, so the database check below proves that this save happened.
                Dim zusatz = "Q2Jahr" & Guid.NewGuid().ToString("N").Substring(0, 4)
                ProgramSession.ClickTab(f.TabControl, 1)
                f.txtRapportZusatz.Text = zusatz
                ' Leaving the changed tab 1 for tab 0 is what raises the save question; the stored
                ' value and the disabled save button then show that the answer led to a save.
                ProgramSession.ClickTab(f.TabControl, 0)
                Assert.Equal({"Änderungen in den Grundeinstellungen speichern?"}, boxes.Texts.ToArray())
                Assert.Equal(zusatz, session.Scalar("SELECT RapportZusatz FROM mFirma2012 WHERE FirmaId = 1"))
                Assert.False(f.btnSpeichern1.Enabled)
            Finally
                f.Close() : f.Dispose()
                session.ResetLogin() ' closing copies the firm's values into the globals
            End Try
        End Using
    End Sub

    ' D-01 refused: a lead currency code that another currency of the firm has is not saved, so its tab stays changed.
    <Fact>
    Public Sub D01_ARefusedSaveLeavesTheTabChanged()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            ' This adds a currency of firm 1 with code Q2W, so the lead currency entered below
            ' clashes with it.
            session.Scalar("INSERT INTO mWaehrung (Code, Faktor, FirmaId, WaehrungFlag) VALUES ('Q2W', 1, 1, 0)")
            Dim f = session.MenuChild(Of frmFirmaBearbeiten)(session.Main.mnuFirmaBearbeiten)
            Try
                ProgramSession.ClickTab(f.TabControl, 1)
                f.txtWaehrung.Text = "Q2W"
                ProgramSession.Click(f.btnSpeichern1)
                Assert.Equal({"Leitwährung bereits als Währung vorhanden!"}, boxes.Texts.ToArray())
                ' The enabled save button and the cancel caption of btnQuit1 show that the tab
                ' still holds unsaved changes.
                Assert.True(f.btnSpeichern1.Enabled)
                Assert.Equal("&Abbrechen", f.btnQuit1.Text)
            Finally
                f.Close() : f.Dispose()
                ' The row is removed after the form is closed, so later tests on the shared
                ' database do not meet it.
                session.Scalar("DELETE FROM mWaehrung WHERE Code = 'Q2W'")
                session.ResetLogin() ' closing copies the firm's values into the globals
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub H02_OnlinehilfeHandsTheUrlToTheOpener()
        ' ShellOpened runs the click and yields what was handed to the opener; the main window
        ' must survive the click.
        Dim opened = ShellOpened(Sub() session.Main.mnuOnlineHilfe.PerformClick())
        Assert.Equal({"http://get.teamviewer.com/your-id"}, opened)
        Assert.False(session.Main.IsDisposed)
    End Sub

    <Fact>
    Public Sub ToolbarUpdateStartsTheUpdateScript()
        Using boxes As New MessageBoxes
            ' The Update click runs inside WithUpdateScript, and no message box may appear while
            ' it starts.
            ProgramSession.WithUpdateScript(Sub() session.Main.tblUpdate.PerformClick())
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub S01_LoginFallsBackToTheSiemi2016ServerKeys()
        session.ResetLogin()
        Dim ixrera = Registry.CurrentUser.CreateSubKey("Software\IXRERA\Server")
        Dim old = Registry.CurrentUser.CreateSubKey("Software\SIEMI2016\Server")
        Dim db = "Q2_" & Guid.NewGuid().ToString("N").Substring(0, 6)
        ' With no Name in the program's own key, the login has to take the server from the older
        ' key; PwSave 1 and PW are set so the test can see the login clear them.
        ixrera.DeleteValue("Name", False) : ixrera.SetValue("PwSave", 1) : ixrera.SetValue("PW", "q2")
        ' These are the older key's values, which the login is expected to copy into myServer,
        ' myDB and myDatabase.
        old.SetValue("Name", "127.0.0.1,1") : old.SetValue("Datenbank", db) : old.SetValue("SQL", "MSSQL")
        gWoher = "Hauptmenu"
        Dim f As New frmLogin
        Try
            f.Show() : Application.DoEvents()
            Assert.Equal({"127.0.0.1,1", db, "MSSQL"}, {myServer, myDB, myDatabase})
            Assert.Equal({"1", "0", ""}, {CStr(ixrera.GetValue("AutoUpdateAus")), CStr(ixrera.GetValue("PwSave")), CStr(ixrera.GetValue("PW"))})
            f.Close()
            ' Closing the login writes the database name into the program's own key.
            Assert.Equal(db, Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("Datenbank"))
        Finally
            f.Dispose()
            ' False keeps DeleteSubKeyTree from throwing when the key is already gone.
            Registry.CurrentUser.DeleteSubKeyTree("Software\SIEMI2016", False)
            ' RegisterFirm puts the test firm back into the registry for the tests that follow.
            session.ResetLogin() : ProgramSession.RegisterFirm()
        End Try
    End Sub

    <Fact>
    Public Sub S04_FirmaOeffnenIsHighEnoughForTheServerField()
        session.ResetLogin()
        Dim f As New frmFirmaOeffnen
        Try
            f.Show() : Application.DoEvents()
            Assert.True(f.Height >= f.MinimumSize.Height, "Height " & f.Height)
            ' The client area has to reach the bottom of txtServer, or the server field would be
            ' cut off; the failure messages carry the measured sizes.
            Assert.True(f.ClientSize.Height >= f.txtServer.Bottom, "ClientSize " & f.ClientSize.ToString())
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
