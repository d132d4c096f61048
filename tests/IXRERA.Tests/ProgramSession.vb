Imports System.Reflection
Imports SqlServerStandIn

''' <summary>
''' Test helper: starts the SQL Server stand-in with a fresh database made from 003_IXRERA/Datenbank and
''' sets the session globals of Module1 as a successful login sets them, so that tests begin behind the
''' licence check (which stays in force for every start of the program).
''' </summary>
Public Class ProgramSession
    Implements IDisposable
    Public ReadOnly Server As TdsServer
    Public ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "ixrera-test-" & Guid.NewGuid().ToString("N"))
    Public Shared ReadOnly SourceFolder As String = FindSourceFolder()

    ''' <summary>Exceptions that escaped the program's event handlers (the tests assert on them).</summary>
    Public Shared ReadOnly Errors As New List(Of Exception)

    ' Closes a message box that no test answers (a test that failed half-way leaves its forms open, and
    ' closing them later asks questions), so that one failure cannot stop the whole run.
    Private ReadOnly orphanCloser As New Threading.Timer(AddressOf CloseOrphanMessageBoxes, Nothing, 5000, 5000)
    Private ReadOnly seenBoxes As New Dictionary(Of Form, Date)

    Private Sub CloseOrphanMessageBoxes(state As Object)
        Try
            For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                If Not seenBoxes.ContainsKey(f) Then
                    seenBoxes(f) = Now
                ElseIf Now - seenBoxes(f) > TimeSpan.FromSeconds(10) Then
                    f.BeginInvoke(Sub() f.DialogResult = DialogResult.Cancel)
                End If
            Next
        Catch ex As InvalidOperationException ' the list changed while it was read: next time
        End Try
    End Sub

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-CH")
        AddHandler Application.ThreadException, Sub(sender, e) Errors.Add(e.Exception)
        ' What the program hands to the desktop's opener goes nowhere unless a test notes it (ShellOpened);
        ' what it prints goes to the printer stand-in's folder.
        Environment.SetEnvironmentVariable("BROWSER", "true")
        Environment.SetEnvironmentVariable("IXRERA_PRINT_DIR", Path.Combine(DataFolder, "Druck"))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(SourceFolder, "..", "..", "stubs", "Printer") & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Server = New TdsServer(0, DataFolder)
        Server.SchemaFolder = Path.Combine(SourceFolder, "..", "Datenbank")
        Server.Start()
        myServer = "127.0.0.1," & Server.Port
        myDB = "IXRERA_Test"
        Assert.True(StartDBSQL())
        SetLoginGlobals()
    End Sub

    ''' <summary>The globals a successful login sets (forms such as frmFirmaBearbeiten change some of them).</summary>
    Public Shared Sub SetLoginGlobals()
        gVersionDB = "2018" : gVersionAkutell = "2018 1.084"
        gFirma = 1 : gFirmaName = "Musterfirma" : gAnzMit = "100" : gLeitWaehrung = "CHF"
        gUserId = 1 : gStatus = 1 : gStatusName = "Administrator" : gBenutzerName = "admin" : gKurzz = "ADM"
        gBeginnGeschaeftsJahr = #1/1/2018# : gSIEMISperrenBis = #12/31/2099# : gSIEMI = True
        gProjektBezeichnungMZ = "Projekte" : gProjektBezeichnungEZ = "Projekt" : gProjektBezeichnungEW = "Projekt"
        gRapportJahr = 0 : gRapportZusatz = "Rapportjahr" : gRapNrVorschlag = 0 : gDebiOderFibu = 0
        gRapProAnzahl = False : gRapRabatt = False : gProjektNrAktiv = False : gBudgetProjektdauer = False
        gPfadAnwendung = SourceFolder & Path.DirectorySeparatorChar
    End Sub

    Private Shared Function FindSourceFolder(<Runtime.CompilerServices.CallerFilePath> Optional thisFile As String = "") As String
        Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(thisFile), "..", "..", "003_IXRERA", "src"))
    End Function

    ''' <summary>Runs a query on the test database and gives its first value.</summary>
    Public Function Scalar(sql As String, ParamArray args As Object()) As Object
        Using c As New SqlConnection(myConnectionString), cmd As New SqlCommand(sql, c)
            For i = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            c.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private mainWindow As mdiSIEMI

    ''' <summary>The main window as the login opens it (closing it ends the program: leave it open).</summary>
    Public ReadOnly Property Main As mdiSIEMI
        Get
            If mainWindow Is Nothing OrElse mainWindow.IsDisposed Then
                mainWindow = New mdiSIEMI
                mainWindow.Show()
                mainWindow.Zugriffsrechte()
                Application.DoEvents()
            End If
            Return mainWindow
        End Get
    End Property

    ''' <summary>Opens a form as a child of the main window, as the menus do.</summary>
    Public Function ShowChild(Of T As {Form, New})() As T
        Dim f As New T
        f.MdiParent = Main
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Runs a step under the named client culture (whose dates the server may read otherwise) and restores the culture after it, also when it fails.</summary>
    Public Shared Sub UnderCulture(name As String, action As Action)
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(name)
        Try
            action()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
    End Sub

    ''' <summary>Clicks a button as the user does and lets the form handle what follows.</summary>
    Public Shared Sub Click(b As Button)
        b.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a menu item as the user does and gives the window of type T it opened in the main window.</summary>
    Public Function MenuChild(Of T As Form)(item As ToolStripMenuItem) As T
        item.PerformClick()
        Application.DoEvents()
        Return Main.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>Clicks a tab as the user does: selects it and raises the tab control's Click (the forms react on it).</summary>
    Public Shared Sub ClickTab(tabs As TabControl, index As Integer)
        tabs.SelectedIndex = index
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tabs, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Types into a control as the user does: focus, value, then leave it for the next control.</summary>
    Public Shared Sub TypeInto(c As Control, value As Object, Optional leaveTo As Control = Nothing)
        c.Focus() : Application.DoEvents()
        If TypeOf c Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
            Dim cb = CType(c, Infragistics.Win.UltraWinEditors.UltraComboEditor)
            cb.SelectedIndex = cb.FindStringExact(CStr(value))
            If cb.SelectedIndex < 0 Then cb.Text = CStr(value)
        ElseIf TypeOf c Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
            CType(c, Infragistics.Win.UltraWinEditors.UltraNumericEditor).Value = value
        ElseIf TypeOf c Is Infragistics.Win.UltraWinEditors.UltraDateTimeEditor Then
            CType(c, Infragistics.Win.UltraWinEditors.UltraDateTimeEditor).Value = value
        Else
            c.Text = CStr(value)
        End If
        Application.DoEvents()
        If leaveTo IsNot Nothing Then leaveTo.Focus() : Application.DoEvents()
    End Sub

    ''' <summary>Leaves a control as the user does when he moves on (its Leave handler runs).</summary>
    Public Shared Sub Leave(c As Control)
        GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>Selects the grid row that has a cell with this text, as the user clicks it.</summary>
    Public Shared Sub SelectRow(grid As Infragistics.Win.UltraWinGrid.UltraGrid, text As String)
        Dim rows = grid.DisplayLayout.Rows
        Dim row = Enumerable.Range(0, rows.Count).Select(Function(i) rows(i)).First(Function(r) Enumerable.Range(0, grid.DisplayLayout.Bands(0).Columns.Count).Any(Function(c) Equals(r.Cells(c).Value, text)))
        grid.Selected.Rows.Clear()
        row.Selected = True
        grid.ActiveRow = row
        Application.DoEvents()
    End Sub

    ''' <summary>A control that a form keeps in a private field (the forms build some grids in code; the user sees them).</summary>
    Public Shared Function FormField(Of T)(f As Form, name As String) As T
        Return CType(f.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), T)
    End Function

    ''' <summary>Clicks a selection form's OK as the user does and gives the report window it opened (Nothing when it opened none).</summary>
    Public Shared Function ReportWindow(ok As Button) As Form
        Dim before = Application.OpenForms.Cast(Of Form)().ToList()
        Click(ok)
        Return Application.OpenForms.Cast(Of Form)().Except(before).FirstOrDefault(Function(x) x.Name.EndsWith("Rpt"))
    End Function

    ''' <summary>The tables the report window (Crystal stand-in) shows.</summary>
    Public Shared Function ReportTables(f As Form) As List(Of DataTable)
        Return AllControls(f).OfType(Of DataGridView)().Select(Function(g) TryCast(g.DataSource, DataTable)).Where(Function(t) t IsNot Nothing).ToList()
    End Function

    ''' <summary>The lines the report window shows above its tables: "Bericht name", the parameters as "name: value", the tables' headings.</summary>
    Public Shared Function ReportLines(f As Form) As String()
        Return AllControls(f).OfType(Of Label)().SelectMany(Function(l) l.Text.Split({vbCrLf, vbLf}, StringSplitOptions.None)).ToArray()
    End Function

    Private Shared Iterator Function AllControls(c As Control) As IEnumerable(Of Control)
        For Each x As Control In c.Controls
            Yield x
            For Each y In AllControls(x)
                Yield y
            Next
        Next
    End Function

    ''' <summary>Opens a master data form as its Stammdaten menu does: a new child of the main window, its grid laid out (gWoher cleared, as for the address form).</summary>
    Public Function ShowStammdaten(Of T As {Form, New})() As T
        gWoher = ""
        Dim f = ShowChild(Of T)()
        Dim m = GetType(T).GetMethod("GitterFormatieren")
        If m IsNot Nothing Then m.Invoke(f, Nothing) : Application.DoEvents()
        Return f
    End Function

    ''' <summary>Übersicht › Schliessen of the address form; pending changes are not saved.</summary>
    Public Shared Sub CloseAdressen(f As frmAdressen, boxes As MessageBoxes)
        boxes.Answer = DialogResult.No
        ClickTab(f.TabControl1, 0)
        Click(f.btnClose)
        Assert.True(f.IsDisposed)
    End Sub

    ''' <summary>A name of this prefix that no other test uses.</summary>
    Public Shared Function Unique(prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
    End Function

    ''' <summary>Picks the address with the search key through frmAdressen as the button "Adresse wählen" opens it.</summary>
    Public Shared Sub PickAddress(button As Button, key As String)
        Using New ModalDialog(Of frmAdressen)(Sub(d)
                                                  d.txtSucheSuchschluessel.Text = key
                                                  Click(d.btnOK)
                                                  Click(d.btnClose1)
                                              End Sub)
            Click(button)
        End Using
    End Sub

    ''' <summary>Writes a PDF of empty pages to the file; gives its path.</summary>
    Public Shared Function Pdf(datei As String, seiten As Integer) As String
        Using d As New PdfSharp.Pdf.PdfDocument()
            For i = 1 To seiten : d.AddPage() : Next
            d.Save(datei)
        End Using
        Return datei
    End Function

    ''' <summary>Puts back what a login sets (globals, server and database of the test, no caller) after a test changed it.</summary>
    Public Sub ResetLogin()
        SetLoginGlobals()
        myServer = "127.0.0.1," & Server.Port : myDB = "IXRERA_Test" : myDatabase = "MSSQL"
        gWoher = "" : gSIEMIStation = False
        StartDBSQL()
    End Sub

    ''' <summary>The firm as the first start (frmLogin) and frmFirmaOeffnen leave it: server keys, no saved password and no
    ''' automatic update check in the registry, and a line in Firmen.txt.</summary>
    Public Shared Sub RegisterFirm()
        With Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\IXRERA\Server")
            .SetValue("Name", myServer) : .SetValue("Datenbank", myDB) : .SetValue("SQL", "MSSQL") : .SetValue("PwSave", 0) : .SetValue("AutoUpdateAus", 1)
        End With
        Dim firmen = GetUserDataPath() & "Firmen.txt"
        File.WriteAllLines(firmen, If(File.Exists(firmen), File.ReadAllLines(firmen), {}).Where(Function(l) Not l.StartsWith(myDB & ";")).Concat({myDB & ";" & myServer & ";MSSQL"}))
    End Sub

    ''' <summary>Runs action with the update stand-in, which the build puts beside IXRERA.exe, in Application.StartupPath, where the
    ''' program starts UpdateSIEMI.bat from (under the tests that is the runner's folder); takes it away again.</summary>
    Public Shared Sub WithUpdateScript(action As Action)
        Dim bat = Path.Combine(Application.StartupPath, "UpdateSIEMI.bat")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(frmLogin).Assembly.Location), "UpdateSIEMI.bat"), bat, True)
        Try
            action()
        Finally
            File.Delete(bat)
        End Try
    End Sub

    ''' <summary>Gives the administrator's status these menus, as frmBenutzer grants them, and lets the main window read the rights again.</summary>
    Public Sub GrantMenus(ParamArray menus As String())
        For Each m In menus
            If CInt(Scalar("SELECT COUNT(*) FROM mMenu2 WHERE MenuName = @p0", m)) = 0 Then Scalar("INSERT INTO mMenu2 (MenuName, Anzeige, Beschreibung, MenuLevel) VALUES (@p0, @p0, @p0, '300000')", m)
            If CInt(Scalar("SELECT COUNT(*) FROM mStatusFunktion2 INNER JOIN mMenu2 ON mStatusFunktion2.MenuId = mMenu2.MenuId WHERE StatusId = 1 AND MenuName = @p0", m)) = 0 Then
                Scalar("INSERT INTO mStatusFunktion2 (StatusId, FirmaId, MenuId, StatusFlag) SELECT 1, 1, MenuId, '1' FROM mMenu2 WHERE MenuName = @p0", m)
            End If
        Next
        Main.Zugriffsrechte()
    End Sub

    ''' <summary>An employee as the Stammdaten screens store it: its address "Mitarbeiter kurz" and rates 100/120.</summary>
    Public Sub NewEmployee(kurz As String)
        Scalar("INSERT INTO mAdressen (FirmaId, Name, Vorname, Suchschluessel, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, @p0, 'Test', @p0, '0', 1, @p1)", "Mitarbeiter " & kurz, #1/1/2018#)
        Scalar("INSERT INTO mMitarbeiter (FirmaId, AdressenId, Kurzzeichen, Status, Eintritt, StundenAnsatz1, StundenAnsatz2, UpdatedBy, UpdatedDate) VALUES (1, (SELECT MAX(AdressenId) FROM mAdressen), @p0, '0', @p1, 100, 120, 1, @p1)", kurz, #1/1/2018#)
    End Sub

    ''' <summary>A project of address 1 with rate 1 and VAT, as the Stammdaten screens store it.</summary>
    Public Sub NewProject(code As String, nummer As String)
        Scalar("INSERT INTO mProjekte (FirmaId, AdressenId, ProjekteCode, ProjekteNummer, Gesperrt, Status, AnsatzNummer, RabattLeistungen, MWSTBerechnen, UpdatedBy, UpdatedDate) VALUES (1, 1, @p0, @p1, '0', '0', 1, 0, '1', 1, @p2)", code, nummer, #1/1/2018#)
    End Sub

    ''' <summary>An hour service with the rates 150/180.</summary>
    Public Sub NewService(code As Integer, bezeichnung As String)
        Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, Gesperrt, Status, StundenAnsatzNr, StundenAnsatz1, StundenAnsatz2, MWSTId, UpdatedBy, UpdatedDate) VALUES (1, @p0, @p1, @p1, 'Std', 1, '0', '0', 1, 150, 180, 2, 1, @p2)", code, bezeichnung, #1/1/2018#)
    End Sub

    ''' <summary>An entry as the Rapporte window stores it (FakturenArt "0" open, "1" invoiced with invoice 9901).</summary>
    Public Sub NewEntry(kurz As String, rapNr As Integer, datum As Date, projekt As String, lst As Integer, anzahl As Double, kommentar As String, Optional art As String = "0", Optional ansatz As Double = 150)
        Scalar("INSERT INTO mRapporte (MitarbeiterId, RapporteNummer, RapporteDatum, ProjekteId, LeistungenId, Anzahl, AnsatzNummer, AnsatzBetrag, LeistungenFaktor, LeistungenFlag, FakturenArt, ProAnzahl, Rabatt, AnzahlFW, WaehrungId, Kommentar, ZeitIn, ZeitOut, Visum1, Visum2, SternFak, FakturenNummer, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), @p1, @p2, (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p3), (SELECT LeistungenId FROM mLeistungen WHERE LeistungenCode = @p4), @p5, 1, @p9, 1, '1', @p6, 1, 0, 0, 1, @p7, '08:00', '', 0, 0, 0, @p8, 1, @p2",
            kurz, CStr(rapNr), datum, projekt, lst, anzahl, art, kommentar, If(art = "1", CObj(9901), DBNull.Value), ansatz)
    End Sub

    ''' <summary>An address with this search key (German, in Zürich); gives its id.</summary>
    Public Function NewAddress(key As String) As Integer
        Scalar("INSERT INTO mAdressen (FirmaId, SpracheId, Name, Vorname, Suchschluessel, Strasse, PLZ, Ort, Gesperrt, UpdatedBy, UpdatedDate) VALUES (1, 1, @p0, 'Test', @p0, 'Weg 1', '8000', 'Zürich', '0', 1, @p1)", key, Date.Now)
        Return CInt(Scalar("SELECT AdressenId FROM mAdressen WHERE Suchschluessel = @p0", key))
    End Function

    ''' <summary>A project with its own address (also its billing address), VAT on, personal/Fibu account as given; gives its id.</summary>
    Public Function NewClientProject(code As String, Optional konto As Object = Nothing) As Integer
        Scalar("INSERT INTO mProjekte (FirmaId, ProjekteCode, ProjekteNummer, AdressenId, RechId, WaehrungId, MWSTBerechnen, Gesperrt, Status, RabattLeistungen, RabattRechnungen, PersonenKonto, FibuKonto) VALUES (1, @p0, @p0, @p1, @p1, 1, '0', '0', '0', 0, 0, @p2, @p2)", code, NewAddress(code), If(konto, DBNull.Value))
        Return CInt(Scalar("SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p0", code))
    End Function

    ''' <summary>An open entry of service 100100 by employee ADM on the project, as the invoicing reads it.</summary>
    Public Sub NewOpenService(pro As Integer, anzahl As Double, ansatz As Double, mwst As Integer)
        Scalar("INSERT INTO mRapporte (ProjekteId, LeistungenId, MitarbeiterId, RapporteDatum, Anzahl, AnsatzBetrag, LeistungenFaktor, ProAnzahl, Rabatt, FakturenArt, FakturenNummer, MWSTId, WaehrungId, WaehrungFaktor, Jahr, Kommentar) " &
            "SELECT @p0, LeistungenId, 1, @p1, @p2, @p3, 1, 1, 0, '0', 0, @p4, 1, 1, '2018', 'Arbeit' FROM mLeistungen WHERE LeistungenCode = 100100", pro, Date.Today.AddDays(-3), anzahl, ansatz, mwst)
    End Sub

    ''' <summary>
    ''' The services the invoicing needs: an hour rate 100100 and the special codes 700000-700400 (revenue account 3200), whose
    ''' factor is the percentage of Spesenpauschale/Zuschlag/Abschlag/Rabatt/Skonto (given here, 0 = none), all with a VAT code 2
    ''' of this name (normal rate exclusive: 7.7 %, from 2024 8.1 %) and export code; gives the VAT id.
    ''' </summary>
    Public Function NewInvoiceServices(mwstName As String, mwstId As Integer, Optional exportCode As String = Nothing, Optional spesen As Double = 0, Optional rabatt As Double = 0, Optional skonto As Double = 0) As Integer
        If CInt(Scalar("SELECT COUNT(*) FROM dMWST WHERE Bezeichnung = @p0", mwstName)) = 0 Then
            Scalar("INSERT INTO dMWST (MWSTId, MWSTCode, Bezeichnung, Satz, Satz2, VonDatumSatz, BisDatumSatz, VonDatumSatz2, BisDatumSatz2, InklExkl, ExportCode, ExportCode2, FirmaId) VALUES (@p0, 2, @p1, 7.7, 8.1, @p2, @p3, @p4, @p5, 'E', @p6, @p6, 1)", mwstId, mwstName, #1/1/2018#, #12/31/2023#, #1/1/2024#, #12/31/2099#, If(exportCode, CObj(DBNull.Value)))
        End If
        Dim mwst = CInt(Scalar("SELECT MWSTId FROM dMWST WHERE Bezeichnung = @p0", mwstName))
        For Each code In {100100, 700000, 700100, 700200, 700300, 700400}
            If CInt(Scalar("SELECT COUNT(*) FROM mLeistungen WHERE LeistungenCode = @p0", code)) = 0 Then
                Scalar("INSERT INTO mLeistungen (FirmaId, LeistungenCode, Bezeichnung, Deutsch, Einheit, Faktor, MWSTId, Gesperrt, Status, StundenAnsatz1, FibuKonto) VALUES (1, @p0, @p1, @p1, 'h', 1, @p2, '0', '0', 150, 3200)", code, "Leistung " & code, mwst)
            End If
            Dim faktor = If(code = 700000, spesen, If(code = 700300, rabatt, If(code = 700400, skonto, If(code = 100100, 1, 0))))
            Scalar("UPDATE mLeistungen SET Faktor = @p1, MWSTId = @p2, FibuKonto = 3200 WHERE LeistungenCode = @p0", code, faktor, mwst)
        Next
        Return mwst
    End Function

    ''' <summary>Opens Fakturen › Fakturieren as its menu does and chooses the project and all services.</summary>
    Public Function Fakturieren(code As String) As frmFakturenFakturieren
        Dim f = MenuChild(Of frmFakturenFakturieren)(Main.mnuFakFak)
        f.cmbVonPro.Text = code : f.cmbBisPro.Text = code
        f.cmbVonLst.SelectedIndex = 0 : f.cmbBisLst.SelectedIndex = f.cmbBisLst.Items.Count - 1
        f.cmbVonMit.SelectedIndex = 0 : f.cmbBisMit.SelectedIndex = f.cmbBisMit.Items.Count - 1
        f.dtpVonDat.Value = #1/1/2018#
        Return f
    End Function

    ''' <summary>Invoices the open services of one project through Fakturen › Fakturieren, its dialogs confirmed; gives the invoice number.</summary>
    Public Function Faktura(code As String) As Integer
        Using boxes As New MessageBoxes, ueLst As New ModalDialog(Of frmFakturenFakturierenUeLst)(Sub(d) Click(d.btnOK)),
              projekte As New ModalDialog(Of frmFakturenFakturierenProjekte)(Sub(d) Click(d.btnOK))
            Dim f = Fakturieren(code)
            Faktura = CInt(f.uneFakNr.Value)
            Click(f.btnOK)
            CloseFakturen()
        End Using
        Assert.Equal(1, CInt(Scalar("SELECT COUNT(*) FROM mRechnung WHERE FakturenNummer = @p0", Faktura)))
    End Function

    ''' <summary>Opens Fakturen › Zahlungen bearbeiten as its menu does and clicks Neu for the invoice; its dialog is worked as given.</summary>
    Public Function ZahlungNeu(nr As Integer, work As Action(Of frmFakturenZahlungenBearbeiten)) As frmFakturenZahlungenUe
        Dim z = MenuChild(Of frmFakturenZahlungenUe)(Main.mnuFakZah)
        z.cmbFakNr.Text = CStr(nr)
        Using New ModalDialog(Of frmFakturenZahlungenBearbeiten)(work)
            Click(z.btnNeu)
            For i = 1 To 40 : Application.DoEvents() : Threading.Thread.Sleep(25) : Next
        End Using
        Return z
    End Function

    ''' <summary>Closes the Fakturen windows a test opened (the invoicing opens Fakturen bearbeiten after it).</summary>
    Public Sub CloseFakturen()
        For Each c In Main.MdiChildren.Where(Function(x) x.Name.StartsWith("frmFakturen")).ToList()
            c.Close()
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>A task of an employee (also its responsible) on a project, as the Pendenzenliste stores it.</summary>
    Public Sub NewTask(kurz As String, projekt As String, art As String, kommentar As String, frist As Date, Optional erledigt As Object = Nothing)
        Scalar("INSERT INTO mPendenzenListe (MitarbeiterId, VerantwortlicherId, PendenzArtenId, ProjekteId, Kommentar, DatumErfassung, DatumFrist, DatumErledigt, Jahr, Status, WiederholungAnzMte, AnzeigeTageVorher, AusblendenNachTage, UpdatedBy, UpdatedDate) " &
            "SELECT (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), (SELECT MitarbeiterId FROM mMitarbeiter WHERE Kurzzeichen = @p0), (SELECT PendenzArtenId FROM mPendenzArten WHERE Art = @p2), (SELECT ProjekteId FROM mProjekte WHERE ProjekteCode = @p1), @p3, @p4, @p4, @p5, 2022, '0', 0, 0, 0, 1, @p4",
            kurz, projekt, art, kommentar, frist, If(erledigt, DBNull.Value))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Pooled connections end first, so that the stand-in's sessions close their databases.
        orphanCloser.Dispose()
        SqlConnection.ClearAllPools()
        Server.Stop()
        ' Mono's registry flushes unclosed keys in finalizers; run them now, not at shutdown, where they hang.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramSession)
End Class

''' <summary>
''' Test helper: answers the program's message boxes while a test runs (they are modal) and keeps their texts.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable
    Public ReadOnly Texts As New List(Of String)
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>Where set, answers each box by its text instead of Answer.</summary>
    Public AnswerFor As Func(Of String, DialogResult)
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private Shared ReadOnly textField As FieldInfo = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm").GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)

    Public Sub New()
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType() Is textField.DeclaringType Then
                Texts.Add(CStr(textField.GetValue(f)))
                f.DialogResult = If(AnswerFor Is Nothing, Answer, AnswerFor(Texts.Last()))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' Test helper: runs an action of the program and returns what it handed to the desktop's opener
''' (xdg-open, which passes it on to $BROWSER, here a script that notes it), waiting up to 5 s for count targets.
''' </summary>
Public Module ShellRecorder
    Public Function ShellOpened(action As Action, Optional count As Integer = 1) As String()
        Dim script = IO.Path.Combine(IO.Path.GetTempPath(), "shell-" & Guid.NewGuid().ToString("N"))
        IO.File.WriteAllText(script & ".sh", "echo ""$@"" >> " & script & ".out" & vbLf)
        Dim oldBrowser = Environment.GetEnvironmentVariable("BROWSER"), oldDataDirs = Environment.GetEnvironmentVariable("XDG_DATA_DIRS")
        Environment.SetEnvironmentVariable("BROWSER", "sh " & script & ".sh")
        ' No desktop program is found for a file type (text files would go to vim in a terminal), so xdg-open hands every target to $BROWSER.
        Environment.SetEnvironmentVariable("XDG_DATA_DIRS", script)
        Try
            action()
            Dim lines As String() = {}
            For i = 1 To 100
                Application.DoEvents()
                If IO.File.Exists(script & ".out") Then lines = IO.File.ReadAllLines(script & ".out")
                If lines.Length >= count Then Exit For
                Threading.Thread.Sleep(50)
            Next
            Return lines
        Finally
            Environment.SetEnvironmentVariable("BROWSER", oldBrowser)
            Environment.SetEnvironmentVariable("XDG_DATA_DIRS", oldDataDirs)
        End Try
    End Function
End Module

''' <summary>
''' Test helper: answers the next file dialog (Mono's own form) with a file name, as the user picks a file, or cancels it (Nothing).
''' The dialog shows the temp folder, whose pictures Mono previews on a thread of its own; closing the dialog while that
''' thread waits on the window hangs or fails, so the thread is stopped first (from another thread, as it waits for this
''' one) and what it still sends is shown before the file is chosen.
''' </summary>
Public Module FileDialogs
    Public Sub Answer(datei As String)
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim dialogForm = GetType(CommonDialog).GetNestedType("DialogForm", flags)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType() Is dialogForm AndAlso x.Visible)
                                If d Is Nothing Then Exit Sub
                                Dim fd = dialogForm.GetField("owner", flags).GetValue(d)
                                Dim view = GetType(FileDialog).GetField("mwfFileView", flags).GetValue(fd)
                                Dim previews = view.GetType().GetField("thumbCreator", flags)
                                If previews.GetValue(view) Is Nothing Then Exit Sub ' the folder is not listed yet
                                tm.Stop() : tm.Dispose()
                                Dim quiet = Now
                                Do While previews.GetValue(view) IsNot Nothing OrElse Now < quiet
                                    If previews.GetValue(view) IsNot Nothing Then
                                        Dim stopping = Threading.Tasks.Task.Run(Sub() view.GetType().GetMethod("StopThumbnailCreation", flags).Invoke(view, Nothing))
                                        Do Until stopping.IsCompleted : Application.DoEvents() : Threading.Thread.Sleep(10) : Loop
                                        quiet = Now.AddMilliseconds(300)
                                    End If
                                    Application.DoEvents() : Threading.Thread.Sleep(10)
                                Loop
                                If datei Is Nothing Then
                                    CType(GetType(FileDialog).GetField("cancelButton", flags).GetValue(fd), Button).PerformClick()
                                Else
                                    CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(fd), ComboBox).Text = datei
                                    CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(fd), Button).PerformClick()
                                End If
                            End Sub
        tm.Start()
    End Sub
End Module

''' <summary>
''' Test helper: answers the program's InputBox (under Mono a plain Form with a TextBox and an OK button) with a text,
''' while a test runs.
''' </summary>
Public NotInheritable Class InputBoxAnswer
    Implements IDisposable
    Public Asked As Integer
    Private ReadOnly answer As String
    Private ReadOnly timer As New Timer With {.Interval = 50}

    Public Sub New(text As String)
        answer = text
        AddHandler timer.Tick, AddressOf Tick
        timer.Start()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType() Is GetType(Form) AndAlso x.Modal).ToList()
            Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            Dim ok = f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.OK)
            If box Is Nothing OrElse ok Is Nothing Then Continue For
            box.Text = answer
            Asked += 1
            ok.PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class

''' <summary>
''' Test helper: works the next modal window of type T (the click that opens it waits until it closes) as the user does, and
''' closes it where the work left it open. Dispose stops the waiting and throws again what failed inside the work.
''' </summary>
Public NotInheritable Class ModalDialog(Of T As Form)
    Implements IDisposable
    Private ReadOnly timer As New Timer With {.Interval = 50}
    Private failure As Exception

    Public Sub New(work As Action(Of T))
        AddHandler timer.Tick, Sub()
                                   Dim d = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso x.Modal)
                                   If d Is Nothing Then Exit Sub
                                   timer.Stop()
                                   Try
                                       work(d)
                                   Catch ex As Exception
                                       failure = ex
                                   Finally
                                       If d.Visible AndAlso d.DialogResult = DialogResult.None Then d.Close()
                                   End Try
                               End Sub
        timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("in " & GetType(T).Name, failure)
    End Sub
End Class
