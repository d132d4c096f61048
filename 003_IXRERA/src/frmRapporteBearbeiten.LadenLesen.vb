' Loads one report record into this edit form and prepares the form around it. The load handler
' restores eight display and tab preferences from the current user's registry and sets spell
' checking, labels, tab order and menu check marks. It then fills the project and currency lists
' and, when gRapporteId is positive, reads the record and its service list into the controls.
' DatenLesen leaves shared fields behind (strProjektLast, strLeistungLast, intStdAnsatzNrLast,
' dblStdAnsatzLast, bolFakturiert), and the load handler uses them to select combo entries and
' decide which inputs are enabled. bolChange stays False while the code fills controls and is set
' True once loading ends. The closing handler writes the preferences back, and only the MSSQL
' branch runs queries.
Imports GemBox.Document
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinSpellChecker
Imports Infragistics.Win
Imports Infragistics.Win.UltraMessageBox

Partial Public Class frmRapporteBearbeiten


    ''' <summary>
    ''' The order of steps matters: preferences are read before menus and tab order are set, lists
    ''' are filled before DatenLesen's saved values are selected in them, PopulateLeistungen runs
    ''' only after the project code is set, and bolChange becomes True only at the very end.
    ''' </summary>
    Private Sub frmRapporteBearbeiten_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim RO_Key As RegistryKey

        If gWoerterbuchAus = 0 Then
            UltraSpellChecker_deutsch(UltraSpellChecker)
        Else
            UltraSpellChecker.SetSpellCheckerSettings(
            Me.txtKommentar,
            New SpellCheckerSettings(False))
        End If

        ' When funcRegistry returns True, the eight preference flags are read from the
        ' RapportUebersicht key under the current user. Otherwise all of them default to False.
        If funcRegistry("CurrentUser", "RapportUebersicht", "Left", "IXRERA") Then
            RO_Key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportUebersicht", True)
            ' Any error while reading the values, including one raised by a missing key, jumps to
            ' NoRegystryValue. That resets every flag to False, even flags that were already read
            ' successfully.
            On Error GoTo NoRegystryValue

            gZeitAusEin = RO_Key.GetValue("ZeitAusEin")
            gZeitStdMin = RO_Key.GetValue("ZeitStdMin")
            gFWAusEin = RO_Key.GetValue("FWAusEin")
            gProInfoAusEin = RO_Key.GetValue("ProjektInfoAusEin")
            gTabProNr = RO_Key.GetValue("TabulatorProNr")
            gTabAnsNr = RO_Key.GetValue("TabulatorAnsNr")
            gTabAnsBet = RO_Key.GetValue("TabulatorAnsBet")
            gTabLstBez = RO_Key.GetValue("TabulatorLstBez")
        Else
NoRegystryValue:
            gZeitAusEin = False
            gZeitStdMin = False
            gFWAusEin = False
            gProInfoAusEin = False
            gTabProNr = False
            gTabAnsNr = False
            gTabAnsBet = False
            gTabLstBez = False
        End If
        ' Turns off the error redirection so that later errors in Load no longer land in the
        ' defaults block.
        On Error GoTo 0
        ' RO_Key is only assigned when funcRegistry returned True, so it is checked before it is
        ' closed.
        If RO_Key IsNot Nothing Then RO_Key.Close()

        bolChange = False
        bolStop = False

        lblRapportArt.Text = ""
        lblRapportArt.Visible = False

        lblProjekt.Text = gProjektBezeichnungEZ
        lblProjektNr.Text = gProjektBezeichnungEW & "-Nr."

        ToolTip1.SetToolTip(btnProSuchen, gProjektBezeichnungEZ & " suchen")

        ' Splits the status strip into sixths of the form width, with small margins. For example,
        ' a width of 1200 gives 200-5=195, 800-20=780 and 195.
        ToolStripStatusLabel1.Width = Me.Width / 6 - 5
        ToolStripStatusLabel2.Width = Me.Width / 6 * 4 - 20
        ToolStripStatusLabel3.Width = Me.Width / 6 - 5

        If gWoerterbuchAus = 0 Then
            btnValidieren.Visible = True
        Else
            btnValidieren.Visible = False
        End If

        If gZeitAusEin Then
            mnuZeitAusEin.Checked = True
        Else
            mnuZeitAusEin.Checked = False
        End If

        If gZeitStdMin Then
            mnuZeitStdMin.Checked = True
        Else
            mnuZeitStdMin.Checked = False
        End If

        If gFWAusEin Then
            mnuFWAusEin.Checked = True
        Else
            mnuFWAusEin.Checked = False
        End If

        If gProInfoAusEin Then
            mnuProInfoAusEin.Checked = True
        Else
            mnuProInfoAusEin.Checked = False
        End If

        ' A switched-on tab flag gives the control a low TabIndex (2, 3, 5 or 6). When the flag is
        ' off, the control gets the same number plus 100, which moves it behind every control with
        ' an index below 100 in the tab sequence.
        If gTabProNr Then
            cmbProjekteNummer.TabIndex = 2
            mnuTabProNr.Checked = True
        Else
            cmbProjekteNummer.TabIndex = 102
            mnuTabProNr.Checked = False
        End If

        If gTabLstBez Then
            cmbLeistungsbezeichnung.TabIndex = 3
            mnuTabLstBez.Checked = True
        Else
            cmbLeistungsbezeichnung.TabIndex = 103
            mnuTabLstBez.Checked = False
        End If

        If gTabAnsNr Then
            cmbAnsatzNr.TabIndex = 5
            mnuTabAnsNr.Checked = True
        Else
            cmbAnsatzNr.TabIndex = 105
            mnuTabAnsNr.Checked = False
        End If

        If gTabAnsBet Then
            uneAnsatzBetrag.TabIndex = 6
            mnuTabAnsBet.Checked = True
        Else
            uneAnsatzBetrag.TabIndex = 106
            mnuTabAnsBet.Checked = False
        End If

        bolChange = False
        ' Projects and currencies must be in their lists before the values read by DatenLesen can
        ' be selected by text.
        PopulateProjekte() 'Zugriffsberechtigte Projekte füllen
        PopulateWaehrung()
        StdAnsMitLesen(gRapporteKurzz)
        intMitarbeiterId = MitarbeiterIdLesen(gRapporteKurzz)
        ' Only a positive gRapporteId loads an existing report. Otherwise bolStop is set True and
        ' no record is read.
        If gRapporteId > 0 Then
            ' DatenLesen fills most controls directly but only stores the project and service
            ' keys. Those keys are applied below once the combos have items.
            DatenLesen()
            If cmbProjekteCode.Items.Count > 0 Then
                cmbProjekteCode.Text = strProjektLast
                setProjekteNummerItem()
            End If
            ' PopulateLeistungen builds its list from cmbProjekteCode.Text, so it must run after
            ' the project code has been set.
            PopulateLeistungen()
            If cmbLeistungscode.Items.Count > 0 Then
                cmbLeistungscode.Text = strLeistungLast
                ' The rate number and amount saved by DatenLesen are applied again after the
                ' service code is selected.
                cmbAnsatzNr.Text = intStdAnsatzNrLast
                uneAnsatzBetrag.Value = dblStdAnsatzLast
            End If

            ' For an invoiced report (bolFakturiert True), no project info is read and bolStop is
            ' set True.
            If bolFakturiert = False Then
                ToolStripStatusLabel1.Text = "Ändern"
                ToolStripStatusLabel2.Text = ""
                ToolStripStatusLabel3.Text = ""
                ' The mnuProInfoAusEin check mark chooses between ProInfoEinlesen and
                ' ProInfoKurzEinlesen.
                If mnuProInfoAusEin.Checked Then
                    ' The Integer length converts to Boolean, so any non-zero length counts as
                    ' True. Project info is therefore read only when a project code is present.
                    If cmbProjekteCode.Text.Trim.Length Then
                        ProInfoEinlesen(cmbProjekteCode.Text.Trim)
                    End If
                Else
                    If cmbProjekteCode.Text.Trim.Length Then
                        ProInfoKurzEinlesen(cmbProjekteCode.Text.Trim)
                    End If
                End If
            Else
                bolStop = True
            End If

        Else
            bolStop = True
        End If

        ' For an editable report every entry control is enabled except the foreign-currency amount
        ' and the currency. Those two stay off unless the service-code check below switches them
        ' on. btnSpeichern starts disabled.
        If bolFakturiert = False Then
            ToolStripStatusLabel1.Text = ""
            ToolStripStatusLabel2.Text = ""
            ToolStripStatusLabel3.Text = ""
            btnSpeichern.Enabled = False
            dtpRapDat.Enabled = True
            cmbProjekteCode.Enabled = True
            cmbProjekteNummer.Enabled = True
            cmbLeistungscode.Enabled = True
            cmbLeistungsbezeichnung.Enabled = True
            cmbAnsatzNr.Enabled = True
            uneAnsatzBetrag.Enabled = True
            txtRapJahr.Enabled = True
            uneAnzahl.Enabled = True
            uneStunden.Enabled = True
            uneMinuten.Enabled = True
            txtZeitVon.Enabled = True
            btnvonZeit.Enabled = True
            txtZeitBis.Enabled = True
            btnBisZeit.Enabled = True
            uneAnzahlFW.Enabled = False
            cmbWaehrung.Enabled = False
            txtKommentar.Enabled = True
            btnTextKons.Enabled = True
            btnValidieren.Enabled = True
        End If

        intMitarbeiterId = MitarbeiterIdLesen(gRapporteKurzz)

        ' Calls the date handler once directly, passing on the load event's own sender and
        ' arguments.
        dtpRapDat_ValueChanged(sender, e)

        If bolFakturiert = False Then
            dtpRapDat.Focus()
        End If

        ' For a loaded, non-invoiced report with uneAnzahlFW visible, the first six characters of
        ' the service text decide which inputs are active. Codes 400000–699999 enable foreign
        ' currency. Codes below 400000 or from 900000 upward enable time entry, while codes
        ' 400000–899999 disable it. For example, "512000 - …" enables currency and disables times,
        ' and "120000 - …" does the reverse.
        If gRapporteId > 0 Then
            If uneAnzahlFW.Visible = True Then
                If cmbLeistungscode.Text.Trim.Length > 0 Then
                    ' Relies on the "<code> - <description>" format that DatenLesen and
                    ' PopulateLeistungen build, in which the code comes first.
                    Dim lngLstCode As Integer = CInt(Microsoft.VisualBasic.Left(cmbLeistungscode.Text, 6))
                    If Not bolFakturiert Then
                        If lngLstCode >= 400000 And lngLstCode < 700000 Then
                            uneAnzahlFW.Enabled = True
                            cmbWaehrung.Enabled = True
                        Else
                            uneAnzahlFW.Enabled = False
                            cmbWaehrung.Enabled = False
                        End If
                        If lngLstCode < 400000 Or lngLstCode >= 900000 Then
                            txtZeitVon.Enabled = True
                            btnvonZeit.Enabled = True
                            txtZeitBis.Enabled = True
                            btnBisZeit.Enabled = True
                            uneStunden.Enabled = True
                            uneMinuten.Enabled = True
                        Else
                            txtZeitVon.Enabled = False
                            btnvonZeit.Enabled = False
                            txtZeitBis.Enabled = False
                            btnBisZeit.Enabled = False
                            uneStunden.Enabled = False
                            uneMinuten.Enabled = False
                        End If
                    End If
                End If
            End If
        End If

        ' gProjektNrAktiv overrides the gTabProNr tab setting. When it is False, the project
        ' number combo is hidden and put at TabIndex 102, and lblProjekt is coloured blue instead
        ' of lblProjektNr.
        If gProjektNrAktiv = True Then
            cmbProjekteNummer.TabIndex = 2
            lblProjektNr.Visible = True
            cmbProjekteNummer.Visible = True
            lblProjektNr.ForeColor = Color.Blue
        Else
            cmbProjekteNummer.TabIndex = 102
            lblProjektNr.Visible = False
            cmbProjekteNummer.Visible = False
            lblProjekt.ForeColor = Color.Blue
        End If

        ' Disabled again after all the programmatic changes above, so a freshly loaded form starts
        ' with saving off.
        btnSpeichern.Enabled = False

        bolChange = True

        ' AnzeigeAnpassen runs with bolChange already True, and bolChange is set True once more
        ' after it returns.
        AnzeigeAnpassen()

        bolChange = True

    End Sub
    ''' <summary>
    ''' Writes the eight flags back under the same value names that Load reads, so the next Load
    ''' restores them. This runs on every close, including the one started by btnQuit.
    ''' </summary>
    Private Sub frmRapporteBearbeiten_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim RO_Key As RegistryKey

        RO_Key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportUebersicht", True)
        RO_Key.SetValue("ZeitAusEin", gZeitAusEin)
        RO_Key.SetValue("ZeitStdMin", gZeitStdMin)
        RO_Key.SetValue("FWAusEin", gFWAusEin)
        RO_Key.SetValue("ProjektInfoAusEin", gProInfoAusEin)
        RO_Key.SetValue("TabulatorProNr", gTabProNr)
        RO_Key.SetValue("TabulatorAnsNr", gTabAnsNr)
        RO_Key.SetValue("TabulatorAnsBet", gTabAnsBet)
        RO_Key.SetValue("TabulatorLstBez", gTabLstBez)
        RO_Key.Close()

    End Sub
    ''' <summary>
    ''' Resets every entry control to its default with bolChange False during the reset: today's
    ''' date, rate number "1", start time set to now and the rest empty or zero. Both service lists
    ''' are emptied, so PopulateLeistungen has to run again before a service can be picked.
    ''' </summary>
    Public Sub DatenAnzeigeLoeschen()
        bolChange = False
        dtpRapDat.Value = Date.Today
        cmbProjekteCode.SelectedIndex = -1
        cmbAnsatzNr.Text = "1"
        uneAnsatzBetrag.Value = 0
        cmbLeistungscode.Text = ""
        cmbLeistungsbezeichnung.Text = ""
        txtRapJahr.Text() = ""
        uneAnzahl.Text() = 0
        uneMinuten.Value = 0
        uneStunden.Value = 0
        uneAnzahlFW.Value = 0
        cmbWaehrung.Text = ""
        ' TimeOfDay gives the current time, and its string form becomes the start time while the
        ' end time is cleared.
        txtZeitVon.Text = TimeOfDay
        txtZeitBis.Text = ""
        txtKommentar.Text = ""
        lblProInfo.Text = ""
        lblBemerkungen.Text = ""

        lblBemerkungen.Visible = False

        cmbLeistungscode.Items.Clear()
        cmbLeistungsbezeichnung.Items.Clear()
        bolChange = True
    End Sub
    ''' <summary>
    ''' Reads the row for gRapporteId and maps its columns by ordinal into the controls, using
    ''' defaults for null columns. It also records the "last" values that Load applies later, and
    ''' sets bolFakturiert from FakturenArt.
    ''' </summary>
    Public Sub DatenLesen()
        Dim sSQL As String
        Dim myStdAnsatzArt As String = ""
        Dim strZusatzInfo As String = ""
        Dim lngWaehrungId As Integer = 0

        Cursor.Current = Cursors.AppStarting

        ' The GetXxx calls below use ordinals 0–16 in exactly this select order, so reordering the
        ' column list breaks them. Because of the inner joins, a report without a matching
        ' project, employee or service row returns nothing, and the controls keep their earlier
        ' values.
        sSQL = "SELECT mRapporte.RapporteDatum, mRapporte.AnsatzNummer, mRapporte.Jahr, mRapporte.Anzahl, mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.FakturenArt, mProjekte.ProjekteCode, mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mLeistungen.Einheit, mRapporte.Kommentar, mRapporte.AnsatzBetrag, mRapporte.WaehrungId, mRapporte.AnzahlFW, mRapporte.ProAnzahl, mRapporte.Rabatt  FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId WHERE mRapporte.RapporteId = " & gRapporteId

        If myDatabase = "MSSQL" Then

            Dim myConnection As SqlConnection = New SqlConnection()
            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Dim myCommand As SqlCommand = New SqlCommand
            myCommand.Connection = myConnection
            myCommand.CommandText = sSQL

            Dim myReader As SqlDataReader = myCommand.ExecuteReader()

            Try
                While myReader.Read
                    If myReader.IsDBNull(0) Then
                        dtpRapDat.Value = Date.Today
                    Else
                        dtpRapDat.Value = myReader.GetDateTime(0)
                    End If

                    If myReader.IsDBNull(1) Then
                        cmbAnsatzNr.Text = "1"
                    Else
                        cmbAnsatzNr.Text = myReader.GetInt32(1)
                    End If
                    ' Kept so Load can put the rate number back after it selects the service.
                    intStdAnsatzNrLast = cmbAnsatzNr.Text

                    If myReader.IsDBNull(2) Then
                        txtRapJahr.Text = ""
                    Else
                        txtRapJahr.Text() = myReader.GetString(2)
                    End If

                    If myReader.IsDBNull(3) Then
                        uneAnzahl.Text() = fncSetFormatControl("0.00")
                        uneStunden.Text = "0"
                        uneMinuten.Text = "0"
                    Else
                        uneAnzahl.Text() = fncSetFormatControl(CStr(myReader.GetDouble(3)))
                        strAnzahlLast = uneAnzahl.Text
                        ' Anzahl is split into hours and minutes only when the service code is
                        ' null, below 400000 or 900000 and above, and only if mnuZeitStdMin is
                        ' checked. For example, 2.75 gives Stunden 2 and Minuten Round(0.75*60) =
                        ' 45.
                        If myReader.IsDBNull(8) OrElse myReader.GetInt32(8) < 400000 OrElse
                           myReader.GetInt32(8) >= 900000 Then 'Abwesenheit oder negative Codes
                            If mnuZeitStdMin.Checked Then
                                uneStunden.Text = Math.Floor(myReader.GetDouble(3))
                                uneMinuten.Text = Math.Round((myReader.GetDouble(3) - CInt(uneStunden.Text)) * 60)
                            End If
                        End If
                    End If
                    If myReader.IsDBNull(4) Then
                        txtZeitVon.Text = ""
                    Else
                        txtZeitVon.Text = myReader.GetString(4)
                    End If
                    If myReader.IsDBNull(5) Then
                        txtZeitBis.Text = ""
                    Else
                        txtZeitBis.Text = myReader.GetString(5)
                    End If
                    If myReader.IsDBNull(6) Then
                        myStdAnsatzArt = ""
                    Else
                        myStdAnsatzArt = myReader.GetString(6)
                    End If
                    ' gFakturenArt takes the first character of the FakturenArt text.
                    gFakturenArt = CChar(myStdAnsatzArt)
                    If myReader.IsDBNull(7) Then
                        strProjektLast = ""
                    Else
                        strProjektLast = myReader.GetString(7)
                    End If
                    ' Builds strLeistungLast as "<code> - <description>", the same form as the
                    ' items PopulateLeistungen adds, so setting cmbLeistungscode.Text in Load can
                    ' find it.
                    If myReader.IsDBNull(8) Then
                        strZusatzInfo = "000000"
                    Else
                        strZusatzInfo = myReader.GetInt32(8) & " - "
                    End If
                    If Not myReader.IsDBNull(9) Then
                        strZusatzInfo = strZusatzInfo & myReader.GetString(9)
                    End If
                    strLeistungLast = strZusatzInfo
                    If myReader.IsDBNull(10) Then
                        lblEinheit.Text = ""
                    Else
                        lblEinheit.Text = myReader.GetString(10)
                    End If
                    If myReader.IsDBNull(11) Then
                        txtKommentar.Text = ""
                    Else
                        txtKommentar.Text = myReader.GetString(11).Trim
                        ' strKommentarLast is only updated for a non-empty comment, so an empty
                        ' one leaves the previous value in place.
                        If txtKommentar.Text.Trim.Length > 0 Then
                            strKommentarLast = txtKommentar.Text.Trim
                        End If
                    End If
                    If myReader.IsDBNull(12) Then
                        uneAnsatzBetrag.Value = 0
                    Else
                        uneAnsatzBetrag.Value = myReader.GetDouble(12)
                    End If
                    dblStdAnsatzLast = uneAnsatzBetrag.Value
                    If myReader.IsDBNull(13) Then
                        lngWaehrungId = 0
                    Else
                        lngWaehrungId = myReader.GetInt32(13)
                    End If
                    If myReader.IsDBNull(14) Then
                        uneAnzahlFW.Value = 0
                    Else
                        uneAnzahlFW.Value = myReader.GetDouble(14)
                    End If
                    If myReader.IsDBNull(15) Then
                        uneProAnzahl.Value = 1
                    Else
                        uneProAnzahl.Value = myReader.GetDouble(15)
                    End If
                    If myReader.IsDBNull(16) Then
                        uneRabatt.Value = 0
                    Else
                        uneRabatt.Value = myReader.GetDouble(16)
                    End If

                    ' Currency ids 0 and 1 leave cmbWaehrung empty, which matches the blank first
                    ' item from PopulateWaehrung. Only ids above 1 are looked up by name.
                    If lngWaehrungId > 1 Then
                        cmbWaehrung.Text = WaehrungLesen(lngWaehrungId)
                    Else
                        cmbWaehrung.Text = ""
                    End If
                End While

                myReader.Close()

                ' Only FakturenArt "1" marks the report as invoiced. Any other value, or no row at
                ' all, leaves it editable.
                If myStdAnsatzArt = "1" Then  'Wenn Rapport bereits fakturiert 
                    bolFakturiert = True
                Else
                    bolFakturiert = False
                End If

            Catch ex As Exception
                ' After any read error the report is treated as invoiced, so Load skips enabling
                ' the inputs and sets bolStop.
                bolFakturiert = True
                MsgBox("Daten Lesen: " & ex.Message, vbCritical, "SIEMI")
            End Try

            myConnection.Close()
        End If


    End Sub

    ''' <summary>
    ''' Fills two parallel combos with the company's projects ordered by code, adding each entry
    ''' with ProjekteId and its displayed text. A row whose code is null is skipped in
    ''' cmbProjekteCode but still gets an entry, empty if needed, in cmbProjekteNummer.
    ''' </summary>
    Private Sub PopulateProjekte()
        cmbProjekteCode.Items.Clear()
        cmbProjekteNummer.Items.Clear()
        Dim strSQL As String

        If myDatabase = "MSSQL" Then

            Dim myConnection As SqlConnection = New SqlConnection()
            Dim myCommand As SqlCommand = New SqlCommand()

            strSQL = "SELECT ProjekteCode,ProjekteNummer,ProjekteId from mProjekte where FirmaId = " & gFirma
            strSQL = strSQL & " order by ProjekteCode asc"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()
                cmbProjekteCode.Items.Clear()
                cmbProjekteNummer.Items.Clear()
                While myReader.Read

                    If Not myReader.IsDBNull(0) Then
                        cmbProjekteCode.Items.Add(myReader.GetValue(2), myReader.GetString(0))
                    End If
                    If Not myReader.IsDBNull(1) Then
                        cmbProjekteNummer.Items.Add(myReader.GetValue(2), myReader.GetString(1))
                    Else
                        cmbProjekteNummer.Items.Add(myReader.GetValue(2), "")
                    End If
                End While

                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message, vbCritical, "SIEMI")
            End Try

            myConnection.Close()
        Else
            If myDatabase = "Pervasive" Then

            End If
        End If

    End Sub
    ''' <summary>
    ''' The blank first item stands for "no currency". It is followed by the code of every company
    ''' currency whose WaehrungFlag is 0.
    ''' </summary>
    Private Sub PopulateWaehrung()
        cmbWaehrung.Items.Clear()
        cmbWaehrung.Items.Add("")
        Dim strSQL As String

        If myDatabase = "MSSQL" Then

            Dim myConnection As SqlConnection = New SqlConnection()
            Dim myCommand As SqlCommand = New SqlCommand()

            strSQL = "SELECT WaehrungId,Code,WaehrungFlag,Faktor from mWaehrung where FirmaId = " & gFirma
            strSQL = strSQL & " AND WaehrungFlag = 0"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = strSQL
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()
                While myReader.Read

                    If Not myReader.IsDBNull(1) Then
                        cmbWaehrung.Items.Add(myReader.GetString(1))
                    End If
                End While

                myReader.Close()

            Catch ex As Exception
                MsgBox(ex.Message, vbCritical, "SIEMI")
            End Try

            myConnection.Close()
        Else
            If myDatabase = "Pervasive" Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Finds the project id from the selected code and, from that, the project's service group. If
    ''' the project id is not positive, nothing is queried and the service lists keep their
    ''' contents.
    ''' </summary>
    Private Sub PopulateLeistungen()
        Dim strSQL As String
        Dim strZusatzInfo As String
        Dim lngProjekteId As Integer
        Dim lngLstGruppenId As Short

        lngProjekteId = ProjekteIdLesen(cmbProjekteCode.Text.Trim)
        lngLstGruppenId = ProjekteLstGruppenIdLesen(lngProjekteId)


        If lngProjekteId > 0 Then
            If myDatabase = "MSSQL" Then

                Dim myConnection As SqlConnection = New SqlConnection()
                Dim myCommand As SqlCommand = New SqlCommand()
                Dim myCommandZ As SqlCommand = New SqlCommand()

                myConnection.ConnectionString = myConnectionString
                myConnection.Open()

                ' The probe query collects the service ids assigned through the group, if there is
                ' one, together with the project's own assignments.
                If lngLstGruppenId > 0 Then
                    strSQL = "SELECT LeistungenId from mLeistungenGruppenLeistungen where "
                    strSQL = strSQL & " LeistungenGruppenId = " & lngLstGruppenId
                    strSQL = strSQL & " UNION SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteId = " & lngProjekteId
                Else
                    strSQL = "SELECT LeistungenId from mProjekteLeistungen where FirmaId = " & gFirma
                    strSQL = strSQL & " AND ProjekteId = " & lngProjekteId
                End If

                Try
                    myCommand.Connection = myConnection
                    myCommand.CommandText = strSQL

                    ' ExecuteScalar returns the first LeistungenId of the probe. If it is above 0,
                    ' the list is limited to the assigned services. Otherwise every service of the
                    ' company is offered.
                    If myCommand.ExecuteScalar > 0 Then
                        If lngLstGruppenId > 0 Then
                            ' UNION merges the group's services with the project's own and drops
                            ' duplicate code/description pairs, then sorts by code.
                            strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mLeistungenGruppenLeistungen"
                            strSQL = strSQL & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mLeistungenGruppenLeistungen.LeistungenId"
                            strSQL = strSQL & " WHERE mLeistungenGruppenLeistungen.LeistungenGruppenId = " & lngLstGruppenId
                            strSQL = strSQL & " UNION SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mProjekteLeistungen"
                            strSQL = strSQL & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                            strSQL = strSQL & " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                            strSQL = strSQL & " AND mProjekteLeistungen.ProjekteID = " & lngProjekteId & ")"
                            strSQL = strSQL & " order by mLeistungen.LeistungenCode"
                        Else
                            strSQL = "SELECT mLeistungen.LeistungenCode, mLeistungen.Bezeichnung from mProjekteLeistungen"
                            strSQL = strSQL & " INNER JOIN mLeistungen On mLeistungen.LeistungenId = mProjekteLeistungen.LeistungenId"
                            strSQL = strSQL & " WHERE (mProjekteLeistungen.FirmaId = " & gFirma
                            strSQL = strSQL & " AND mProjekteLeistungen.ProjekteID = " & lngProjekteId & ")"
                            strSQL = strSQL & " order by mLeistungen.LeistungenCode"
                        End If
                    Else
                        strSQL = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma
                        strSQL = strSQL & " order by LeistungenCode"
                    End If

                    Try
                        myCommandZ.Connection = myConnection
                        myCommandZ.CommandText = strSQL
                        Dim myReader As SqlDataReader = myCommandZ.ExecuteReader()
                        cmbLeistungscode.Items.Clear()
                        cmbLeistungsbezeichnung.Items.Clear()
                        Do While myReader.Read '# Loop only ends when No more records are Returned
                            ' A null code is shown as "000000 - ". Descriptions go into
                            ' cmbLeistungsbezeichnung only when they are not null, so the two
                            ' lists line up by index only if every description is present.
                            If myReader.IsDBNull(0) Then
                                strZusatzInfo = "000000 - "
                            Else
                                strZusatzInfo = myReader.GetInt32(0) & " - "
                            End If
                            If Not myReader.IsDBNull(1) Then
                                cmbLeistungsbezeichnung.Items.Add(myReader.GetString(1))
                                strZusatzInfo = strZusatzInfo & myReader.GetString(1)
                            End If
                            cmbLeistungscode.Items.Add(strZusatzInfo)
                        Loop
                        ' After the refill, the previous service selection is applied again
                        ' whenever it is not blank.
                        If Not strLeistungLast.Trim = "" Then
                            cmbLeistungscode.Text = strLeistungLast
                        End If
                        myReader.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message, vbCritical, "SIEMI")
                    End Try
                Catch ex As Exception
                    MsgBox("Fehler beim Prüfen der Leistungen: " & ex.Message, vbCritical, "SIEMI")
                End Try


                myConnection.Close()
            Else
                If myDatabase = "Pervasive" Then

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the inputs and sets DialogResult to Cancel before closing, so the caller sees a
    ''' cancel. The Closing handler still saves the preference flags.
    ''' </summary>
    Private Sub btnQuit_Click(sender As System.Object, e As System.EventArgs) Handles btnQuit.Click

        btnSpeichern.Enabled = False
        DatenAnzeigeLoeschen()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
