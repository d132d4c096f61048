' Main window of the application, acting as the MDI parent for every other form. On load it
' restores its bounds, window state and some user settings from the current user's registry under
' Software\IXRERA, computes the calendar week and fills the status bar. On closing it writes those
' values back, saves the user and printer under a sibling Server key, and exits the application
' once it is disposed. Zugriffsrechte first disables every menu and toolbar item through
' MenuSperren, then enables the items the current status may use; LesenFirmadaten loads company
' settings into global variables and sets the window title.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Environment
Imports Microsoft.Win32
Partial Public Class mdiSIEMI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores the window from the values mdiSIEMI_Closing writes, so the key names and the state
    ''' codes here must match those written there.
    ''' </summary>
    Private Sub mdiSIEMI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rKey As Microsoft.Win32.RegistryKey
        Dim x As System.Windows.Forms.Form = Me.ActiveMdiChild
        Dim lnewposx, lnewposy, lnewwidth, lnewheight, lnewstate As Integer
        Dim gdatWochenTag As Date

        ' Cleared before the registry is read so that every path below leaves these globals with a
        ' defined value.
        gKWKorr = 0
        gWoerterbuchAus = 0
        If funcRegistry("CurrentUser", "Hauptmenu", "Left", "IXRERA") Then
            ' From here on, a runtime error jumps to failed_load, inside the Else branch, which
            ' applies the same defaults as a missing "Left" value and then continues with the DPI
            ' check.
            On Error GoTo failed_load
            rKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Hauptmenu", True)
            ' A key without "Left" counts as never saved, and defaults are used instead; "KW",
            ' "DPI" and "WoerterbuchAus" fall back to their own defaults when only they are
            ' missing.
            If Not IsNothing(rKey.GetValue("Left")) Then

                lnewposx = CInt(rKey.GetValue("Left"))
                lnewposy = CInt(rKey.GetValue("Top"))
                lnewwidth = CInt(rKey.GetValue("Width"))
                lnewheight = CInt(rKey.GetValue("Height"))
                lnewstate = CInt(rKey.GetValue("WindowState"))
                gKWKorr = CShort(rKey.GetValue("KW", 0))
                gDPI_Faktor = CDbl(rKey.GetValue("DPI", 96))
                gWoerterbuchAus = CShort(rKey.GetValue("WoerterbuchAus", 0))
                ' The report zoom is only read for a version string beginning with "2018";
                ' otherwise gZoomCrystalReports keeps whatever value it already had.
                If Mid(gVersionAkutell, 1, 4) = "2018" Then
                    gZoomCrystalReports = CShort(rKey.GetValue("ZoomAuswertungen", 2))
                End If
            Else
                ' Defaults give a 950 by 700 window at the top left, in state code 2 (normal),
                ' with no week correction and 96 DPI.
                lnewposx = 0
                lnewposy = 0
                lnewwidth = 950
                lnewheight = 700
                lnewstate = 2
                gKWKorr = 0
                gDPI_Faktor = 96.0
                gWoerterbuchAus = 0
                gZoomCrystalReports = 2
            End If
            rKey.Close()
            rKey = Nothing
        Else
failed_load:
            lnewposx = 0
            lnewposy = 0
            lnewwidth = 950
            lnewheight = 700
            lnewstate = 2
            gKWKorr = 0
            gDPI_Faktor = 96.0
            gWoerterbuchAus = 0
            gZoomCrystalReports = 2
        End If

        ' Any DPI factor outside 50 to 150 is reset to 96, e.g. 144 is kept and 192 becomes 96.
        ' Closing uses <= 50, so a stored 50 is kept here but rewritten as 96 on exit.
        If gDPI_Faktor < 50.0 Then
            gDPI_Faktor = 96.0
        ElseIf gDPI_Faktor > 150.0 Then
            gDPI_Faktor = 96.0
        End If

        Me.Left = lnewposx
        Me.Top = lnewposy
        Me.Width = lnewwidth
        Me.Height = lnewheight
        ' The stored codes are the form's own and not the FormWindowState numbers, where Normal is
        ' 0 and Maximized is 2; they must be mapped case by case rather than cast, and an unknown
        ' code gives a normal window.
        Select Case lnewstate
            Case 0 'FormWindowState.Maximized
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Case 1 'FormWindowState.Minimized 
                Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
            Case 2 'FormWindowState.Normal
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Case Else
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        End Select

        ' Rebuilds today's date from its year, month and day, which yields today at midnight with
        ' no time part.
        gdatWochenTag = DateSerial(Year(Today), Month(Today), Microsoft.VisualBasic.Day(Today))
        gKW = CShort(DateToWeek(gdatWochenTag))
        ' The stored correction shifts the displayed week: week 10 with a correction of -1 shows
        ' as week 9.
        gKW = gKW + gKWKorr
        ToolStripStatusLabel1.Text = "Branevo AG"
        ToolStripStatusLabel2.Text = gBenutzerName
        ' The third label starts empty; LesenFirmadaten writes its error text there.
        ToolStripStatusLabel3.Text = ""
        ToolStripStatusLabel4.Text = gVersionAkutell
        ToolStripStatusLabel5.Text = "KW " & gKW & "  " & DatumZuKW(gdatWochenTag)

        ' Reads the tab-per-number flag for the report overview from its own registry key; a
        ' missing key leaves it False.
        If funcRegistry("CurrentUser", "RapportUebersicht", "Left", "IXRERA") Then
            Dim UserRKey As Microsoft.Win32.RegistryKey
            UserRKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportUebersicht", True)
            ' Replaces the earlier handler, so an error while reading or converting the flag lands
            ' on failedR_load and sets it False.
            On Error GoTo failedR_load
            gTabProNr = CBool(UserRKey.GetValue("TabulatorProNr"))
            UserRKey.Close()
        Else
failedR_load:
            gTabProNr = False
        End If

        ' CDate parses this literal using the current culture's date format.
        gdtpLeer = CDate("01.01.1900")
    End Sub

    ''' <summary>
    ''' Loads the company row for gFirma into global settings, replacing null or blank values with
    ''' fixed defaults.
    ''' </summary>
    Private Sub LesenFirmadaten()
        Dim sqlConnection1 As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim mySQL As String
        ' Only the MSSQL branch does anything; for "Pervasive" or any other value, the globals
        ' keep their earlier values.
        If myDatabase = "MSSQL" Then
            sqlConnection1.ConnectionString = myConnectionString
            ' The connection is opened outside the Try, so a failure to connect is not caught here
            ' and reaches the caller.
            sqlConnection1.Open()
            Try
                ' The same table holds one row per company and data version; gVersionDB picks
                ' 2018, and any other value picks 2016.
                If gVersionDB = "2018" Then
                    mySQL = "Select FirmaName, SiemiSperrenBis, BeginnGeschaeftsJahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, RapportJahr, RapNrVorschlag, FibuOderDebi, RapportZusatz, Visum1, Visum2 From mFirma2012 where FirmaId = @FirmaId AND Version = 2018 "
                Else
                    mySQL = "Select FirmaName, SiemiSperrenBis, BeginnGeschaeftsJahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, RapportJahr, RapNrVorschlag, FibuOderDebi, RapportZusatz, Visum1, Visum2 From mFirma2012 where FirmaId = @FirmaId AND Version = 2016 "
                End If
                cmd.Connection = sqlConnection1
                cmd.CommandText = mySQL
                cmd.Parameters.AddWithValue("@FirmaId", gFirma)
                myReader = cmd.ExecuteReader
                ' Each row read overwrites the globals, so with several matching rows the last one
                ' wins, and with none every global keeps its previous value.
                Do While myReader.Read
                    ' A null lock date or fiscal-year start becomes the current date and time.
                    If myReader.IsDBNull(1) = True Then
                        gSIEMISperrenBis = Now
                    Else
                        gSIEMISperrenBis = myReader.GetDateTime(1)
                    End If
                    If myReader.IsDBNull(2) = True Then
                        gBeginnGeschaeftsJahr = Now
                    Else
                        gBeginnGeschaeftsJahr = myReader.GetDateTime(2)
                    End If
                    If myReader.IsDBNull(3) = True Then
                        gProjektBezeichnungMZ = "Projekte"
                    Else
                        ' Text columns that are null, empty or only spaces fall back to the
                        ' defaults, e.g. "   " gives "Projekte".
                        If myReader.GetString(3).Trim.Length > 0 Then
                            gProjektBezeichnungMZ = myReader.GetString(3)
                        Else
                            gProjektBezeichnungMZ = "Projekte"
                        End If
                    End If
                    If myReader.IsDBNull(4) = True Then
                        gProjektBezeichnungEZ = "Projekt"
                    Else
                        If myReader.GetString(4).Trim.Length > 0 Then
                            gProjektBezeichnungEZ = myReader.GetString(4)
                        Else
                            gProjektBezeichnungEZ = "Projekt"
                        End If
                    End If
                    If myReader.IsDBNull(5) = True Then
                        gProjektBezeichnungEW = "Projekt"
                    Else
                        If myReader.GetString(5).Trim.Length > 0 Then
                            gProjektBezeichnungEW = myReader.GetString(5)
                        Else
                            gProjektBezeichnungEW = "Projekt"
                        End If
                    End If
                    ' Code columns are matched as exact strings; any other text, such as " 1" or
                    ' "3", gives 0.
                    If myReader.IsDBNull(6) = True Then
                        gRapportJahr = 0
                    Else
                        If myReader.GetString(6) = "1" Then
                            gRapportJahr = 1
                        ElseIf myReader.GetString(6) = "2" Then
                            gRapportJahr = 2
                        Else
                            gRapportJahr = 0
                        End If
                    End If
                    ' Same mapping as above, but here the codes "1" to "3" are accepted.
                    If myReader.IsDBNull(7) = True Then
                        gRapNrVorschlag = 0
                    ElseIf myReader.GetString(7) = "1" Then
                        gRapNrVorschlag = 1
                    ElseIf myReader.GetString(7) = "2" Then
                        gRapNrVorschlag = 2
                    ElseIf myReader.GetString(7) = "3" Then
                        gRapNrVorschlag = 3
                    Else
                        gRapNrVorschlag = 0
                    End If
                    ' Only "1" sets 1; null or any other value gives 0.
                    If myReader.IsDBNull(8) = True Then
                        gDebiOderFibu = 0
                    Else
                        If myReader.GetString(8) = "1" Then
                            gDebiOderFibu = 1
                        Else
                            gDebiOderFibu = 0
                        End If
                    End If
                    If myReader.IsDBNull(9) = True Then
                        gRapportZusatz = "Rapportjahr"
                    Else
                        If myReader.GetString(9).Trim.Length > 0 Then
                            gRapportZusatz = myReader.GetString(9)
                        Else
                            gRapportZusatz = "Rapportjahr"
                        End If
                    End If
                    ' Null visa flags count as False.
                    If myReader.IsDBNull(10) = True Then
                        gVisum1 = False
                    Else
                        gVisum1 = myReader.GetBoolean(10)
                    End If
                    If myReader.IsDBNull(11) = True Then
                        gVisum2 = False
                    Else
                        gVisum2 = myReader.GetBoolean(11)
                    End If
                Loop
                myReader.Close()
                ' The title uses gFirmaName, which is set outside this method, not the FirmaName
                ' column read above.
                Text = "SIEMI 2018 - " & gFirmaName

            Catch ex As Exception
                ' Read errors are shown to the user and also left in the status bar, and the
                ' method then closes the connection normally.
                MsgBox("Fehler beim Lesen der Firmadaten: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
                ToolStripStatusLabel3.Text = "Fehler beim Lesen der Firmadaten!"
            End Try

            sqlConnection1.Close()
            sqlConnection1 = Nothing
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Saves the window and session settings when the main window closes, in the shape
    ''' mdiSIEMI_Load expects.
    ''' </summary>
    Private Sub mdiSIEMI_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim rKey As Microsoft.Win32.RegistryKey

        ' The user's temporary files are removed before any registry write.
        DelUserTempPath()
        ' Opened writable; the code expects the key to exist, since the calls below go through
        ' rKey without a check.
        rKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Hauptmenu", True)

        ' A maximized window is stored as code 0 with the default bounds, so mdiSIEMI_Load reopens
        ' it maximized and its normal bounds become 950 by 700 at the top left.
        If Me.WindowState = FormWindowState.Maximized Then
            rKey.SetValue("WindowState", 0)
            rKey.SetValue("Top", 0)
            rKey.SetValue("Left", 0)
            rKey.SetValue("Width", 950)
            rKey.SetValue("Height", 700)
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            rKey.SetValue("WindowState", 0)
            rKey.SetValue("Top", 0)
            rKey.SetValue("Left", 0)
            rKey.SetValue("Width", 950)
            rKey.SetValue("Height", 700)
        ElseIf Me.WindowState = FormWindowState.Normal Then
            rKey.SetValue("WindowState", 2)
            rKey.SetValue("Top", Me.Top)
            rKey.SetValue("Left", Me.Left)
            rKey.SetValue("Width", Me.Width)
            rKey.SetValue("Height", Me.Height)
        End If
        ' Only the week correction and DPI are written back; the other settings read in
        ' mdiSIEMI_Load are left in the registry unchanged.
        rKey.SetValue("KW", gKWKorr)
        If gDPI_Faktor <= 50.0 Then
            gDPI_Faktor = 96.0
        ElseIf gDPI_Faktor > 150.0 Then
            gDPI_Faktor = 96.0
        End If
        rKey.SetValue("DPI", gDPI_Faktor)

        rKey.Close()
        ' User name and printer go to the Server key, a sibling of the window settings key.
        rKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)
        rKey.SetValue("user", gBenutzerName)

        ' RegistryKey.SetValue rejects a null value, so a printer that is Nothing is stored as an
        ' empty string.
        If gDruckerSIEMI = Nothing Then
            gDruckerSIEMI = ""
        End If
        rKey.SetValue("Drucker", gDruckerSIEMI)

        rKey.Close()
        rKey = Nothing

        ' Removes this user's entry from the application's login list before the process exits.
        BenutzerLoginListeAus("IXRERA", gBenutzerName)
        ' Mono's Application.Exit raises Closing again for every open window, this one and its children included, though
        ' their Closing has run already: exit once this window has closed with its children, so that each Closing runs once.
        AddHandler Me.Disposed, Sub() Application.Exit()
    End Sub

    ''' <summary>
    ''' Opens the info window as an MDI child, or brings an open one to the front.
    ''' </summary>
    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        Dim i As Integer
        Dim frm As Form

        ' Children are matched by form name, so at most one "frmInfo" window is open at a time; a
        ' second click only focuses it.
        If Me.MdiChildren.Length > 0 Then
            For i = 0 To Me.MdiChildren.Length - 1
                If Me.MdiChildren(i).Name = "frmInfo" Then
                    Me.MdiChildren(i).Focus()
                    Exit Sub
                End If
            Next i
        End If
        ' The busy cursor covers only the creation and first display of the form.
        Cursor.Current = Cursors.AppStarting
        frm = New frmInfo
        frm.MdiParent = Me
        frm.Show()
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Sets which menus and toolbar buttons the current status may use, starting from all of them
    ''' disabled.
    ''' </summary>
    Public Sub Zugriffsrechte()
        Dim sqlConnection1 As New SqlClient.SqlConnection
        Dim cmd As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Dim mySQL As String
        Dim menuName As String
        Dim ursprung As Char
        ' Must run first: MenuFreigeben only ever enables items, so without this reset rights from
        ' an earlier call would remain.
        MenuSperren()

        ' Status values 7 and above set gEigeneDaten; MenuSperren uses the same limit (above 6) to
        ' hide the update button.
        If gStatus < 7 Then
            gEigeneDaten = False
        Else
            gEigeneDaten = True
        End If
        If myDatabase = "MSSQL" Then
            '********************************************************************************************
            '******* Der folgende Code gilt für den SQL Server
            '********************************************************************************************

            If gStatusName.ToUpper = "ADMIN" Or gStatusName.ToUpper = "SADMIN" Then
                ' "ADMIN" and "SADMIN", in any letter case, get every menu in mMenu2 without a
                ' status filter.
                mySQL = "SELECT MenuId, MenuName FROM mMenu2"
            Else
                ' Other users get only the menus linked to their status id, each with its own
                ' flag.
                mySQL = "SELECT mStatusFunktion2.MenuId, mMenu2.MenuName, mStatusFunktion2.StatusFlag " &
                    "FROM mStatusFunktion2 INNER JOIN " &
                    "mMenu2 ON mStatusFunktion2.MenuId = mMenu2.MenuId " &
                    " WHERE(mStatusFunktion2.StatusId = @StatusId)"
                cmd.Parameters.AddWithValue("@StatusId", gStatus)
            End If

            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()

            Try
                cmd.Connection = sqlConnection1
                cmd.CommandText = mySQL
                myReader = cmd.ExecuteReader
                ' The loop is chosen by the same admin test as the query, since only the filtered
                ' query returns the flag column.
                If gStatusName.ToUpper = "ADMIN" Or gStatusName.ToUpper = "SADMIN" Then
                    Do While myReader.Read
                        If myReader.IsDBNull(1) = True Then
                            menuName = ""
                        Else
                            menuName = myReader.GetString(1)
                        End If
                        MenuFreigeben(menuName)
                    Loop
                Else
                    Do While myReader.Read
                        If myReader.IsDBNull(1) = True Then
                            menuName = ""
                        Else
                            menuName = myReader.GetString(1)
                        End If
                        ' A null flag counts as "0". Assigning the flag text to a Char keeps only
                        ' its first character, so "10" would count as "1".
                        If myReader.IsDBNull(2) = True Then
                            ursprung = "0"
                        Else
                            ursprung = myReader.GetString(2)
                        End If
                        If gStatusName.ToUpper = "ADMIN" Or gStatusName.ToUpper = "SADMIN" Then
                            MenuFreigeben(menuName)
                        Else
                            ' For non-admin users, a menu is enabled only when its flag is "1";
                            ' all others stay disabled from MenuSperren.
                            If ursprung = "1" Then
                                MenuFreigeben(menuName)
                            End If
                        End If
                    Loop
                End If
                myReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly)
            End Try
            sqlConnection1.Close()

        ElseIf myDatabase = "Pervasive" Then

        End If


    End Sub


    ''' <summary>
    ''' Disables every menu and toolbar item so that Zugriffsrechte can enable just the permitted
    ''' ones.
    ''' </summary>
    Private Sub MenuSperren()

        ' The address-menu global is reset along with the menu items.
        gmnuAdressen = False
        mnuDatei.Enabled = False
        mnuFirmaBearbeiten.Enabled = False
        mnuFirmaOeffnen.Enabled = False
        mnuFirmaSichern.Enabled = False
        mnuBeenden.Enabled = False

        mnuStammdaten.Enabled = False
        mnuAdressen.Enabled = False
        mnuMitarbeiter.Enabled = False
        mnuProjekte.Enabled = False
        mnuLeistungen.Enabled = False
        mnuAbteilungen.Enabled = False
        mnuBanken.Enabled = False
        mnuOrte.Enabled = False
        mnuLaender.Enabled = False
        mnuBenutzer.Enabled = False
        mnuPendenzarten.Enabled = False

        mnuRapporte.Enabled = False
        mnuRapporteBearbeiten.Enabled = False
        mnuRapporteKopieren.Enabled = False
        mnuRapporteStdAnp.Enabled = False
        mnuRapporteLstAnp.Enabled = False
        mnuRapporteLstCodeAnp.Enabled = False
        mnuRapporteProAnp.Enabled = False
        mnuRapportePendenzenliste.Enabled = False


        ' The tasks button is shown only when task management is on; its Tag records that (1
        ' shown, 0 hidden), and it starts disabled like the rest.
        If gPendenzenverwaltung = True Then
            tblPendenzen.Visible = True
            tblPendenzen.Tag = 1
            tblPendenzen.Enabled = False
        Else
            tblPendenzen.Visible = False
            tblPendenzen.Tag = 0
        End If
        ' Mid with the string's length as its start returns the last character, so a version
        ' string ending in "i", or a status above 6, hides the update button.
        If Mid(gVersionAkutell, gVersionAkutell.Length, 1) = "i" Or gStatus > 6 Then
            tblUpdate.Visible = False
        Else
            tblUpdate.Visible = True
        End If

        mnuFakturen.Enabled = False
        mnuFakFak.Enabled = False
        mnuFakAko.Enabled = False
        mnuFakBea.Enabled = False
        mnuFakZah.Enabled = False
        mnuFakZah.Enabled = False
        mnuFakZahESR.Enabled = False
        mnuFakExp.Enabled = False
        mnuFakExpFibu.Enabled = False
        mnuFakExpDebi.Enabled = False
        mnuFakExpFibuZah.Enabled = False
        mnuFakZur.Enabled = False
        mnuFakDel.Enabled = False

        mnuAuswertungen.Enabled = False
        mnuAusDat.Enabled = False
        mnuAusDatFirma.Enabled = False
        mnuAusSta.Enabled = False
        mnuAusStaAdr.Enabled = False
        mnuAusStaAdrGru.Enabled = False
        mnuAusStaBen.Enabled = False
        mnuAusStaDok.Enabled = False
        mnuAusStaLei.Enabled = False
        mnuAusStaMit.Enabled = False
        mnuAusStaMWST.Enabled = False
        mnuAusStaPro.Enabled = False
        mnuAusStaProGru.Enabled = False
        mnuAusStaSoll.Enabled = False
        mnuAusStaText.Enabled = False
        mnuAusStaWaehrung.Enabled = False
        mnuAusStaZugriff.Enabled = False
        mnuAusStaPendenzArten.Enabled = False

        mnuAusRap.Enabled = False
        mnuAusRapMit.Enabled = False
        mnuAusRapPro.Enabled = False
        mnuAusRapLei.Enabled = False
        mnuAusRapArbU.Enabled = False
        mnuAusRapArbD.Enabled = False
        mnuAusRapSpesen.Enabled = False
        mnuAusPendenzenListe.Enabled = False

        mnuAusFak.Enabled = False
        mnuAusFakUeO.Enabled = False
        mnuAusFakDetO.Enabled = False
        mnuAusFakUeF.Enabled = False
        mnuAusFakDetF.Enabled = False
        mnuAusFakMahn.Enabled = False


        mnuAusArb.Enabled = False
        mnuAusArbMit.Enabled = False
        mnuAusArbPro.Enabled = False
        mnuAusArbGesamt.Enabled = False

        mnuAusStu.Enabled = False
        mnuAusStuMit.Enabled = False
        mnuAusStuPro.Enabled = False

        mnuAusUms.Enabled = False
        mnuAusSollIst.Enabled = False
        mnuAusLogin.Enabled = False

        mnuExtras.Enabled = False
        mnuExtAdrExp.Enabled = False
        mnuExtAdrImp.Enabled = False
        mnuExtOutSync.Enabled = False
        mnuExtAdmin.Enabled = False

        mnuHilfe.Enabled = False
        mnuHilfeStarten.Enabled = False
        mnuOnlineHilfe.Enabled = False

        ' The info menu and all toolbar buttons start disabled too, so even Info and Quit need a
        ' menu entry from Zugriffsrechte.
        mnuInfo.Enabled = False
        tblQuit.Enabled = False
        tblOeffnen.Enabled = False
        tblAdressen.Enabled = False
        tblMitarbeiter.Enabled = False
        tblProjekte.Enabled = False
        tblLeistungen.Enabled = False
        tblRapport.Enabled = False
        tblFakturen.Enabled = False
        tblFakturieren.Enabled = False
        tblZahlungen.Enabled = False

    End Sub

End Class
