Imports Microsoft.Win32

''' <summary>Jobs of the login screen (S), main window (M), Datei (D) and Hilfe (H), run as a user runs them.</summary>
<Collection("Program")>
Public Class StartTests
    ''' <summary>
    ''' This is the shared fixture of the "Program" collection; each test resets the login first,
    ''' because earlier tests change the same globals, windows and database.
    ''' </summary>
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub S01_S02_S06_S07_S08_LoginRefusesWrongPasswordUnlicensedFirmAndUnknownFirm()
        Using boxes As New MessageBoxes
            ' RegisterFirm makes the login list IXRERA_Test, which the first assert expects as the
            ' preselected firm.
            session.ResetLogin() : ProgramSession.RegisterFirm()
            gWoher = "Hauptmenu"
            Dim f As New frmLogin
            Try
                f.Show() : Application.DoEvents()
                Assert.Equal("IXRERA_Test", f.cbFirma.Text)
                ' Both passwords are wrong for the default user, so each click adds one refusal
                ' while the form stays open, giving two messages in all.
                For Each pw In {"falsch", "admin"}
                    f.txtPasswort.Text = pw
                    ProgramSession.Click(f.btnOK)
                    Assert.Equal("Benutzername oder Passwort falsch! Bitte nochmals versuchen.", boxes.Texts.Last())
                    Assert.True(f.Visible)
                Next
                Assert.Equal(2, boxes.Texts.Count)
                ' the right password of a user whose employee is deactivated: refused with a message
                Dim kurz = ProgramSession.Unique("D").Substring(0, 5), hash = BitConverter.ToString(New HashEncryption_Namespace.HashEncryption().Convert2ByteArray("geheim1"))
                session.Scalar("INSERT INTO mMitarbeiter (FirmaId, Kurzzeichen, Status) VALUES (1, @p0, '1')", kurz)
                ' The user row takes the new employee's MitarbeiterId through the SELECT on the
                ' same short code.
                session.Scalar("INSERT INTO mBenutzer (BenutzerName, FirmaId, MitarbeiterId, Passwort, StatusId) SELECT @p0, 1, MitarbeiterId, @p1, 1 FROM mMitarbeiter WHERE Kurzzeichen = @p0", kurz, hash)
                f.txtBenutzerName.Text = kurz : f.txtPasswort.Text = "geheim1"
                ProgramSession.Click(f.btnOK)
                ' The rows are deleted before the asserts, so a failing assert does not leave them
                ' in the shared database.
                session.Scalar("DELETE FROM mBenutzer WHERE BenutzerName = @p0", kurz) : session.Scalar("DELETE FROM mMitarbeiter WHERE Kurzzeichen = @p0", kurz)
                Assert.Equal("Ihr Zugriff wurde deaktiviert! Bitte Administrator kontaktieren.", boxes.Texts.Last())
                Assert.True(f.Visible)
                ' OnHelpRequested is protected, so reflection calls it to act as F1 on the form.
                GetType(Control).GetMethod("OnHelpRequested", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New HelpEventArgs(Point.Empty)}) ' F1: IXRERA.chm is not shipped
                Assert.True(f.Visible)
                f.cbFirma.Text = "GibtEsNicht"
                ' Leaving the firm box is what checks the typed firm name.
                ProgramSession.Leave(f.cbFirma)
                Assert.Contains("Bitte eine gültige Firma wählen!", boxes.Texts)
                f.cbFirma.SelectedIndex = f.cbFirma.FindStringExact("IXRERA_Test")
                ' The database value is blanked, so the assert after Close proves that closing
                ' writes the chosen firm back.
                Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True).SetValue("Datenbank", "")
                f.Close()
                Assert.Equal("IXRERA_Test", Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("Datenbank"))
            Finally
                f.Dispose() : session.ResetLogin()
            End Try
        End Using
    End Sub

    ' S-01 with the automatic update check on (Einstellungen saves AutoUpdateAus = 0): the login starts UpdateSIEMI.bat and notes the day.
    <Fact>
    Public Sub S01_LoginRunsTheUpdateCheckEvery30Days()
        session.ResetLogin() : ProgramSession.RegisterFirm()
        With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
            ' AutoUpdateAus 0 turns the check on, and the missing LetzteUpdatePruefung makes it
            ' due, so showing the login must run it.
            .SetValue("AutoUpdateAus", 0) : .DeleteValue("LetzteUpdatePruefung", False)
        End With
        gWoher = "Hauptmenu"
        Dim f As New frmLogin
        Try
            ' Show runs inside WithUpdateScript, because the login starts the update script while
            ' it is being shown.
            ProgramSession.WithUpdateScript(AddressOf f.Show) : Application.DoEvents()
            Assert.True(f.Visible AndAlso f.cbAutoUpdateAus.Visible)
            ' The day of the check is stored, and the next 30-day interval counts from it.
            Assert.Equal(Today, CDate(Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("LetzteUpdatePruefung")))
            Assert.Empty(ProgramSession.Errors)
        Finally
            f.Dispose() : session.ResetLogin() : ProgramSession.RegisterFirm()
        End Try
    End Sub

    <Fact>
    Public Sub S04_FirmaOeffnenWritesRegistryAndFirmenTxtAndRefusesBadServerAndBackup()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim db = "P1_" & Guid.NewGuid().ToString("N").Substring(0, 6)
            gSIEMIStation = True
            ' The current Firmen.txt text is kept so that Finally can restore it; when the file
            ' did not exist, an empty file is written back.
            Dim firmen = GetUserDataPath() & "Firmen.txt", before = If(IO.File.Exists(firmen), IO.File.ReadAllText(firmen), "")
            Dim f As New frmFirmaOeffnen
            Try
                f.Show() : Application.DoEvents()
                ' The server is given as host,port with the session's own port, so this open
                ' succeeds.
                f.txtDBName.Text = db : f.txtServer.Text = "127.0.0.1," & session.Server.Port
                ProgramSession.Click(f.btnOK)
                Assert.Equal(DialogResult.OK, f.DialogResult)
                ' Each Firmen.txt line has the form database;server;MSSQL.
                Assert.Contains(db & ";127.0.0.1," & session.Server.Port & ";MSSQL", IO.File.ReadAllLines(GetUserDataPath() & "Firmen.txt"))
                Assert.Equal(db, Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("Datenbank"))
                Assert.Equal("Musterfirma", session.Scalar("SELECT FirmaName FROM mFirma2012"))

                ' Port 1 has no database behind it here, so the open fails and DialogResult stays
                ' None.
                f.txtServer.Text = "127.0.0.1,1"
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Datenbank konnte nicht geöffnet werden!", boxes.Texts)
                Assert.Equal(DialogResult.None, f.DialogResult)

                f.txtSicherungsdatei.Text = "/tmp/p1-gibt-es-nicht.BAK"
                ProgramSession.Click(f.btnRestore)
                Assert.Contains("Die Sicherungsdatei /tmp/p1-gibt-es-nicht.BAK kann nicht gelesen werden!", boxes.Texts)
                ' The test assembly is a file that exists, so the read check passes and the wrong
                ' password becomes the refusal.
                f.txtSicherungsdatei.Text = Reflection.Assembly.GetExecutingAssembly().Location
                f.txtPasswort.Text = "falsch"
                ProgramSession.Click(f.btnRestore)
                Assert.Contains("Passwort falsch!", boxes.Texts)
                ' The backup path is remembered in the registry even though the restore was
                ' refused.
                Assert.Equal(f.txtSicherungsdatei.Text, Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("SicherungsDatei"))
            Finally
                f.Dispose() : session.ResetLogin() : IO.File.WriteAllText(firmen, before)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub S05_BenutzerfreigabeRemovesUserWithTheDaysCodeOnly()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim user = "p1" & Guid.NewGuid().ToString("N").Substring(0, 6)
            ' The mLogin row marks the new user as logged in, and gBenutzerName names the user the
            ' form frees.
            session.Scalar("INSERT INTO mLogin (BenutzerName, FirmaId, MitarbeiterId, Produkt, StartZeit) VALUES (@p0, 1, 1, 'IXRERA', @p1)", user, Now)
            gBenutzerName = user
            Dim f As New frmBenutzerfreigabe
            Try
                f.Show() : Application.DoEvents()
                f.txtPW.Text = "123"
                ProgramSession.Click(f.btnOK)
                Assert.Equal({"Der Code für die Freigabe ist falsch!"}, boxes.Texts.ToArray())
                ' The day's code is (year + month + day) * (year + month) * 3, taken from today's
                ' date; a wrong code such as 123 only brings the message above.
                f.txtPW.Text = CStr((Year(Today) + Month(Today) + DateAndTime.Day(Today)) * (Year(Today) + Month(Today)) * 3)
                ' Answer sets the reply given to the message boxes from here on.
                boxes.Answer = DialogResult.OK
                ProgramSession.Click(f.btnOK)
                Assert.Contains("Benutzer gelöscht!", boxes.Texts)
                Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mLogin WHERE BenutzerName = @p0", user))
                ' A third click finds no mLogin row left and reports the user as not logged in.
                ProgramSession.Click(f.btnOK)
                Assert.Equal("Benutzer " & user & " nicht eingeloggt!", boxes.Texts.Last())
            Finally
                f.Dispose() : session.ResetLogin()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub M03_MenusFollowTheStatus()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim m = session.Main
            Try
                gStatusName = "ADMIN" : m.Zugriffsrechte()
                Assert.True(m.mnuDatei.Enabled AndAlso m.mnuFirmaSichern.Enabled AndAlso m.mnuStammdaten.Enabled AndAlso m.mnuInfo.Enabled)
                ' Random().Next(99) yields 0 to 98, so the status id lies between 900 and 998.
                Dim status = 900 + New Random().Next(99)
                session.Scalar("INSERT INTO mStatus (StatusId, StatusName, StatusFlag) VALUES (@p0, 'P1Status', 1)", status)
                For Each menu In {"mnuDatei", "mnuFirmaBearbeiten"}
                    ' This grants the new status exactly two menus, looked up by name in mMenu2.
                    session.Scalar("INSERT INTO mStatusFunktion2 (StatusId, FirmaId, MenuId, StatusFlag) SELECT @p0, 1, MenuId, '1' FROM mMenu2 WHERE MenuName = @p1", status, menu)
                Next
                gStatus = status : gStatusName = "P1Status" : m.Zugriffsrechte()
                Assert.True(m.mnuDatei.Enabled AndAlso m.mnuFirmaBearbeiten.Enabled)
                ' Menus with no row for the status are disabled.
                Assert.False(m.mnuFirmaSichern.Enabled OrElse m.mnuStammdaten.Enabled OrElse m.mnuInfo.Enabled)
            Finally
                session.ResetLogin() : m.Zugriffsrechte()
            End Try
            ' This check runs after Finally: ResetLogin plus Zugriffsrechte gives the menus back
            ' to the later tests.
            Assert.True(m.mnuFirmaSichern.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub D01_FirmaBearbeitenSavesOrtAndRefusesEmptyOrtAndEveryLicenceKey()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim m = session.Main
            Dim f = session.MenuChild(Of frmFirmaBearbeiten)(m.mnuFirmaBearbeiten)
            Try
                Dim ort = "P1Ort" & Guid.NewGuid().ToString("N").Substring(0, 4)
                ' An empty Ort must be refused before the valid save below.
                f.txtOrt.Text = ""
                ProgramSession.Click(f.btnSpeichern)
                Assert.Contains("Bitte Ort für Firma erfassen!", boxes.Texts)
                f.txtOrt.Text = ort
                ProgramSession.Click(f.btnSpeichern)
                Assert.Equal(ort, session.Scalar("SELECT Ort FROM mFirma2012 WHERE FirmaId = 1"))

                ' The licence dialog is shown on its own; a key it refuses must leave the firm's
                ' saved Ort unchanged.
                Dim n As New frmFirmaBearbeitenName
                n.Show() : Application.DoEvents()
                n.txtFirma.Text = "Musterfirma" : n.txtKeyCode.Text = "ABCDEF" : n.uneAnzahl.Value = 0 : n.txtSchluessel.Text = "ABCD-EFGH-IJKL"
                ProgramSession.Click(n.btnSpeichern)
                Assert.Contains("Lizenzschlüssel ungültig!", boxes.Texts)
                n.Dispose()
                Assert.Equal(ort, session.Scalar("SELECT Ort FROM mFirma2012 WHERE FirmaId = 1"))
            Finally
                f.Close() : f.Dispose()
                session.ResetLogin() ' closing copies the firm's values (e.g. its licensed staff) into the globals
            End Try
        End Using
    End Sub

    ' D-01 under a client culture whose dates the server reads otherwise (month first, AM/PM): the dates go as values.
    <Fact>
    Public Sub D01_FirmaBearbeitenSavesUnderAnotherDateCulture()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim f = session.MenuChild(Of frmFirmaBearbeiten)(session.Main.mnuFirmaBearbeiten)
            Try
                Dim ort = "P1Ort" & Guid.NewGuid().ToString("N").Substring(0, 4)
                f.txtOrt.Text = ort
                ' UnderCulture runs the save under en-US, where dates read month first and use
                ' AM/PM.
                ProgramSession.UnderCulture("en-US", Sub() ProgramSession.Click(f.btnSpeichern))
                Assert.Empty(boxes.Texts)
                Assert.Equal(ort, session.Scalar("SELECT Ort FROM mFirma2012 WHERE FirmaId = 1"))
                ' Both sides are compared as dates, not as text, so a culture-dependent string
                ' form cannot make them differ.
                Assert.Equal(CDate(f.dtpGJ.Value), CDate(session.Scalar("SELECT BeginnGeschaeftsjahr FROM mFirma2012 WHERE FirmaId = 1")))
            Finally
                f.Close() : f.Dispose()
                session.ResetLogin() ' closing copies the firm's values into the globals
            End Try
        End Using
    End Sub

    ' D-01 with another firm's currency of the same code as this firm's lead currency: only this firm's currencies clash.
    <Fact>
    Public Sub D01_FirmaBearbeitenSavesBesideAnotherFirmsCurrencyOfTheSameCode()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            ' This adds a currency of firm 2 with code CHF, so the save must compare only against
            ' firm 1's currencies.
            session.Scalar("INSERT INTO mWaehrung (Code, Faktor, FirmaId, WaehrungFlag) VALUES ('CHF', 1, 2, 0)")
            Dim f = session.MenuChild(Of frmFirmaBearbeiten)(session.Main.mnuFirmaBearbeiten)
            Try
                Dim ort = "P1Ort" & Guid.NewGuid().ToString("N").Substring(0, 4)
                f.txtOrt.Text = ort
                ProgramSession.Click(f.btnSpeichern)
                Assert.Empty(boxes.Texts)
                Assert.Equal(ort, session.Scalar("SELECT Ort FROM mFirma2012 WHERE FirmaId = 1"))
            Finally
                f.Close() : f.Dispose()
                session.Scalar("DELETE FROM mWaehrung WHERE FirmaId = 2")
                session.ResetLogin() ' closing copies the firm's values into the globals
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub D02_D03_FirmaSichernWritesTheBakAndRefusesInvalidFolderAndOpenWindows()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim m = session.Main
            For Each c In m.MdiChildren : c.Close() : c.Dispose() : Next
            ' An open MDI child makes both Firma öffnen and Firma sichern refuse; their two
            ' messages differ only in the exclamation mark.
            Dim info As New frmInfo With {.MdiParent = m}
            info.Show()
            m.mnuFirmaOeffnen.PerformClick() : Application.DoEvents()
            m.mnuFirmaSichern.PerformClick() : Application.DoEvents()
            Assert.Equal({"Bitte zuerst alle Fenster schliessen!", "Bitte zuerst alle Fenster schliessen"}, boxes.Texts.ToArray())
            info.Close() : info.Dispose()

            ' The folder ends in the separator, because the file name is appended to it directly
            ' below and the registry value is expected with it.
            Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "p1-sicherung-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
            IO.Directory.CreateDirectory(dir)
            Dim f = session.MenuChild(Of frmFirmaSichern)(m.mnuFirmaSichern)
            Try
                ' "x" is not an existing folder, so the backup is refused.
                f.txtOrdner.Text = "x"
                ProgramSession.Click(f.btnBackup)
                Assert.Contains("Bitte ein gültiges Verzeichnis wählen!", boxes.Texts)
                f.txtOrdner.Text = dir
                ProgramSession.Click(f.btnBackup)
                Assert.Contains("Die Datensicherung wurde erfolgreich erstellt!", boxes.Texts)
                ' The backup file is named after the database IXRERA_Test.
                Assert.True(IO.File.Exists(dir & "IXRERA_Test.BAK"))
                ' Once the backup exists, txtDatum no longer reports that the file is missing.
                Assert.NotEqual("Datei nicht vorhanden", f.txtDatum.Text)
            Finally
                f.Close() : f.Dispose()
            End Try
            ' This is read after Close, when the folder used is found under DateiFirmaSichern.
            Assert.Equal(dir, Registry.CurrentUser.OpenSubKey("Software\IXRERA\DateiFirmaSichern").GetValue("PfadBackup"))
        End Using
    End Sub

    <Fact>
    Public Sub H01_H03_HilfeWithoutChmKeepsRunningAndInfoShowsFirmAndDatabase()
        Using boxes As New MessageBoxes
            session.ResetLogin()
            Dim m = session.Main
            ' Help without the chm file must not end the program.
            m.mnuHilfeStarten.PerformClick() : Application.DoEvents()
            Assert.False(m.IsDisposed)
            Dim f = session.MenuChild(Of frmInfo)(m.mnuInfo)
            Try
                Assert.Equal("Version 2018 1.084", f.lblVersion.Text)
                Assert.Equal("Musterfirma", f.lblLizenz.Text)
                Assert.Equal("IXRERA_Test", f.lblDB.Text)
                Assert.Equal(myServer, f.lblServer.Text)
                ' The staff label holds a count and a percentage in parentheses, for example "3
                ' (12.5%)".
                Assert.Matches("^\d+ \([\d.]+%\)$", f.lblAnzahlMitarbeiter.Text)
            Finally
                f.Close() : f.Dispose()
            End Try
        End Using
    End Sub
End Class
