Imports Microsoft.Win32

''' <summary>
''' Jobs that end the program (Application.Exit): each has a class, so a process, of its own (see .ci/run).
''' </summary>
Friend Module ProgramEnd
    ''' <summary>Runs the message loop as the program does, does action from it and gives whether the loop ended (within 20 s).</summary>
    Function EndsTheProgram(c As Control, action As Action) As Boolean
        ' Guard against a hang: if nothing ends the loop, the Tick after 20000 ms calls
        ' Application.ExitThread, so Application.Run returns and the function gives False.
        Using stuck As New Timer With {.Interval = 20000}
            AddHandler stuck.Tick, Sub() Application.ExitThread()
            stuck.Start()
            ' BeginInvoke only queues the action on c's thread, so it runs inside the loop started
            ' below, and an exit it causes ends that loop.
            c.BeginInvoke(action)
            Dim clock = Stopwatch.StartNew()
            Application.Run(New ApplicationContext())
            ' An exit caused by the action after, say, 300 ms gives True; a loop ended by the
            ' timer has run at least 20000 ms and gives False.
            Return clock.ElapsedMilliseconds < 20000
        End Using
    End Function
End Module

''' <summary>M-01, M-02, D-04: the main window opens where it was left; Datei › Beenden saves it and the open windows' settings, leaves the login list and ends the program.</summary>
<Collection("Program")>
Public Class BeendenTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub M01_M02_D04_MainWindowRestoresItsPlaceAndBeendenSavesItLeavesTheLoginListAndEndsTheProgram()
        ProgramSession.RegisterFirm()
        ' Seeded before session.Main is read, so the Bounds check below passes only if the window
        ' applies these stored values.
        With Registry.CurrentUser.CreateSubKey("Software\IXRERA\Hauptmenu")
            .SetValue("Left", 30) : .SetValue("Top", 40) : .SetValue("Width", 900) : .SetValue("Height", 650) : .SetValue("WindowState", 2) : .SetValue("KW", 0)
        End With
        Assert.True(BenutzerLoginListeEin("IXRERA"))
        Dim m = session.Main
        Assert.Equal(New Rectangle(30, 40, 900, 650), m.Bounds)
        Assert.Equal({"Branevo AG", "admin", "2018 1.084"}, {m.ToolStripStatusLabel1.Text, m.ToolStripStatusLabel2.Text, m.ToolStripStatusLabel4.Text})
        Assert.StartsWith("KW " & DateToWeek(Today) & " ", m.ToolStripStatusLabel5.Text)
        ' Moves the window off the seeded place, so the values read at the end (50, 60, 800, 600)
        ' must come from Beenden saving the current place.
        m.SetBounds(50, 60, 800, 600)
        m.mnuInfo.PerformClick() : Application.DoEvents()
        ' Widens grid column 1 of the addresses child to 234; Spalte1w, checked after Beenden,
        ' shows the child saved its settings while closing.
        ProgramSession.FormField(Of Infragistics.Win.UltraWinGrid.UltraGrid)(session.MenuChild(Of frmAdressen)(m.mnuAdressen), "DataGridAdressen").DisplayLayout.Bands(0).Columns(1).Width = 234
        session.MenuChild(Of frmMitarbeiter)(m.mnuMitarbeiter)
        Using boxes As New MessageBoxes
            Assert.True(EndsTheProgram(m, Sub() m.mnuBeenden.PerformClick()), "the message loop still runs")
            Assert.Empty(boxes.Texts)
        End Using
        Assert.Empty(ProgramSession.Errors)
        Assert.Equal(234, Registry.CurrentUser.OpenSubKey("Software\IXRERA\Adressen").GetValue("Spalte1w"))
        Dim k = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Hauptmenu")
        ' Compared as strings; WindowState keeps its seeded value while the place follows
        ' SetBounds.
        Assert.Equal({"2", "50", "60", "800", "600"}, {"WindowState", "Left", "Top", "Width", "Height"}.Select(Function(n) CStr(k.GetValue(n))).ToArray())
        Assert.Equal("admin", Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server").GetValue("user"))
        Assert.Equal(0, session.Scalar("SELECT COUNT(*) FROM mLogin WHERE BenutzerName = 'admin'"))
        Assert.True(m.IsDisposed)
        Assert.Empty(Application.OpenForms.Cast(Of Form)())
    End Sub
End Class

''' <summary>D-02: Datei › Firma öffnen asks for the login again; the licence refuses it, and its Beenden ends the program.</summary>
<Collection("Program")>
Public Class FirmaOeffnenTests
    Private ReadOnly session As ProgramSession
    Public Sub New(s As ProgramSession)
        session = s
    End Sub

    <Fact>
    Public Sub D02_FirmaOeffnenRefusesTheReloginAndItsBeendenEndsTheProgram()
        ProgramSession.RegisterFirm()
        Assert.True(BenutzerLoginListeEin("IXRERA"))
        Dim m = session.Main, listed As Object = Nothing
        ' Runs when frmLogin opens modally: counts admin's mLogin rows at that moment (0 is
        ' expected, so the list was left before the login), tries a wrong and then the right
        ' password, then clicks btnQuit.
        Using boxes As New MessageBoxes, input As New ModalDialog(Of frmLogin)(Sub(login)
                                                                                   listed = session.Scalar("SELECT COUNT(*) FROM mLogin WHERE BenutzerName = 'admin'")
                                                                                   login.txtBenutzerName.Text = "admin"
                                                                                   For Each pw In {"falsch", "admin"}
                                                                                       login.txtPasswort.Text = pw : ProgramSession.Click(login.btnOK)
                                                                                   Next
                                                                                   ProgramSession.Click(login.btnQuit)
                                                                               End Sub)
            Assert.True(EndsTheProgram(m, Sub() m.mnuFirmaOeffnen.PerformClick()), "the message loop still runs")
            ' Both attempts, the right password included, are refused with the same message, in
            ' that order.
            Assert.Equal(Enumerable.Repeat("Benutzername oder Passwort falsch! Bitte nochmals versuchen.", 2), boxes.Texts)
        End Using
        Assert.Equal(0, listed)
        Assert.True(m.IsDisposed)
        Assert.Empty(ProgramSession.Errors)
        Assert.Empty(Application.OpenForms.Cast(Of Form)())
    End Sub
End Class

''' <summary>S-03: Beenden on the login screen at start ends the program.</summary>
<Collection("Program")>
Public Class LoginBeendenTests
    ''' <summary>
    ''' Takes the fixture so the class joins the collection, but works only with its own frmLogin.
    ''' </summary>
    Public Sub New(s As ProgramSession)
    End Sub

    <Fact>
    Public Sub S03_BeendenOnTheLoginEndsTheProgram()
        ProgramSession.RegisterFirm()
        gWoher = ""
        Dim f As New frmLogin
        ' Show and DoEvents create the form's handle, which BeginInvoke in EndsTheProgram needs
        ' before it can queue the click.
        f.Show() : Application.DoEvents()
        Assert.True(EndsTheProgram(f, Sub() ProgramSession.Click(f.btnQuit)), "the message loop still runs")
        Assert.True(f.IsDisposed)
        Assert.Empty(ProgramSession.Errors)
    End Sub
End Class
