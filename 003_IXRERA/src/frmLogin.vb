#Region "Imports and References"
Imports System.Data.SqlClient
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports HashEncryption_Namespace
Imports FE_SymmetricNamespace
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win
#End Region

''' <summary>
''' Runs the login step: reads server and saved-login settings from the per-user registry, fills the
''' company box from a semicolon-separated Firmen.txt, and on OK loads the selected company's
''' license and option flags from mFirma2012 into global variables, checks user name and hashed
''' password against mBenutzer, and compares the stored license key with one recomputed from those
''' flags. FirmaUpdated runs first and decides whether 2016 or 2018 is used for the company lookup,
''' the query filter and the key. Both it and FirmaLesen re-read Firmen.txt and reset myDB, myServer
''' and myDatabase from cbFirma.Text before connecting. Load can trigger OK directly when a password
''' hash is saved. A successful OK either hands DialogResult.OK back to the main menu (gWoher
''' "Hauptmenu") or opens the main MDI window. Closing writes the server settings back and, guided
''' by StopIt, ends the application only when no OK click has happened.
''' </summary>
Public Class frmLogin
    ''' <summary>
    ''' Set True by every Load and False at the start of every OK click; Closing exits the
    ''' application only while it is still True, so closing the form after OK leaves the program
    ''' running.
    ''' </summary>
    Dim StopIt As Boolean
    ''' <summary>
    ''' 1 when the registry value PwSave says a password hash is stored; it enables auto-login in
    ''' Load and the reuse of the stored hash in btnOK_Click.
    ''' </summary>
    Dim intPWsave As Short = 0
    ''' <summary>
    ''' Holds the stored password hash only when Load filled the password box with it, so
    ''' btnOK_Click can tell the saved hash apart from a newly typed password.
    ''' </summary>
    Dim strPWGespeichert As String = ""
    Dim intRapportFensterProgrammStartAus As Short = 0
    '*********************************************************************
    '   Formular Form_Load
    '*********************************************************************
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strTemp As String
        Dim strUser As String = ""
        Dim strPW As String = ""
        ' Starts at 1 (auto-update off); only the IXRERA registry branch can set it to 0.
        Dim sngAutoUpdateAus As Short = 1

        ' Reset on every Load, including the re-run from btnFirmaBearbeiten_Click, so closing
        ' without logging in ends the application again.
        StopIt = True
        strPWGespeichert = ""

        ' The last character of this string is tested below; a version ending in "i" never starts
        ' the update check.
        gVersionAkutell = "2018 1.084"

        ' Defaults for the feature globals; a successful company read in btnOK_Click overwrites
        ' most of them from mFirma2012.
        mySchnittstelle = ""
        gFristenkontrolle = False
        gSIEMI = True
        gSteuerperiode = 2018
        gMandantBuchhaltung = ""

        gPendenzenverwaltung = False

        gVST = False
        gBnA = True
        gTaxware = False

        ToolStripStatusLabel1.Text = "Branevo AG"
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = gVersionAkutell

        '************************************************************************************
        'Server holen
        If funcRegistry("CurrentUser", "Server", "Name", "IXRERA") Then
            ' Any runtime error while reading these values jumps to RegNot, which overwrites
            ' everything read so far with the defaults.
            On Error GoTo RegNot
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", False)
                myServer = .GetValue("Name")
                myDB = .GetValue("Datenbank")
                myDatabase = .GetValue("SQL")
                myTAXSOFTwareDaten = .GetValue("TAXSOFTwareDaten")
                strTemp = .GetValue("Station")
                sngAutoUpdateAus = CShort(.GetValue("AutoUpdateAus"))
                ' AutoUpdateAus and PwSave are only ever read from the IXRERA key; the SIEMI2016
                ' branch below forces both to 0/1 defaults.
                intPWsave = CShort(.GetValue("PwSave"))
            End With
        ElseIf funcRegistry("CurrentUser", "Server", "Name", "SIEMI2016") Then
            ' Older settings under SIEMI2016 are taken over: connection values are read from
            ' there, then auto-update off and no saved password are written to the IXRERA key.
            ' Closing later writes Name under IXRERA, so the next start takes the first branch.
            On Error GoTo RegNot
            With Registry.CurrentUser.OpenSubKey("Software\SIEMI2016\Server", False)
                myServer = .GetValue("Name")
                myDB = .GetValue("Datenbank")
                myDatabase = .GetValue("SQL")
                myTAXSOFTwareDaten = .GetValue("TAXSOFTwareDaten")
                strTemp = .GetValue("Station")
                sngAutoUpdateAus = 1
                intPWsave = 0
                cbAutoUpdateAus.Checked = True
            End With
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
                .SetValue("AutoUpdateAus", 1)
                .SetValue("PwSave", 0)
                .SetValue("PW", "")
            End With
        Else
' Reached when neither key has a server name, and also through the On Error jumps in both branches
' above; leaves an empty server with MSSQL as the database type.
RegNot:
            myServer = ""
            myDB = ""
            myDatabase = "MSSQL"
            strTemp = ""
            intPWsave = 0
            sngAutoUpdateAus = 1
            cbAutoUpdateAus.Checked = True

            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
                .SetValue("AutoUpdateAus", 1)
                .SetValue("PwSave", 0)
            End With
        End If
        '************************************************************************************
        'user
        If funcRegistry("CurrentUser", "Server", "user", "IXRERA") Then
            ' Credentials and printer come only from the IXRERA key; any error jumps to
            ' RegNotUser, which falls back to user "admin", an empty password and no auto-login.
            On Error GoTo RegNotUser
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", False)
                strUser = .GetValue("user")
                strPW = .GetValue("pw")
                gDruckerSIEMI = .GetValue("Drucker")
            End With
        Else
RegNotUser:
            strUser = "admin"
            strPW = ""
            intPWsave = 0
            gDruckerSIEMI = ""
        End If

        ' Only the exact text "Station415" sets the station flag; when it is False, Closing blanks
        ' the Station registry value.
        If strTemp = "Station415" Then gSIEMIStation = True Else gSIEMIStation = False
        ' Drops the last three characters of the startup path, e.g. "C:\App\bin" becomes
        ' "C:\App\".
        gPfadAnwendung = Mid(Application.StartupPath, 1, Application.StartupPath.Length - 3)

        ' Fills cbFirma and selects the entry matching myDB; FirmaUpdated and FirmaLesen later
        ' read cbFirma.Text to choose the connection.
        FirmenAnzeigen()

        ' GetValue returns Nothing when the "user" value is absent; both strings are replaced with
        ' "" so the Length checks below do not fail.
        If IsNothing(strUser) Then
            strUser = ""
            strPW = ""
        End If

        Dim dateUpdateCheck As Date
        ' A date far in the past makes a missing LetzteUpdatePruefung value count as overdue.
        dateUpdateCheck = "01.01.2000"

        'LastUpdat holen
        On Error GoTo RegNotUpdate
        ' The "user" value is used as the test that the IXRERA key exists; any read or conversion
        ' error jumps to RegNotUpdate and keeps the default date.
        If funcRegistry("CurrentUser", "Server", "user", "IXRERA") Then
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", False)
                dateUpdateCheck = CDate(.GetValue("LetzteUpdatePruefung"))
            End With
        End If
        '*************************************
RegNotUpdate:
        ' GoTo -1 clears the error that may have led here so a new handler can be set; with Resume
        ' Next, a failing step in the update block (missing batch file, declined elevation) is
        ' skipped instead of aborting Load.
        On Error GoTo -1
        On Error Resume Next
        'Autoupdate: werden nur indienenden und keine Installationen geprüft
        Dim strSchlussbuchstabe As String = Mid(gVersionAkutell, gVersionAkutell.Length, 1)
        ' All three must hold: auto-update switched on (0), a version not ending in "i", and a
        ' last check more than 30 days ago; e.g. a check 45 days ago starts the update, one 10
        ' days ago does not.
        If sngAutoUpdateAus = 0 And strSchlussbuchstabe <> "i" And dateUpdateCheck < Now.AddDays(-30) Then
            cbAutoUpdateAus.Checked = False
            'Update
            Dim pfadSiemiUpdateBat As String
            pfadSiemiUpdateBat = Application.StartupPath & "\UpdateSIEMI.bat"

            Dim objProcessStartInfo As ProcessStartInfo = New ProcessStartInfo
            With objProcessStartInfo
                .FileName = pfadSiemiUpdateBat
                ' With UseShellExecute True, the "runas" verb asks Windows for elevation on OS
                ' major version 6 and above.
                If Environment.OSVersion.Version.Major >= 6 Then ' Vista or higher
                    .Verb = "runas"
                End If
                .Arguments = ""
                .WindowStyle = ProcessWindowStyle.Normal
                .UseShellExecute = True
                .RedirectStandardInput = False
            End With

            ' Close only releases the Process object; the batch file keeps running and the form
            ' does not wait for it.
            Dim objproc As Process = Process.Start(objProcessStartInfo)
            objproc.Close()

            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
                ' Stores today so the 30-day interval starts again.
                .SetValue("LetzteUpdatePruefung", Today())
            End With

        Else
            ' Whenever no update runs, the checkbox is hidden and shown as checked.
            cbAutoUpdateAus.Visible = False
            cbAutoUpdateAus.Checked = True
        End If
        ' Restores normal error behaviour for the rest of Load.
        On Error GoTo 0

        txtBenutzerName.Text = strUser
        ' The password box starts empty; only the auto-login path below fills it.
        txtPasswort.Text = ""


        ' Auto-login needs saving switched on, a start that is not a re-login from the main menu,
        ' and a non-empty stored hash; the hash is put into the password box and OK is run
        ' directly.
        If intPWsave = 1 And gWoher <> "Hauptmenu" And strPW.Length > 0 Then
            cbPW.Checked = True
            txtBenutzerName.Text = strUser
            If strUser = "" Then
                txtPasswort.Text = ""
            Else
                txtPasswort.Text = strPW
                ' Remembering the hash lets btnOK_Click send it unchanged instead of hashing the
                ' hash again.
                strPWGespeichert = strPW
            End If
            btnOK_Click(sender, e)
        Else
            If intPWsave = 1 Then
                cbPW.Checked = True
            Else
                cbPW.Checked = False
            End If
            '****************************
            'TAB-Index: Passwort oder name
            If strUser.Trim.Length > 0 Then
                ' With a user name already filled in, the tab order starts at the password box.
                txtPasswort.TabIndex = 0
                txtBenutzerName.TabIndex = 100
            Else
                txtBenutzerName.TabIndex = 0
                txtPasswort.TabIndex = 1
            End If
            '****************************
        End If

    End Sub
    '*********************************************************************
    '   Formular Button_Click
    '*********************************************************************
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '
        '==>statische Daten
        Dim strTemp As String = ""
        Dim strSchluessel As String = ""
        Dim blnFound As Boolean
        Dim blnUpdated As Boolean = False
        ' Marks that a login was attempted, so Closing no longer exits the application.
        StopIt = False
        ' A new PrintDocument's settings name the system default printer.
        gDefaultDrucker = (New PrintDocument).PrinterSettings.PrinterName()
        Dim Crypt As HashEncryption
        Dim Crypt1 As FE_Symmetric
        Dim strCrypt As String
        '
        '**********************************************************************
        'Passwort abfüllen
        '**********************************************************************
        Crypt = New HashEncryption()
        Crypt1 = New FE_Symmetric()
        txtBenutzerName.Text = fncText(txtBenutzerName.Text)
        '********************************************************************************
        'Nachschauen ob Firma 2018 vorhanden ist
        blnUpdated = FirmaUpdated()

        ' The result of FirmaUpdated picks 2018 or 2016 for this lookup, for the version filter of
        ' the company query and for the license key computed further down.
        If blnUpdated Then
            gFirmaName = FirmaLesen(2018)
        Else
            gFirmaName = FirmaLesen(2016)
        End If

        ' FirmaLesen returns "" when the database cannot be opened or no company with Status "0"
        ' exists; then nothing further happens and the form stays open.
        If gFirmaName.Trim.Length > 0 Then
            ' If the box still holds the saved hash, it is sent as is; otherwise the typed text is
            ' hashed, and BitConverter.ToString turns the bytes into hyphen-separated hex pairs,
            ' e.g. bytes 0A FF give "0A-FF", the form compared with mBenutzer.Passwort.
            If intPWsave = 1 And gWoher <> "Hauptmenu" And strPWGespeichert.Length > 0 AndAlso txtPasswort.Text = strPWGespeichert Then
                strTemp = strPWGespeichert.Trim
            Else
                strTemp = BitConverter.ToString(Crypt.Convert2ByteArray(txtPasswort.Text.Trim))
            End If

            ' The reader below uses column ordinals, so this column order must stay fixed: 0
            ' FirmaId, 2 MaxUsers, 3 to 8 the option flags, 9 Waehrung, 16 Schluessel, 19 to 22
            ' the seat counts, 23 to 31 the remaining settings. Ordinals 1, 17 and 18 are selected
            ' but not read here.
            strCrypt = " Select FirmaId, Version, MaxUsers, Fristenkontrolle, Spezialformulare, Option1, Option2, Option3, Option4, Waehrung, "
            strCrypt &= " SiemiSperrenBis, BeginnGeschaeftsJahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, RapportJahr, "
            strCrypt &= " Schluessel, PfadDokumente, MandantBuchhaltung, GRNA, GRJU, PlaetzeNA, PlaetzeJU, "
            strCrypt &= " RapNrVorschlag, FibuOderDebi, Visum1, Visum2, RapportZusatz, RapProAnzahl, RapRabatt, ProjektNrAktiv, BudgetProjektdauer "
            strCrypt &= " From mFirma2012 Where mFirma2012.FirmaName = @FirmaName "
            If blnUpdated Then
                strCrypt &= " and mFirma2012.Version = 2018"
            Else
                strCrypt &= " and mFirma2012.Version = 2016"
            End If

            Dim mySQLconnection As New SqlConnection
            Dim mySQLadapter As New SqlDataAdapter
            Dim mySQLreader As SqlDataReader

            mySQLconnection.ConnectionString = myConnectionString
            mySQLconnection.Open()

            Dim mySQLcommand As New SqlCommand

            mySQLcommand.Connection = mySQLconnection
            mySQLcommand.CommandText = strCrypt
            mySQLcommand.Parameters.AddWithValue("@FirmaName", gFirmaName)
            mySQLreader = mySQLcommand.ExecuteReader()

            '********************************************************************************

            'Überprüfung des Benutzernamens und Passwort
            If mySQLreader.HasRows = True Then
                ' If several rows match, each one overwrites the globals, so the last row read
                ' wins.
                While mySQLreader.Read
                    blnFound = True
                    gFirma = CInt(mySQLreader.Item(0))
                    Try
                        ' MaxUsers is decrypted with FE_Symmetric and parsed as an integer; a
                        ' decryption failure or non-numeric result gives 0 employees and a message
                        ' instead of stopping the login.
                        gAnzMit = CStr(CInt(Crypt1.DecryptData("SIEMI", mySQLreader.GetString(2))))
                    Catch ex As Exception
                        MsgBox("Lizenzschlüssel für Anzahl Mitarbeiter nicht zugelassen! = > keine Mitarbeiter zugelassen!", vbInformation)
                        gAnzMit = 0
                    End Try
                    ' Each nullable flag falls back to False (or 0) when the column is NULL.
                    If mySQLreader.IsDBNull(3) = True Then
                        gFristenkontrolle = False
                    Else
                        gFristenkontrolle = mySQLreader.GetBoolean(3)
                    End If
                    If mySQLreader.IsDBNull(4) = True Then
                        gSpezialformulare = 0
                    Else
                        gSpezialformulare = mySQLreader.GetBoolean(4)
                    End If
                    If mySQLreader.IsDBNull(5) = True Then
                        gPendenzenverwaltung = False
                    Else
                        gPendenzenverwaltung = mySQLreader.GetBoolean(5)
                    End If
                    If mySQLreader.IsDBNull(6) = True Then
                        gBnA = False
                    Else
                        gBnA = mySQLreader.GetBoolean(6)
                    End If
                    If mySQLreader.IsDBNull(7) = True Then
                        gVST = False
                    Else
                        gVST = mySQLreader.GetBoolean(7)
                    End If
                    If mySQLreader.IsDBNull(8) = True Then
                        gTaxware = False
                    Else
                        gTaxware = mySQLreader.GetBoolean(8)
                    End If
                    gLeitWaehrung = CStr(mySQLreader.Item(9))
                    If mySQLreader.IsDBNull(10) = True Then
                        ' A NULL lock date becomes the current time.
                        gSIEMISperrenBis = Now()
                    Else
                        gSIEMISperrenBis = CDate(mySQLreader.GetDateTime(10))
                    End If
                    If mySQLreader.IsDBNull(11) = True Then
                        gBeginnGeschaeftsJahr = Now()
                    Else
                        gBeginnGeschaeftsJahr = CDate(mySQLreader.GetDateTime(11))
                    End If
                    ' The three project labels fall back to "Projekte" or "Projekt" both when NULL
                    ' and when blank after trimming.
                    If mySQLreader.IsDBNull(12) = True Then
                        gProjektBezeichnungMZ = "Projekte"
                    ElseIf mySQLreader.GetString(12).Trim.Length > 0 Then
                        gProjektBezeichnungMZ = mySQLreader.GetString(12).Trim
                    Else
                        gProjektBezeichnungMZ = "Projekte"
                    End If
                    If mySQLreader.IsDBNull(13) = True Then
                        gProjektBezeichnungEZ = "Projekt"
                    ElseIf mySQLreader.GetString(13).Trim.Length > 0 Then
                        gProjektBezeichnungEZ = mySQLreader.GetString(13).Trim
                    Else
                        gProjektBezeichnungEZ = "Projekt"
                    End If
                    If mySQLreader.IsDBNull(14) = True Then
                        gProjektBezeichnungEW = "Projekt"
                    ElseIf mySQLreader.GetString(14).Trim.Length > 0 Then
                        gProjektBezeichnungEW = mySQLreader.GetString(14).Trim
                    Else
                        gProjektBezeichnungEW = "Projekt"
                    End If
                    ' The text "1" or "2" maps to 1 or 2; NULL and any other text give 0.
                    If mySQLreader.IsDBNull(15) = True Then
                        gRapportJahr = 0 'False
                    ElseIf mySQLreader.GetString(15).Trim = "1" Then
                        gRapportJahr = 1 'True
                    ElseIf mySQLreader.GetString(15).Trim = "2" Then
                        gRapportJahr = 2 'True 24.11.2016
                    Else
                        'Keine Einschraenkung
                        gRapportJahr = 0 'False
                    End If
                    ' The key is taken only when non-blank; otherwise strSchluessel stays "",
                    ' which makes the license comparison below fail.
                    If mySQLreader.IsDBNull(16) = False Then
                        If mySQLreader.GetString(16).Trim.Length > 0 Then
                            strSchluessel = CStr(mySQLreader.GetString(16))
                        End If
                    End If
                    If mySQLreader.IsDBNull(19) = True Then
                        gAnzGRNA = 0
                    Else
                        gAnzGRNA = CInt(mySQLreader.GetValue(19))
                    End If
                    If mySQLreader.IsDBNull(20) = True Then
                        gAnzGRJU = 0
                    Else
                        gAnzGRJU = CInt(mySQLreader.GetValue(20))
                    End If
                    If mySQLreader.IsDBNull(21) = True Then
                        ' Seat counts default to 1, not 0, when NULL.
                        gPlaetzeNA = 1
                    Else
                        gPlaetzeNA = CShort(mySQLreader.GetValue(21))
                    End If
                    If mySQLreader.IsDBNull(22) = True Then
                        gPlaetzeJU = 1
                    Else
                        gPlaetzeJU = CShort(mySQLreader.GetValue(22))
                    End If

                    ' Text "1", "2" or "3" maps to the same number; NULL or anything else gives 0.
                    If mySQLreader.IsDBNull(23) = True Then
                        gRapNrVorschlag = 0
                    ElseIf mySQLreader.GetString(23).Trim = "1" Then
                        gRapNrVorschlag = 1
                    ElseIf mySQLreader.GetString(23).Trim = "2" Then
                        gRapNrVorschlag = 2
                    ElseIf mySQLreader.GetString(23).Trim = "3" Then
                        gRapNrVorschlag = 3 'True 18.12.2018
                    Else
                        'Keine Einstellung
                        gRapNrVorschlag = 0
                    End If
                    If mySQLreader.IsDBNull(24) = True Then
                        ' Only the text "1" selects 1; every other value, including NULL, gives 0.
                        gDebiOderFibu = 0
                    ElseIf mySQLreader.GetString(24).Trim = "1" Then
                        gDebiOderFibu = 1
                    Else
                        'Keine Einstellung
                        gDebiOderFibu = 0
                    End If

                    If mySQLreader.IsDBNull(25) = True Then
                        gVisum1 = False
                    Else
                        gVisum1 = mySQLreader.GetBoolean(25)
                    End If

                    If mySQLreader.IsDBNull(26) = True Then
                        gVisum2 = False
                    Else
                        gVisum2 = mySQLreader.GetBoolean(26)
                    End If
                    If mySQLreader.IsDBNull(27) = True Then
                        ' A NULL or blank value falls back to "Rapportjahr".
                        gRapportZusatz = "Rapportjahr"
                    ElseIf mySQLreader.GetString(27).Trim.Length > 0 Then
                        gRapportZusatz = mySQLreader.GetString(27).Trim
                    Else
                        gRapportZusatz = "Rapportjahr"
                    End If

                    If mySQLreader.IsDBNull(28) = True Then
                        gRapProAnzahl = False
                    Else
                        gRapProAnzahl = mySQLreader.GetBoolean(28)
                    End If

                    If mySQLreader.IsDBNull(29) = True Then
                        gRapRabatt = False
                    Else
                        gRapRabatt = mySQLreader.GetBoolean(29)
                    End If

                    If mySQLreader.IsDBNull(30) = True Then
                        gProjektNrAktiv = False
                    Else
                        gProjektNrAktiv = mySQLreader.GetBoolean(30)
                    End If

                    If mySQLreader.IsDBNull(31) = True Then
                        gBudgetProjektdauer = False
                    Else
                        gBudgetProjektdauer = mySQLreader.GetBoolean(31)
                    End If

                End While
                '
                '****************************************************************
                '
                'Benutzernamen oder Passwort hat einen Treffer
                strCrypt = "Select mBenutzer.MitarbeiterId, mBenutzer.StatusId, mBenutzer.StatusIdTaxJ, mMitarbeiter.Status, mMitarbeiter.Kurzzeichen "
                ' The user query runs only when a company row was found, and joins the employee
                ' row to get its status and short code.
                strCrypt &= " From mBenutzer Inner Join mMitarbeiter on mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId"
                strCrypt &= " Where mBenutzer.BenutzerName = @BenutzerName and mBenutzer.Passwort = @Passwort"

                ' The reader must be closed before the same command and open connection run a
                ' second ExecuteReader; the command object is reused with cleared parameters.
                mySQLcommand.Dispose()
                mySQLreader.Close()

                mySQLcommand.CommandText = strCrypt
                mySQLcommand.Parameters.Clear()
                mySQLcommand.Parameters.AddWithValue("@BenutzerName", txtBenutzerName.Text.Trim)
                ' strTemp is either the fresh hex hash or the saved hash, so the stored password
                ' is matched as text.
                mySQLcommand.Parameters.AddWithValue("@Passwort", strTemp)
                mySQLreader = mySQLcommand.ExecuteReader()

                If mySQLreader.HasRows = True Then
                    While mySQLreader.Read
                        blnFound = True
                        ' Employee status "1" means access is switched off; the method returns
                        ' before any user globals are set, and the form stays open.
                        If mySQLreader.Item(3) = "1" Then
                            MsgBox("Ihr Zugriff wurde deaktiviert! Bitte Administrator kontaktieren.", vbInformation)
                            mySQLreader.Close()
                            mySQLconnection.Close()
                            Exit Sub
                        End If
                        gUserId = CInt(mySQLreader.Item(0))
                        If mySQLreader.IsDBNull(1) = False Then
                            gStatus = CInt(mySQLreader.Item(1))
                        Else
                            ' A NULL StatusId becomes 9 before being turned into a name.
                            gStatus = 9
                        End If
                        gStatusName = StatusNameLesen(gStatus)
                        gBenutzerName = txtBenutzerName.Text.Trim
                        gKurzz = CStr(mySQLreader.Item(4))

                        '**********************************************************
                        'Neu30.6.2010
                        'Passwort in Registry speichern
                        If cbPW.Checked Then
                            ' With the box checked, the user name and the hash (not the typed
                            ' text) are stored so the next Load can log in by itself; unchecked,
                            ' the hash is cleared but the user name is kept.
                            Dim regHkCu As RegistryKey
                            Dim sKey As RegistryKey
                            regHkCu = Registry.CurrentUser
                            sKey = regHkCu.OpenSubKey("Software\IXRERA\Server", True)
                            sKey.SetValue("PwSave", 1)
                            sKey.SetValue("user", txtBenutzerName.Text)
                            sKey.SetValue("pw", strTemp)
                        Else
                            Dim regHkCu As RegistryKey
                            Dim sKey As RegistryKey
                            regHkCu = Registry.CurrentUser
                            sKey = regHkCu.OpenSubKey("Software\IXRERA\Server", True)
                            sKey.SetValue("PwSave", 0)
                            sKey.SetValue("pw", "")
                        End If
                        '**********************************************************
                    End While

                Else
                    'Benutzernamen und Passwort  falsch
                    blnFound = False
                End If
                ' The connection is closed here; the rest of the method works only with the
                ' globals already filled.
                mySQLconnection.Close()
                mySQLconnection = Nothing
                mySQLreader.Close()
            Else
                'Datenbankmuster nicht vorhanden
                blnFound = False
            End If
            '*****************************************************************************
            'Schlüssel überprüfen
            If blnUpdated Then
                ' The expected key is recomputed from the flags just read plus the version year;
                ' the stored key must match it exactly.
                strTemp = fncFirmaSchluesselNeu(gFirmaName, gFristenkontrolle, gAnzGRNA, gAnzGRJU, gSpezialformulare, gAnzMit, gPlaetzeNA, gPlaetzeJU, gBnA, gVST, gPendenzenverwaltung, gTaxware, "2018")
            Else
                strTemp = fncFirmaSchluesselNeu(gFirmaName, gFristenkontrolle, gAnzGRNA, gAnzGRJU, gSpezialformulare, gAnzMit, gPlaetzeNA, gPlaetzeJU, gBnA, gVST, gPendenzenverwaltung, gTaxware, "2016")
            End If

            ' Any mismatch, including either key being blank, rejects the login; when both keys
            ' are non-blank, the license message appears before the general one below.
            If strSchluessel <> strTemp Then
                If strSchluessel.Trim.Length = 0 Or strTemp.Trim.Length = 0 Then
                    blnFound = False
                Else
                    If strTemp.Trim.Length = 0 Then
                        'erfolgt keine Anmeldung, immer Ja, Lizenz nicht gefunden
                        MsgBox("Lizenz nicht gefunden!", vbInformation)
                        blnFound = False
                    Else
                        'erfolgt keine Anmeldung, immer Ja, Lizenz nicht zulässig
                        MsgBox("Lizenz nicht zugelassen!", vbInformation)
                        blnFound = False
                    End If
                End If
            End If
            '****************************************************************
            'keine Treffer oder Fehler
            If blnFound = False Then
                ' One message covers a missing company row, wrong credentials and a license
                ' mismatch.
                MsgBox("Benutzername oder Passwort falsch! Bitte nochmals versuchen.", vbInformation)
                txtPasswort.SelectAll()
                txtPasswort.Focus()
                Exit Sub
            End If
            '*****************************************************************************
            Me.Close()
            ' Me.Close already ran the Closing handler, which saved the server settings; since
            ' StopIt is False it did not exit. For a re-login, the caller receives
            ' DialogResult.OK.
            If gWoher = "Hauptmenu" Then
                SicherungPruefen()
                DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                ' The main window opens only if the user can be entered in the login list;
                ' otherwise the application ends.
                If BenutzerLoginListeEin("IXRERA") = True Then
                    ' Without a 2018 row the user is asked to update and gVersionDB becomes 2016;
                    ' the report and pending windows below open only for "2018".
                    If blnUpdated = False Then MsgBox("Bitte nach dem Einstieg Datenbank updaten und/oder neue Lizenz erfassen!", MsgBoxStyle.Information, "SIEMI") : gVersionDB = 2016 Else gVersionDB = "2018"
                    SicherungPruefen()
                    ' The main window is shown and Zugriffsrechte is called before Activate.
                    Dim x As New mdiSIEMI
                    Dim RegKey As RegistryKey
                    x.Show()
                    x.Zugriffsrechte()
                    x.Activate()
                    '*12.8.2010*17.11.2011
                    'Rapportübersicht anzeigen oder nicht
                    RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
                    ' The report entry window opens only when the RapportUebersicht key exists and
                    ' its RapportFensterProgrammStartAus value is 0.
                    If funcRegistry("CurrentUser", "RapportUebersicht", "Left", "IXRERA") AndAlso Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportUebersicht", True).GetValue("RapportFensterProgrammStartAus") = 0 And gVersionDB = "2018" Then
                        x.RapportErfassungAnzeigen()
                    End If
                    'Pendenzen-Liste anzeigen
                    If gPendenzenverwaltung And gVersionDB = "2018" Then
                        ' The default 1 keeps the list closed; only an explicit registry value of
                        ' 0 opens it, and read errors fall back to 1.
                        Dim intPendenzenFensterOeffnen As Integer = 1
                        Try
                            If funcRegistry("CurrentUser", "RapportePendenzenListe", "Left", "IXRERA") Then
                                intPendenzenFensterOeffnen = CType(Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportePendenzenListe", True).GetValue("FensterPendenzenAus"), Integer)
                            End If
                        Catch ex As Exception
                            intPendenzenFensterOeffnen = 1 'Versehentlich auf Ja- bzw Cancel geklickt. Kein Regitry-Eintr
                        End Try
                        If intPendenzenFensterOeffnen = 0 Then
                            x.PendenzenListeAnzeigen()
                        End If
                    End If
                Else
                    'Benutzername kann nicht in Datenbank geschrieben werden => keine oder falsche Schema
                    MsgBox("Der Benutzer kann nicht in die Loginliste eingetragen werden!" & Chr(13) _
                        & "Die Anwendung wird geschlossen!", MsgBoxStyle.Information)
                    Application.Exit()
                End If
            End If
        End If

    End Sub
    '*********************************************************************
    '   Formular Button_Click
    '*********************************************************************
    Private Sub btnBeenden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' For a re-login, Abort tells the main menu the login was cancelled.
        If gWoher = "Hauptmenu" Then
            DialogResult = System.Windows.Forms.DialogResult.Abort
        End If
        Me.Close()
        ' Re-login: the main window closes itself and exits after the dialog (Mono's modal loop would swallow this exit).
        If gWoher = "Hauptmenu" Then Exit Sub
        Application.Exit()
    End Sub
    '*********************************************************************
    '   Formular GotFocus
    '*********************************************************************
    Private Sub txtBenutzerName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Selecting all text on focus lets typing replace the previous entry.
        txtBenutzerName.SelectAll()
    End Sub
    '*********************************************************************
    '   Formular GotFocus
    '*********************************************************************
    Private Sub txtPasswort_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtPasswort.SelectAll()
    End Sub
    Private Sub cbFirma_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        cbFirma.SelectAll()
    End Sub
    '*********************************************************************
    '   Formular Closing
    '*********************************************************************
    Private Sub frmLogin_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        ' Runs on every close, so connection values changed by FirmaLesen, FirmaUpdated or
        ' btnFirmaBearbeiten_Click are written back for the next start.
        Dim RegKey As RegistryKey

        RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
        RegKey.SetValue("Name", myServer)
        RegKey.SetValue("Datenbank", myDB)
        RegKey.SetValue("SQL", myDatabase)
        ' The Station value is cleared unless Load recognised "Station415"; when it did, the value
        ' is left as it was.
        If gSIEMIStation = False Then
            RegKey.SetValue("Station", "")
        End If

        RegKey.Close()
        RegKey = Nothing
        ' For a re-login, the main-menu caller decides what happens after the dialog closes.
        If gWoher <> "Hauptmenu" Then
            ' Mono's Application.Exit raises Closing again for this form: leave this handler first so it runs once.
            If StopIt = True Then RemoveHandler Me.Closing, AddressOf frmLogin_Closing : Application.Exit()
        End If

    End Sub
    '*********************************************************************
    '   Formular HelpRequested
    '*********************************************************************
    Private Sub frmLogin_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Shows the frmLogin topic from the help file named by HilfeDatei.
        Help.ShowHelp(Me, HilfeDatei, HelpNavigator.Topic, "frmLogin.Htm")
    End Sub

    Private Sub btnFirmaBearbeiten_Click(sender As Object, e As EventArgs) Handles btnFirmaBearbeiten.Click
        Cursor.Current = Cursors.AppStarting

        ' Fallback connection values used when the selected company has no line in Firmen.txt.
        myDB = "SIEMI_"
        myServer = "SRV"
        myDatabase = "MSSQL"

        If cbFirma.Items.Count > 0 Then

            'Firmen File öffnen
            Dim strFirmenFile As String
            Dim myReader As TextReader
            strFirmenFile = GetUserDataPath()
            strFirmenFile = strFirmenFile & "Firmen.txt"

            If IO.File.Exists(strFirmenFile) Then

                myReader = IO.File.OpenText(strFirmenFile)
                Dim strInputString As String = myReader.ReadLine()
                Dim Tabelle() As String

                While Not strInputString Is Nothing
                    If strInputString.Trim.Length > 0 Then
                        Tabelle = Split(strInputString, ";")
                        ' Compares the first field case-insensitively after trimming; each
                        ' matching line needs at least three fields, and the last matching line
                        ' wins.
                        If Tabelle(0).ToUpper.Trim = cbFirma.Text.ToUpper.Trim Then
                            'Neue Einstellungen übernehmen
                            myDB = Tabelle(0)
                            myServer = Tabelle(1)
                            myDatabase = Tabelle(2)
                        End If
                    End If
                    strInputString = myReader.ReadLine()
                End While
                myReader.Close()

            End If
        End If

        Dim frmFirma As New frmFirmaOeffnen
        Cursor.Current = Cursors.Default

        ' After a successful company dialog, the company list is rebuilt from Firmen.txt.
        If frmFirma.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            FirmenAnzeigen()
        End If
        ' Resetting DialogResult to None keeps this form open after the child dialog closes.
        DialogResult = System.Windows.Forms.DialogResult.None
        ' Load runs again to re-read the registry, reset StopIt and refill the fields; this may
        ' log in on its own when a hash is saved.
        Call frmLogin_Load(sender, e)
    End Sub

    Private Sub FirmenAnzeigen()

        cbFirma.Items.Clear()

        'Firmen File öffnen
        Dim strFirmenFile As String
        Dim strFirmenFileLastYear As String
        Dim myReader As TextReader
        Dim iAnz As Integer
        Dim iWoher As Integer
        iAnz = 0
        iWoher = 0

        strFirmenFile = GetUserDataPath()
        strFirmenFile = strFirmenFile & "Firmen.txt"
        ' When the file is missing, every "2018" in its path is replaced by "2016" and that file
        ' is copied over, e.g. "...\2018\Firmen.txt" is taken from "...\2016\Firmen.txt".
        If Not IO.File.Exists(strFirmenFile) Then
            strFirmenFileLastYear = strFirmenFile
            strFirmenFileLastYear = Replace(strFirmenFileLastYear, "2018", "2016")
            If IO.File.Exists(strFirmenFileLastYear) Then
                IO.File.Copy(strFirmenFileLastYear, strFirmenFile)
            End If
        End If

        If IO.File.Exists(strFirmenFile) Then

            myReader = IO.File.OpenText(strFirmenFile)
            Dim strInputString As String = myReader.ReadLine()
            Dim Tabelle() As String

            While Not strInputString Is Nothing
                If strInputString.Trim.Length > 0 Then
                    Tabelle = Split(strInputString, ";")
                    ' Only the first field of each non-blank line is listed; iWoher keeps the
                    ' 1-based position of the last line whose first field equals myDB exactly
                    ' (case-sensitive).
                    cbFirma.Items.Add(Tabelle(0))
                    iAnz = iAnz + 1
                    If Tabelle(0) = myDB Then
                        iWoher = iAnz
                    End If
                End If
                strInputString = myReader.ReadLine()
            End While
            myReader.Close()

            ' E.g. a match on the third listed line gives iWoher 3 and selects index 2; with no
            ' match, the first entry is selected.
            If iWoher > 0 Then
                'Nummer in Kurzbezeichung
                cbFirma.SelectedIndex = iWoher - 1
            ElseIf iWoher = 0 Then
                'Standardfirma SIEMI
                cbFirma.SelectedIndex = 0
            End If

        End If
    End Sub

    Private Function FirmaLesen(intVersion As Integer) As String
        'Funktion gibt die Variable zurück
        Dim strFirmaName As String = ""
        Dim strFirmenFile As String
        Dim myReader As TextReader
        Dim strString As String

        strFirmenFile = GetUserDataPath()
        strFirmenFile = strFirmenFile & "Firmen.txt"
        If IO.File.Exists(strFirmenFile) Then

            myReader = IO.File.OpenText(strFirmenFile)
            Dim strInputString As String = myReader.ReadLine()
            Dim Tabelle() As String

            While Not strInputString Is Nothing
                If strInputString.Trim.Length > 0 Then
                    Tabelle = Split(strInputString, ";")
                    ' Resets the connection globals to the selected company's line before
                    ' StartDBSQL is called.
                    If Tabelle(0).ToUpper.Trim = cbFirma.Text.ToUpper.Trim Then
                        'Neue Einstellungen übernehmen
                        myDB = Tabelle(0)
                        myServer = Tabelle(1)
                        myDatabase = Tabelle(2)
                    End If
                End If
                strInputString = myReader.ReadLine()
            End While
            myReader.Close()

        End If

        If StartDBSQL() = False Then
            MsgBox("Datenbank konnte nicht geöffnet werden!", MsgBoxStyle.Information)
            strFirmaName = ""
        Else
            '****************************************
            If intVersion = 0 Then
                strString = "SELECT FirmaId, FirmaName, Status from mFirma2012 where Version = " & 2016
                MsgBox("Firma zuerst auf Version 2016 updaten!", MsgBoxStyle.Information)
            Else
                strString = "SELECT FirmaId, FirmaName, Status from mFirma2012 where Version = " & intVersion
            End If
            '****************************************
            If myDatabase = "MSSQL" Then
                Dim mySQLconnection As New SqlConnection
                Dim mySQLadapter As New SqlDataAdapter
                Dim mySQLcommand As SqlCommand
                Dim mySQLreader As SqlDataReader

                mySQLconnection.ConnectionString = myConnectionString
                mySQLconnection.Open()

                mySQLcommand = New SqlCommand()

                mySQLcommand.Connection = mySQLconnection
                mySQLcommand.CommandText = strString
                mySQLreader = mySQLcommand.ExecuteReader()
                Try
                    While mySQLreader.Read
                        ' Status is read as text, and only "0" counts; if several rows qualify,
                        ' the last one read wins. A read error is shown and the name stays as read
                        ' so far.
                        If mySQLreader.GetString(2) = "0" Then
                            strFirmaName = mySQLreader.GetString(1)
                        End If
                    End While
                    mySQLreader.Close()
                    mySQLreader = Nothing

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)
                End Try

                mySQLcommand.Dispose()

                mySQLadapter.Dispose()
                mySQLconnection.Close()
                mySQLconnection = Nothing

            End If
        End If
        '****************************************

        If strFirmaName = "" Then
            MsgBox("Firma nicht gefunden!", MsgBoxStyle.Information)
        End If
        'Funktion gibt Variable zurück
        FirmaLesen = strFirmaName

    End Function

    Private Function FirmaUpdated() As Boolean

        'Nachschauen ob Firma 2018 vorhanden ist
        'Funktion gibt die Variable zurück
        Dim blnFirmaUpdated As Boolean = False
        Dim strString As String
        'Firma neue Version öffnen und Lizenz und Optionen übertragen
        Dim strFirmenFile As String
        Dim myReader As TextReader

        strFirmenFile = GetUserDataPath()
        strFirmenFile = strFirmenFile & "Firmen.txt"
        If IO.File.Exists(strFirmenFile) Then

            myReader = IO.File.OpenText(strFirmenFile)
            Dim strInputString As String = myReader.ReadLine()
            Dim Tabelle() As String

            While Not strInputString Is Nothing
                If strInputString.Trim.Length > 0 Then
                    Tabelle = Split(strInputString, ";")
                    ' Same selection as FirmaLesen: the last line whose first field matches
                    ' cbFirma.Text sets the connection globals.
                    If Tabelle(0).ToUpper.Trim = cbFirma.Text.ToUpper.Trim Then
                        'Neue Einstellungen übernehmen
                        myDB = Tabelle(0)
                        myServer = Tabelle(1)
                        myDatabase = Tabelle(2)
                    End If
                End If
                strInputString = myReader.ReadLine()
            End While
            myReader.Close()

        End If

        ' If the database cannot be opened, False is returned, so btnOK_Click falls back to
        ' version 2016.
        If StartDBSQL() = False Then
            MsgBox("Datenbank konnte nicht geöffnet werden!", MsgBoxStyle.Information)
            blnFirmaUpdated = False
            FirmaUpdated = blnFirmaUpdated
            Exit Function
        End If

        '****************************************
        Try
            ' The query has no company filter, so a version-2018 row of any company makes the
            ' result True.
            strString = "select * from mFirma2012 where Version = 2018"

            Try
                If myDatabase = "MSSQL" Then
                    Dim mySQLconnection As New SqlConnection
                    Dim mySQLadapter As New SqlDataAdapter
                    Dim mySQLcommand As SqlCommand
                    Dim mySQLreader As SqlDataReader

                    mySQLconnection.ConnectionString = myConnectionString
                    mySQLconnection.Open()

                    mySQLcommand = New SqlCommand()


                    mySQLcommand.Connection = mySQLconnection
                    mySQLcommand.CommandText = strString
                    mySQLreader = mySQLcommand.ExecuteReader()

                    If mySQLreader.HasRows = True Then
                        blnFirmaUpdated = True
                    End If
                    mySQLreader.Close()

                    mySQLcommand.Dispose()
                    mySQLconnection.Close()
                End If

            Catch ex As Exception
                ' A query error is reported and the result stays False.
                MsgBox("Fehler beim Prüfen der Version (mFirma2012) Jahr 2018 " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

        Catch ex As Exception
            MsgBox("Verbindung zur Datenbank konnte nicht hergestellt werden!", MsgBoxStyle.Information)
        End Try
        '****************************************

        'Funktion gibt Variable zurück
        FirmaUpdated = blnFirmaUpdated
    End Function

    Private Sub frmLogin_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' Each label gets a third of the form width minus 5, e.g. a width of 600 gives 195.
        ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 3) - 5)
        ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 3) - 5)
        ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 3) - 5)
    End Sub

    Private Sub cbFirma_Leave(sender As Object, e As EventArgs) Handles cbFirma.Leave
        ' SelectedIndex -1 with text present means the typed name matches no list entry; focus is
        ' sent back. An empty box or an empty list is allowed.
        If cbFirma.SelectedIndex < 0 And cbFirma.Items.Count > 0 Then
            If cbFirma.Text.Length > 0 Then
                MsgBox("Bitte eine gültige Firma wählen!", MsgBoxStyle.Critical, "SIEMI")
                cbFirma.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the status strip opens the user release dialog, but only after the database
    ''' can be opened.
    ''' </summary>
    Private Sub StatusStrip1_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles StatusStrip1.MouseDoubleClick

        Cursor.Current = Cursors.AppStarting
        If StartDBSQL() = False Then
            MsgBox("Datenbank konnte nicht geöffnet werden!", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The typed user name is handed to the dialog through this global.
        gBenutzerName = txtBenutzerName.Text

        Dim frmBenutzerfreigabe As New frmBenutzerfreigabe
        If frmBenutzerfreigabe.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Resetting to None keeps the login form open after the dialog.
            DialogResult = System.Windows.Forms.DialogResult.None
        End If
        frmBenutzerfreigabe.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub SicherungPruefen()

        Dim RegSicherungPfad As String
        Dim blnSicherungCheck As Boolean = False
        Try
            ' Any registry error switches the backup check off instead of stopping the login.
            If funcRegistry("CurrentUser", "DateiFirmaSichern", "PfadBackup", "IXRERA") Then
                With Registry.CurrentUser.OpenSubKey("Software\IXRERA\DateiFirmaSichern", True)
                    RegSicherungPfad = .GetValue("PfadBackup")
                    blnSicherungCheck = .GetValue("CheckSicherung")
                End With
            Else
                RegSicherungPfad = ""
                blnSicherungCheck = False
            End If
        Catch ex As Exception
            RegSicherungPfad = ""
            blnSicherungCheck = False
        End Try

        If blnSicherungCheck = True Then
            ' The folder value must end with a separator, e.g. "D:\Backup\" plus myDB "Firma1"
            ' gives "D:\Backup\Firma1.BAK".
            Dim SicherungsPfad As String = RegSicherungPfad.Trim & myDB & ".BAK"
            If IO.File.Exists(SicherungsPfad) Then
                Dim CurrentDateTime As Date = IO.File.GetLastWriteTime(SicherungsPfad)
                ' A file last written before midnight two days ago warns, e.g. a backup written
                ' three days ago does, one written yesterday does not.
                If CurrentDateTime < DateAdd(DateInterval.Day, -2, Today) Then
                    MsgBox("Datenbank wurde zuletzt am " & CurrentDateTime & " gesichert. Bitte überprüfen Sie die Sicherung!", MsgBoxStyle.Information, "SIEMI")
                End If
            Else
                MsgBox("Keine Sicherung vorhanden!", MsgBoxStyle.Information, "SIEMI")
            End If
        End If
    End Sub
End Class
