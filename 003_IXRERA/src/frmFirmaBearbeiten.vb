''' <summary>
''' Lets a user view and edit the current firm's master row on three tab pages: license data and
''' address, basic settings, and accounting interface. DatenLesen loads the row, and DatenSpeichern
''' writes it back once DatenUeberpruefung passes. Editing a field enables that page's save button
''' and relabels its quit button to cancel through Seite0geaendert, Seite1geaendert and
''' Seite2geaendert, but only once bolChange is True. Load sets bolChange only after the first read,
''' so filling the controls does not count as an edit. The quit buttons either close the form or,
''' while relabelled, reread the row to discard edits; a successful save resets all three pages, and
''' switching tabs asks what to do with pending edits on another page. On closing, the control
''' values are copied into application-wide globals and the MDI parent is asked to refresh its
''' display.
''' </summary>
Public Class frmFirmaBearbeiten
    ''' <summary>
    ''' Scratch query text shared by DatenLesen, DatenSpeichern, PLZ, txtOrt_Leave and Ort; each
    ''' assigns it fresh before use, so it carries nothing from one call to the next.
    ''' </summary>
    Private strSQL As String
    ''' <summary>
    ''' Holds the MaxUsers column after DatenLesen decrypts it; txtMaxUsers shows the trimmed copy.
    ''' </summary>
    Private strMaxUsers As String
    ''' <summary>
    ''' Decrypts the stored MaxUsers column in DatenLesen; MaxUsers is never written back from this
    ''' form.
    ''' </summary>
    Private m_symmetric As New FE_SymmetricNamespace.FE_Symmetric
    Private intGRNA As Int16
    Private intGRJU As Int16
    ''' <summary>
    ''' Tab index of the field the user last left or clicked into. The date pickers' MouseClick
    ''' handlers compare it with their own TabIndex, so they snap the selection to a date part only
    ''' on the first click after arriving from another field.
    ''' </summary>
    Private intLastField As Int32 = 0
    ''' <summary>
    ''' Gate for the Seite...geaendert and Seite...sperren helpers, which change no buttons while it
    ''' is False. It stays False during the first DatenLesen in Load, because filling the controls
    ''' raises the same ValueChanged and CheckedChanged events that mark a page as edited.
    ''' </summary>
    Private bolChange As Boolean

    ''' <summary>
    ''' Reads the firm row, fills blank project and report labels with defaults and applies the
    ''' interface setting to the booking choice. Only after all of this does it open the change
    ''' gate.
    ''' </summary>
    Private Sub frmFirmaBearbeiten2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolChange = False
        DatenLesen()
        ' DatenLesen leaves these boxes empty when the column is NULL. Example:
        ' ProjektBezeichnungEZ NULL gives "" there and "Projekt" here, while a blank but non-NULL
        ' value already became "Projekte" in DatenLesen and is kept.
        If txtProBezEZ.Text.Trim = "" Then
            txtProBezEZ.Text = "Projekt"
        End If
        If txtProBezEW.Text.Trim = "" Then
            txtProBezEW.Text = "Projekt"
        End If
        If txtProBezMZ.Text.Trim = "" Then
            txtProBezMZ.Text = "Projekte"
        End If
        If txtRapportZusatz.Text.Trim = "" Then
            txtRapportZusatz.Text = "Rapportjahr"
        End If
        ' For the three named interface values the booking choice is fixed to index 0, 1 or 0 and
        ' the control is disabled, overriding the stored FibuOderDebi value. Any other
        ' mySchnittstelle value keeps the stored choice and leaves the control editable.
        If mySchnittstelle = "TAF" Then
            rbDebiOderFibu.Items.ValueList.SelectedIndex = 0
            rbDebiOderFibu.Enabled = False
        ElseIf mySchnittstelle = "Sage200" Then
            rbDebiOderFibu.Items.ValueList.SelectedIndex = 1
            rbDebiOderFibu.Enabled = False
        ElseIf mySchnittstelle = "Abacus" Then
            rbDebiOderFibu.Items.ValueList.SelectedIndex = 0
            rbDebiOderFibu.Enabled = False
        End If
        Seite1sperren()
        ' From here on, every field change enables the save button of its page.
        bolChange = True
    End Sub

    ''' <summary>
    ''' Copies what the controls show at this moment into the globals, whether or not it was saved;
    ''' the label fields fall back to the same defaults as Load when blank.
    ''' </summary>
    Private Sub frmFirmaBearbeiten2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        gstrHauptPfad = txtOrdner.Text
        gFirmaName = txtFirmaName.Text.Trim
        ' DatenLesen puts "0" here when MaxUsers is NULL, so the conversion has a number in that
        ' case.
        gAnzMit = CInt(txtMaxUsers.Text)
        If txtProBezMZ.Text.Trim.Length > 0 Then
            gProjektBezeichnungMZ = txtProBezMZ.Text.Trim
        Else
            gProjektBezeichnungMZ = "Projekte"
        End If
        If txtProBezEZ.Text.Trim.Length > 0 Then
            gProjektBezeichnungEZ = txtProBezEZ.Text.Trim
        Else
            gProjektBezeichnungEZ = "Projekt"
        End If
        If txtProBezEW.Text.Trim.Length > 0 Then
            gProjektBezeichnungEW = txtProBezEW.Text.Trim
        Else
            gProjektBezeichnungEW = "Projekt"
        End If
        If txtRapportZusatz.Text.Trim.Length > 0 Then
            ' Unlike the labels above, the report suffix goes into the global untrimmed, as it
            ' does in DatenSpeichern.
            gRapportZusatz = txtRapportZusatz.Text
        Else
            gRapportZusatz = "Rapportjahr"
        End If
        ' The selected indices go into the globals as they stand. DatenSpeichern maps them to
        ' 0..2, 0..3 and 0..1 before writing, so index 2 on rbDebiOderFibu stays 2 here but is
        ' saved as 0.
        gRapportJahr = rbRapportZusatz.Items.ValueList.SelectedIndex
        gRapNrVorschlag = rbRapNrVorschlag.Items.ValueList.SelectedIndex
        gDebiOderFibu = rbDebiOderFibu.Items.ValueList.SelectedIndex
        If cbVisum1.Checked = True Then
            gVisum1 = True
        Else
            gVisum1 = False
        End If
        If cbVisum2.Checked = True Then
            gVisum2 = True
        Else
            gVisum2 = False
        End If
        If cbRapRabatt.Checked = True Then
            gRapRabatt = True
        Else
            gRapRabatt = False
        End If
        If cbRapProAnzahl.Checked = True Then
            gRapProAnzahl = True
        Else
            gRapProAnzahl = False
        End If
        If cbBudgetProjektdauer.Checked = True Then
            gBudgetProjektdauer = True
        Else
            gBudgetProjektdauer = False
        End If
        If cbProjektNrAktiv.Checked = True Then
            gProjektNrAktiv = True
        Else
            gProjektNrAktiv = False
        End If
        ' If reading either numeric editor throws, both counts are set to 0, including one that
        ' was already copied.
        Try
            gAnzGRJU = uneGRJU.Value
            gAnzGRNA = uneGRNA.Value
        Catch ex As Exception
            gAnzGRJU = 0
            gAnzGRNA = 0
        End Try
        ' The cast or the call throws when the form has no MDI parent of type mdiSIEMI; the
        ' exception is swallowed, so the refresh never blocks closing.
        Try
            CType(Me.MdiParent, mdiSIEMI).AnzeigeAktuallisieren()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The caption doubles as the page's state: "S&amp;chliessen" closes the form, while
    ''' "&amp;Abbrechen", set by Seite0geaendert, rereads the row to drop edits. DatenLesen runs
    ''' with bolChange True, so the reread raises change events that can re-enable save buttons.
    ''' Resetting the caption and button afterwards, not before, is what leaves this page unchanged.
    ''' The reread also replaces unsaved edits on the other two pages, whose buttons are not reset
    ''' here.
    ''' </summary>
    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        If btnQuit.Text = "S&chliessen" Then
            Me.Close()
        Else
            DatenLesen()
            btnQuit.Text = "S&chliessen"
            btnSpeichern.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as btnQuit_Click for page 1, the basic settings, whose edited state is set by
    ''' Seite1geaendert.
    ''' </summary>
    Private Sub btnQuit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit1.Click
        If btnQuit1.Text = "S&chliessen" Then
            Me.Close()
        Else
            DatenLesen()
            btnQuit1.Text = "S&chliessen"
            btnSpeichern1.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for page 2, the interface page, whose edited state comes from Seite2geaendert.
    ''' </summary>
    Private Sub btnQuit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit2.Click
        If btnQuit2.Text = "S&chliessen" Then
            Me.Close()
        Else
            DatenLesen()
            btnQuit2.Text = "S&chliessen"
            btnSpeichern2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the firm row for gFirma into the controls and several globals, and NULL columns get
    ''' per-field defaults. The reader uses fixed column positions, so the SELECT order and every
    ''' GetXxx index below must change together. Position 35 exists only when gVersionDB is "2018",
    ''' and nothing is read unless myDatabase is "MSSQL".
    ''' </summary>
    Private Sub DatenLesen()
        strSQL = "SELECT FirmaName, Strasse, Land, PLZ, Ort, SIEMI, MaxUsers, Fristenkontrolle, Spezialformulare, Waehrung, "

        strSQL += " Siemisperrenbis, BeginnGeschaeftsjahr, ProjektBezeichnungMZ, ProjektBezeichnungEZ, ProjektBezeichnungEW, RapportJahr, "
        strSQL += " PfadDokumente, MandantBuchhaltung, GRNA, GRJU, PlaetzeNA, PlaetzeJU, "

        strSQL += " Option1, Option2, Option3, Option4, "
        strSQL += " RapNrVorschlag, FibuOderDebi, Visum1, Visum2, RapportZusatz, RapProAnzahl, RapRabatt, ProjektNrAktiv, BudgetProjektdauer "

        ' The Version value in the WHERE clause picks which copy of the firm row is read. A 2018
        ' database reads the 2018 row with the extra ProjekteSperrenMitOffenenLeistungen column;
        ' any other gVersionDB value reads the 2016 row.
        If gVersionDB = "2018" Then
            strSQL += ", ProjekteSperrenMitOffenenLeistungen "
            strSQL += " FROM mFirma2012 where FirmaId = " & gFirma & " and Version = 2018"
        Else
            strSQL += " FROM mFirma2012 where FirmaId = " & gFirma & " and Version = " & 2016
        End If

        If myDatabase = "MSSQL" Then
            Dim cn1 As New System.Data.SqlClient.SqlConnection
            Dim myReader1 As System.Data.SqlClient.SqlDataReader
            cn1.ConnectionString = myConnectionString
            cn1.Open()
            Dim cmd1 As New System.Data.SqlClient.SqlCommand(strSQL, cn1)
            myReader1 = cmd1.ExecuteReader
            ' Any failure while reading shows a message and leaves the controls filled up to the
            ' field that failed.
            Try
                ' Each matching row overwrites the controls, so with several rows the last one
                ' wins; with no row the controls keep what they showed before.
                Do While myReader1.Read
                    If myReader1.IsDBNull(0) Then
                        txtFirmaName.Text = ""
                    Else
                        txtFirmaName.Text = myReader1.GetString(0)
                    End If
                    If myReader1.IsDBNull(1) Then
                        txtStrasse.Text = ""
                    Else
                        txtStrasse.Text = myReader1.GetString(1)
                    End If
                    If myReader1.IsDBNull(2) Then
                        txtLand.Text = ""
                    Else
                        txtLand.Text = myReader1.GetString(2)
                    End If
                    If myReader1.IsDBNull(3) Then
                        txtPLZ.Text = ""
                    Else
                        txtPLZ.Text = myReader1.GetString(3)
                    End If
                    If myReader1.IsDBNull(4) Then
                        txtOrt.Text = ""
                    Else
                        txtOrt.Text = myReader1.GetString(4)
                    End If

                    ' A NULL here counts as checked, unlike the other flags, which default to
                    ' unchecked.
                    If myReader1.IsDBNull(5) Then
                        cbSiemi.Checked = True
                    Else
                        If myReader1.GetBoolean(5) = True Then
                            cbSiemi.Checked = True
                        Else
                            cbSiemi.Checked = False
                        End If
                    End If

                    ' MaxUsers is stored encrypted and decrypted with m_symmetric; NULL shows as
                    ' "0".
                    If myReader1.IsDBNull(6) Then
                        txtMaxUsers.Text = "0"
                    Else
                        strMaxUsers = m_symmetric.DecryptData("SIEMI", myReader1.GetString(6))
                        txtMaxUsers.Text = strMaxUsers.Trim
                    End If

                    If myReader1.IsDBNull(7) Then
                        cbFristen.Checked = False
                    Else
                        If myReader1.GetBoolean(7) = True Then
                            cbFristen.Checked = True
                        Else
                            cbFristen.Checked = False
                        End If
                    End If

                    If myReader1.IsDBNull(8) Then
                        cbSpez.Checked = False
                    Else
                        If myReader1.GetBoolean(8) = True Then
                            cbSpez.Checked = True
                        Else
                            cbSpez.Checked = False
                        End If
                    End If
                    If myReader1.IsDBNull(9) Then
                        txtWaehrung.Text = ""
                    Else
                        txtWaehrung.Text = myReader1.GetString(9)
                    End If
                    ' NULL dates show as the shared gdtpLeer value rather than leaving the picker
                    ' as it was.
                    If myReader1.IsDBNull(10) Then
                        dtpSperrenBis.Value = gdtpLeer
                    Else
                        dtpSperrenBis.Value = myReader1.GetDateTime(10)
                    End If
                    If myReader1.IsDBNull(11) Then
                        dtpGJ.Value = gdtpLeer
                    Else
                        dtpGJ.Value = myReader1.GetDateTime(11)
                    End If
                    ' NULL gives an empty box, which Load later fills with its default, while a
                    ' blank non-NULL value gives "Projekte" at once. The same holds for the two
                    ' labels below.
                    If myReader1.IsDBNull(12) Then
                        txtProBezMZ.Text = ""
                    Else
                        If myReader1.GetString(12).Trim.Length > 0 Then
                            txtProBezMZ.Text = myReader1.GetString(12)
                        Else
                            txtProBezMZ.Text = "Projekte"
                        End If
                    End If
                    If myReader1.IsDBNull(13) Then
                        txtProBezEZ.Text = ""
                    Else
                        If myReader1.GetString(13).Trim.Length > 0 Then
                            txtProBezEZ.Text = myReader1.GetString(13)
                        Else
                            txtProBezEZ.Text = "Projekte"
                        End If
                    End If
                    If myReader1.IsDBNull(14) Then
                        txtProBezEW.Text = ""
                    Else
                        If myReader1.GetString(14).Trim.Length > 0 Then
                            txtProBezEW.Text = myReader1.GetString(14)
                        Else
                            txtProBezEW.Text = "Projekte"
                        End If
                    End If
                    ' The column holds the choice as text: "1" and "2" select those indices, and
                    ' NULL or any other text selects 0.
                    If myReader1.IsDBNull(15) Then
                        rbRapportZusatz.Items.ValueList.SelectedIndex = 0
                    Else
                        If myReader1.GetString(15) = "1" Then
                            rbRapportZusatz.Items.ValueList.SelectedIndex = 1
                        ElseIf myReader1.GetString(15) = "2" Then
                            rbRapportZusatz.Items.ValueList.SelectedIndex = 2
                        Else
                            rbRapportZusatz.Items.ValueList.SelectedIndex = 0
                        End If
                    End If
                    ' With no stored document path, the default is built from the program folder
                    ' by cutting its last four characters and appending \Dokumente\, and the
                    ' global is updated too. Example: StartupPath C:\App\bin has length 10, Left
                    ' keeps 6 characters (C:\App), giving C:\App\Dokumente\.
                    If myReader1.IsDBNull(16) Then
                        gstrHauptPfad = Application.StartupPath
                        gstrHauptPfad = Strings.Left(gstrHauptPfad, gstrHauptPfad.Trim.Length - 4)
                        gstrHauptPfad = gstrHauptPfad & "\Dokumente\"
                        txtOrdner.Text = gstrHauptPfad
                    Else
                        txtOrdner.Text = myReader1.GetString(16)
                    End If
                    If myReader1.IsDBNull(17) Then
                        gMandantBuchhaltung = ""
                    Else
                        gMandantBuchhaltung = myReader1.GetString(17)
                    End If
                    ' The accounting client path is kept in the global as well as in the box, and
                    ' NULL gives an empty string in both.
                    txtMandantBuchhaltung.Text = gMandantBuchhaltung

                    If myReader1.IsDBNull(18) Then
                        uneGRNA.Value = 0
                    Else
                        uneGRNA.Value = myReader1.GetInt32(18)
                    End If

                    If myReader1.IsDBNull(19) Then
                        uneGRJU.Value = 0
                    Else
                        uneGRJU.Value = myReader1.GetInt32(19)
                    End If
                    ' NULL seat counts default to 1, while the two counts above default to 0.
                    If myReader1.IsDBNull(20) Then
                        unePlaetzeNA.Value = 1
                    Else
                        unePlaetzeNA.Value = myReader1.GetValue(20)
                    End If
                    If myReader1.IsDBNull(21) Then
                        unePlaetzeJU.Value = 1
                    Else
                        unePlaetzeJU.Value = myReader1.GetValue(21)
                    End If

                    ' Option1 to Option4 each set a check box and a global, and Option4 drives
                    ' cbTaxware. DatenSpeichern does not write these columns; they reach the
                    ' license dialog through btnFirmaAendern_Click.
                    If myReader1.IsDBNull(22) Then
                        cbPend.Checked = False
                        gPendenzenverwaltung = False
                    Else
                        If myReader1.GetBoolean(22) = True Then
                            cbPend.Checked = True
                            gPendenzenverwaltung = True
                        Else
                            cbPend.Checked = False
                            gPendenzenverwaltung = False
                        End If
                    End If
                    If myReader1.IsDBNull(23) Then
                        cbBnA.Checked = False
                        gBnA = False
                    Else
                        If myReader1.GetBoolean(23) = True Then
                            cbBnA.Checked = True
                            gBnA = True
                        Else
                            cbBnA.Checked = False
                            gBnA = False
                        End If
                    End If

                    If myReader1.IsDBNull(24) Then
                        cbVST.Checked = False
                        gVST = False
                    Else
                        If myReader1.GetBoolean(24) = True Then
                            cbVST.Checked = True
                            gVST = True
                        Else
                            cbVST.Checked = False
                            gVST = False
                        End If
                    End If
                    If myReader1.IsDBNull(25) Then
                        cbTaxware.Checked = False
                        gTaxware = False
                    Else
                        If myReader1.GetBoolean(25) = True Then
                            cbTaxware.Checked = True
                            gTaxware = True
                        Else
                            cbTaxware.Checked = False
                            gTaxware = False
                        End If
                    End If

                    ' Text codes "1" to "3" select those indices; NULL or anything else selects 0.
                    If myReader1.IsDBNull(26) Then
                        rbRapNrVorschlag.Items.ValueList.SelectedIndex = 0
                    Else
                        If myReader1.GetString(26) = "1" Then
                            rbRapNrVorschlag.Items.ValueList.SelectedIndex = 1
                        ElseIf myReader1.GetString(26) = "2" Then
                            rbRapNrVorschlag.Items.ValueList.SelectedIndex = 2
                        ElseIf myReader1.GetString(26) = "3" Then
                            rbRapNrVorschlag.Items.ValueList.SelectedIndex = 3
                        Else
                            rbRapNrVorschlag.Items.ValueList.SelectedIndex = 0
                        End If
                    End If
                    ' Only "1" and "2" are recognised here. DatenSpeichern writes back 1 for index
                    ' 1 and 0 for every other index.
                    If myReader1.IsDBNull(27) Then
                        rbDebiOderFibu.Items.ValueList.SelectedIndex = 0
                    Else
                        If myReader1.GetString(27) = "1" Then
                            rbDebiOderFibu.Items.ValueList.SelectedIndex = 1
                        ElseIf myReader1.GetString(27) = "2" Then
                            rbDebiOderFibu.Items.ValueList.SelectedIndex = 2
                        Else
                            rbDebiOderFibu.Items.ValueList.SelectedIndex = 0
                        End If
                    End If

                    If myReader1.IsDBNull(28) Then
                        cbVisum1.Checked = False
                    Else
                        If myReader1.GetBoolean(28) = True Then
                            cbVisum1.Checked = True
                        Else
                            cbVisum1.Checked = False
                        End If
                    End If
                    If myReader1.IsDBNull(29) Then
                        cbVisum2.Checked = False
                    Else
                        If myReader1.GetBoolean(29) = True Then
                            cbVisum2.Checked = True
                        Else
                            cbVisum2.Checked = False
                        End If
                    End If
                    ' Unlike the project labels, a NULL suffix gets its default directly here.
                    If myReader1.IsDBNull(30) Then
                        txtRapportZusatz.Text = "Rapportjahr"
                    Else
                        txtRapportZusatz.Text = myReader1.GetString(30)
                    End If
                    If myReader1.IsDBNull(31) Then
                        cbRapProAnzahl.Checked = False
                    Else
                        cbRapProAnzahl.Checked = myReader1.GetBoolean(31)
                    End If

                    If myReader1.IsDBNull(32) Then
                        cbRapRabatt.Checked = False
                    Else
                        cbRapRabatt.Checked = myReader1.GetBoolean(32)
                    End If
                    If myReader1.IsDBNull(33) Then
                        cbProjektNrAktiv.Checked = False
                    Else
                        cbProjektNrAktiv.Checked = myReader1.GetBoolean(33)
                    End If
                    If myReader1.IsDBNull(34) Then
                        cbBudgetProjektdauer.Checked = False
                    Else
                        cbBudgetProjektdauer.Checked = myReader1.GetBoolean(34)
                    End If
                    ' Only the 2018 row has column 35. The title label also shows which row
                    ' version is being edited and turns dark red with ALT for the older one.
                    If gVersionDB = "2018" Then
                        If myReader1.IsDBNull(35) Then
                            cbProjekteSperren.Checked = False
                        Else
                            cbProjekteSperren.Checked = myReader1.GetBoolean(35)
                        End If

                        lbTitelLizenz.Text = "Lizenzangaben"
                        lbTitelLizenz.ForeColor = Label1.ForeColor
                    Else
                        lbTitelLizenz.Text = "Lizenzangaben ALT"
                        lbTitelLizenz.ForeColor = System.Drawing.Color.DarkRed
                    End If
                Loop
                myReader1.Close()
            Catch ex As Exception
                MsgBox("Fehler beim Lesen des Firmadaten: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' All three Save buttons share this handler. When validation passes and every tab is saved,
    ''' all three tabs return to the unchanged state.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click, btnSpeichern1.Click, btnSpeichern2.Click
        ' AndAlso stops at a failed validation, so nothing is written. If the write returns False,
        ' the page buttons stay enabled so the user can retry or cancel.
        If DatenUeberpruefung() AndAlso DatenSpeichern() Then
            Seite0sperren()
            Seite1sperren()
            Seite2sperren()
        End If
    End Sub

    ''' <summary>
    ''' Copies the dialog into the globals, checks the lead currency, then writes the firm row and
    ''' the lead currency row. The globals are set before the currency check, so they hold the new
    ''' values even when that check stops the save. Returns False when that check stops the save
    ''' or an update fails.
    ''' </summary>
    Private Function DatenSpeichern() As Boolean
        Dim strSQLUpdate As String
        Dim strSQLWaehrung As String
        ' One timestamp serves both updates, so the firm row and the currency row get the same
        ' UpdatedDate.
        Dim dtpAenderungen As Date = Date.Now
        Dim dtmSperrenBis As Date = Me.dtpSperrenBis.Value
        Dim dtmGJ As Date = Me.dtpGJ.Value

        ' Selected indices map to the numbers written to the row; any other index, such as -1 when
        ' nothing is selected, becomes 0.
        If rbRapportZusatz.Items.ValueList.SelectedIndex = 1 Then
            gRapportJahr = 1
        ElseIf rbRapportZusatz.Items.ValueList.SelectedIndex = 2 Then
            gRapportJahr = 2
        Else
            gRapportJahr = 0
        End If

        If rbRapNrVorschlag.Items.ValueList.SelectedIndex = 1 Then
            gRapNrVorschlag = 1
        ElseIf rbRapNrVorschlag.Items.ValueList.SelectedIndex = 2 Then
            gRapNrVorschlag = 2
        ElseIf rbRapNrVorschlag.Items.ValueList.SelectedIndex = 3 Then
            gRapNrVorschlag = 3
        Else
            gRapNrVorschlag = 0
        End If

        ' Only index 1 maps to 1; indices 0 and 2 both become 0.
        If rbDebiOderFibu.Items.ValueList.SelectedIndex = 1 Then
            gDebiOderFibu = 1
        Else
            gDebiOderFibu = 0
        End If
        If cbVisum1.Checked = False Then
            gVisum1 = False
        Else
            gVisum1 = True
        End If
        If cbVisum2.Checked = False Then
            gVisum2 = False
        Else
            gVisum2 = True
        End If

        If txtRapportZusatz.Text.Trim.Length > 0 Then
            gRapportZusatz = txtRapportZusatz.Text
        Else
            gRapportZusatz = "Rapportjahr"
        End If

        If cbRapProAnzahl.Checked = True Then
            gRapProAnzahl = True
        Else
            gRapProAnzahl = False
        End If

        If cbRapRabatt.Checked = True Then
            gRapRabatt = True
        Else
            gRapRabatt = False
        End If

        If cbBudgetProjektdauer.Checked = True Then
            gBudgetProjektdauer = True
        Else
            gBudgetProjektdauer = False
        End If

        If cbProjektNrAktiv.Checked = True Then
            gProjektNrAktiv = True
        Else
            gProjektNrAktiv = False
        End If


        ' The lead currency code must not equal the code of any other currency of this firm. Rows
        ' with WaehrungFlag = 1 are the lead currency rows and are excluded, so keeping the current
        ' code passes.
        strSQLWaehrung = "Select WaehrungId from mWaehrung Where Code = @Code and WaehrungFlag <> 1 and FirmaID = @FirmaID "

        ' Nothing happens for other database types, and the function then returns False, the
        ' default of its Boolean result.
        If myDatabase = "MSSQL" Then
            Dim cn As New System.Data.SqlClient.SqlConnection
            Dim cmd As New System.Data.SqlClient.SqlCommand
            Dim cmdWaehrung As New System.Data.SqlClient.SqlCommand
            cn.ConnectionString = myConnectionString
            cn.Open()
            cmdWaehrung.Connection = cn
            cmdWaehrung.CommandText = strSQLWaehrung
            cmdWaehrung.Parameters.AddWithValue("@Code", txtWaehrung.Text.Trim)
            cmdWaehrung.Parameters.AddWithValue("@FirmaID", gFirma)
            ' ExecuteScalar gives the first WaehrungId, or Nothing when no row matches, and
            ' Nothing compares as 0, so only a found row stops the save. The early exit leaves the
            ' result False and no row written. Example: the firm already has a non-lead currency
            ' CHF and the user enters CHF as lead currency, so a WaehrungId comes back and the
            ' save stops.
            If cmdWaehrung.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Leitwährung bereits als Währung vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
                cmdWaehrung.Dispose()
                cn.Close()
                Exit Function
            End If
            cmdWaehrung.Dispose()
            ' The result is set True before the writes, and each failing write resets it to False.
            ' A failed firm update therefore still lets the currency update run, but the save as a
            ' whole reports failure.
            DatenSpeichern = True
            ' The firm row is updated only on a 2018 database; for any other version, only the
            ' lead currency row below is written.
            If gVersionDB = "2018" Then
                strSQLUpdate = "UPDATE mFirma2012 Set Strasse = @Strasse,"
                strSQLUpdate += " Land = @Land,"
                strSQLUpdate += " PLZ = @PLZ,"
                strSQLUpdate += " Ort = @Ort,"
                strSQLUpdate += " Waehrung = @Waehrung,"

                strSQLUpdate += " SiemiSperrenBis = @SiemiSperrenBis,"
                strSQLUpdate += " BeginnGeschaeftsjahr = @BeginnGeschaeftsjahr,"
                strSQLUpdate += " ProjektBezeichnungMZ = @ProjektBezeichnungMZ,"
                strSQLUpdate += " ProjektBezeichnungEZ = @ProjektBezeichnungEZ,"
                strSQLUpdate += " ProjektBezeichnungEW = @ProjektBezeichnungEW,"
                strSQLUpdate += " Rapportzusatz = @Rapportzusatz,"

                ' The choice indices and Boolean flags are concatenated as quoted literals. A
                ' Boolean becomes the text True or False, which SQL Server converts to a bit
                ' value.
                strSQLUpdate += " FibuOderDebi = '" & CType(gDebiOderFibu, Int32) & "',"
                strSQLUpdate += " RapNrVorschlag = '" & gRapNrVorschlag & "',"

                strSQLUpdate += " RapportJahr = '" & CType(gRapportJahr, Int32) & "',"
                strSQLUpdate += " Visum1 = '" & gVisum1 & "',"
                strSQLUpdate += " Visum2 = '" & gVisum2 & "',"
                strSQLUpdate += " RapProAnzahl = '" & gRapProAnzahl & "',"
                strSQLUpdate += " RapRabatt = '" & gRapRabatt & "',"
                strSQLUpdate += " BudgetProjektdauer = '" & gBudgetProjektdauer & "',"
                strSQLUpdate += " ProjektNrAktiv = '" & gProjektNrAktiv & "',"

                strSQLUpdate += " PfadDokumente = @PfadDokumente,"
                strSQLUpdate += " MandantBuchhaltung = @MandantBuchhaltung,"

                If cbProjekteSperren.Checked Then
                    strSQLUpdate += " ProjekteSperrenMitOffenenLeistungen = '1',"
                Else
                    strSQLUpdate += " ProjekteSperrenMitOffenenLeistungen = '0',"
                End If

                ' Every save stamps the user and the time and resets Status to 0.
                strSQLUpdate += " UpdatedBy = " & gUserId & ","
                strSQLUpdate += " UpdatedDate = @UpdatedDate,"
                strSQLUpdate += " Status = '0'"

                strSQLUpdate += " Where FirmaId = " & gFirma & " and Version = 2018"
                Try
                    cmd.Connection = cn
                    cmd.CommandText = strSQLUpdate
                    cmd.Parameters.AddWithValue("@Strasse", txtStrasse.Text.Trim)
                    cmd.Parameters.AddWithValue("@Land", txtLand.Text.Trim)
                    cmd.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                    cmd.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                    cmd.Parameters.AddWithValue("@Waehrung", txtWaehrung.Text.Trim)
                    cmd.Parameters.AddWithValue("@SiemiSperrenBis", dtmSperrenBis)
                    cmd.Parameters.AddWithValue("@BeginnGeschaeftsjahr", dtmGJ)
                    cmd.Parameters.AddWithValue("@ProjektBezeichnungMZ", txtProBezMZ.Text.Trim)
                    cmd.Parameters.AddWithValue("@ProjektBezeichnungEZ", txtProBezEZ.Text.Trim)
                    cmd.Parameters.AddWithValue("@ProjektBezeichnungEW", txtProBezEW.Text.Trim)
                    cmd.Parameters.AddWithValue("@Rapportzusatz", txtRapportZusatz.Text.Trim)
                    cmd.Parameters.AddWithValue("@PfadDokumente", txtOrdner.Text.Trim)
                    cmd.Parameters.AddWithValue("@MandantBuchhaltung", txtMandantBuchhaltung.Text.Trim)
                    cmd.Parameters.AddWithValue("@UpdatedDate", dtpAenderungen)
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                    ' The date globals change only after the update succeeded.
                    gBeginnGeschaeftsJahr = CDate(dtpGJ.Value)
                    gSIEMISperrenBis = CDate(dtpSperrenBis.Value)
                Catch ex As Exception
                    MsgBox("Änderungen konnten nicht in Firma gespeichert werden: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung")
                    DatenSpeichern = False
                End Try
            End If

            ' The lead currency row is this firm's row with WaehrungFlag = 1, so its code follows
            ' the Waehrung value written to the firm row above.
            strSQL = "Update mWaehrung Set Code = @Code,"
            strSQL += " UpdatedBy = " & gUserId & ","
            strSQL += " UpdatedDate = @UpdatedDate"
            strSQL += " Where(WaehrungFlag = 1 And FirmaID = " & gFirma & ")"
            Try
                cmd.Connection = cn
                cmd.CommandText = strSQL
                ' cmd may still hold the firm update's parameters, so they are cleared before
                ' @Code and @UpdatedDate are added.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@Code", txtWaehrung.Text)
                cmd.Parameters.AddWithValue("@UpdatedDate", dtpAenderungen)
                cmd.ExecuteNonQuery()
                cmd.Dispose()
                ' gLeitWaehrung is updated only when the currency update succeeded.
                gLeitWaehrung = txtWaehrung.Text
            Catch ex As Exception
                MsgBox("Änderungen konnten nicht in Währung gespeichert werden: " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI Fehlermeldung")
                DatenSpeichern = False
            End Try

            ' These globals take the dialog values whatever the outcome of the writes above. Their
            ' columns are not part of either update, so here they change only for the running
            ' session.
            gstrHauptPfad = txtOrdner.Text

            If cbFristen.Checked Then
                gFristenkontrolle = True
            Else
                gFristenkontrolle = False
            End If

            If cbSpez.Checked Then
                ' -1 and 0 match Visual Basic's numeric values of True and False.
                gSpezialformulare = -1
            Else
                gSpezialformulare = 0
            End If

            If cbPend.Checked Then
                gPendenzenverwaltung = True
            Else
                gPendenzenverwaltung = False
            End If
            cn.Close()
        End If
    End Function

    ''' <summary>
    ''' The checks run in order and stop at the first failure, so the user sees one message at a
    ''' time. A place is required, and the firm name must not still be the placeholder text, which
    ''' is compared without regard to case or surrounding spaces.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolCheck As Boolean = True

        If txtOrt.Text.Trim.Length = 0 Then
            MsgBox("Bitte Ort für Firma erfassen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            bolCheck = False
        ElseIf txtFirmaName.Text.ToUpper.Trim = "UNREGISTRIETE VERSION" Then
            MsgBox("Bitte Firmenname und Lizenz eingeben!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            bolCheck = False
        End If

        Return bolCheck
    End Function

    ''' <summary>
    ''' Saves the current values first, and the save's result does not affect what follows. It then
    ''' opens the license dialog prefilled with the license counts and option flags. Only when that
    ''' dialog returns OK is the firm row reread, so values the dialog changed in the database show
    ''' here and the global firm name follows.
    ''' </summary>
    Private Sub btnFirmaAendern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirmaAendern.Click
        Dim objLizenz As frmFirmaBearbeitenName
        Cursor.Current = Cursors.AppStarting
        If DatenUeberpruefung() Then
            DatenSpeichern()
            objLizenz = New frmFirmaBearbeitenName
            objLizenz.uneAnzahl.Value = CInt(txtMaxUsers.Text)
            objLizenz.txtFirma.Text = txtFirmaName.Text
            objLizenz.uneGRNA.Value = uneGRNA.Value
            objLizenz.uneGRJU.Value = uneGRJU.Value
            objLizenz.unePlaetzeNA.Value = unePlaetzeNA.Value
            objLizenz.unePlaetzeJU.Value = unePlaetzeJU.Value
            objLizenz.cbFristen.Checked = cbFristen.Checked
            objLizenz.cbSpez.Checked = cbSpez.Checked
            objLizenz.cbBnA.Checked = cbBnA.Checked
            objLizenz.cbVST.Checked = cbVST.Checked
            objLizenz.cbPendenzen.Checked = cbPend.Checked
            ' Option4, read into cbTaxware, is passed to the dialog as cbOption4.
            objLizenz.cbOption4.Checked = cbTaxware.Checked
            Cursor.Current = Cursors.Default
            If objLizenz.ShowDialog(Me) = DialogResult.OK Then
                ' Resetting DialogResult to None keeps this form from closing if it is itself
                ' shown modally.
                Me.DialogResult = DialogResult.None
                DatenLesen()
                gFirmaName = txtFirmaName.Text.Trim
            End If
        End If
    End Sub

    Private Sub txtPLZ_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Fills txtOrt from the postal table dPost for the entered code. Only the first non-NULL place
    ''' returned is used, so when several places share a code, the one the server returns first
    ''' wins. An empty code does nothing.
    ''' </summary>
    Private Sub PLZ()
        Dim cn As New System.Data.SqlClient.SqlConnection
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim myReader1 As System.Data.SqlClient.SqlDataReader
        Dim icount As Int32
        If myDatabase = "MSSQL" Then
            If txtPLZ.Text.Trim <> "" Then
                strSQL = "SELECT Ort from dPost " _
                    & "WHERE PLZ = @PLZ"
                cn.ConnectionString = myConnectionString
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = strSQL
                cmd.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                Try
                    myReader1 = cmd.ExecuteReader
                    Do While myReader1.Read
                        If myReader1.IsDBNull(0) = False Then
                            If icount = 0 Then
                                txtOrt.Text = myReader1.GetString(0)
                                icount += 1
                            End If
                        End If
                    Loop
                    myReader1.Close()
                    cn.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' When both code and place are filled and dPost already has that pair, the entry is kept;
    ''' otherwise Ort looks up a code for the place. ExecuteScalar returns the first column of the
    ''' first matching row, and a value above 0 counts as a match.
    ''' </summary>
    Private Sub txtOrt_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cn As New System.Data.SqlClient.SqlConnection
        Dim da As New System.Data.SqlClient.SqlDataAdapter
        Dim cm As New System.Data.SqlClient.SqlCommand
        If myDatabase = "MSSQL" Then
            If txtOrt.Text.Trim <> "" And txtPLZ.Text.Trim <> "" Then
                strSQL = "SELECT * from dPost " _
                    & "WHERE PLZ = @PLZ"
                strSQL += " AND Ort = @Ort"

                cn.ConnectionString = myConnectionString
                cn.Open()
                cm.Connection = cn
                cm.CommandText = strSQL
                cm.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                cm.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                If cm.ExecuteScalar > 0 Then
                    cn.Close()
                    Exit Sub
                End If
                Ort()
            Else
                Ort()
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Reverse of PLZ: writes the first non-NULL code found for the entered place into txtPLZ; an
    ''' empty place does nothing.
    ''' </summary>
    Private Sub Ort()
        Dim cn As New System.Data.SqlClient.SqlConnection
        Dim cmd As New System.Data.SqlClient.SqlCommand
        Dim myReader1 As System.Data.SqlClient.SqlDataReader
        Dim icount As Int32
        If myDatabase = "MSSQL" Then
            If txtOrt.Text.Trim <> "" Then
                strSQL = "SELECT PLZ from dPost " _
                    & "WHERE Ort = @Ort"
                cn.ConnectionString = myConnectionString
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = strSQL
                cmd.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                Try
                    myReader1 = cmd.ExecuteReader
                    Do While myReader1.Read
                        If myReader1.IsDBNull(0) = False Then
                            If icount = 0 Then
                                txtPLZ.Text = myReader1.GetString(0)
                                icount += 1
                            End If
                        End If
                    Loop
                    myReader1.Close()
                    cn.Close()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' A chosen folder gets a trailing backslash so file names can be appended directly, and page 1
    ''' is marked as edited. Example: choosing D:\Docs gives D:\Docs\. The global takes the box text
    ''' even when the dialog is cancelled.
    ''' </summary>
    Private Sub btnDokPfad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDokPfad.Click
        Cursor.Current = Cursors.AppStarting
        Dim fbd As New FolderBrowserDialog
        fbd.SelectedPath = txtOrdner.Text.Trim
        If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtOrdner.Text = fbd.SelectedPath & "\"
            Seite1geaendert()
        End If
        gstrHauptPfad = txtOrdner.Text

    End Sub

    ''' <summary>
    ''' For the three named interfaces, a fixed description is written and no accounting client is
    ''' opened. Otherwise the accounting SDK login is tried, and a return of 0 stores the client's
    ''' Pfad in the global and in the box. Either text change raises
    ''' txtMandantBuchhaltung.ValueChanged, which marks page 2 as edited.
    ''' </summary>
    Private Sub btnSageMand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMandBuha.Click
        If mySchnittstelle = "TAF" Then
            txtMandantBuchhaltung.Text = "Sage 50 TAF Schnittstelle"
            Exit Sub
        ElseIf mySchnittstelle = "Sage200" Then
            txtMandantBuchhaltung.Text = "Sage 200 Fibu Schnittstelle"
            Exit Sub
        ElseIf mySchnittstelle = "Abacus" Then
            txtMandantBuchhaltung.Text = "Abacus Debi Schnittstelle"
            Exit Sub
        End If
        Dim fp1 As SesamFibuSDK.OMandant
        Try
            fp1 = New SesamFibuSDK.OMandant
            If fp1.Login(2, "", "") = 0 Then
                gMandantBuchhaltung = fp1.Pfad
                txtMandantBuchhaltung.Text = gMandantBuchhaltung
            Else
                MsgBox("Sage Mandant konnte nicht geöffnet werden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Öffnen des Sage Mandanten!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Selection positions assume a ten-character day-month-year text: the day starts at 0 (length
    ''' 2), the month at 3 (length 2) and the year at 6 (length 4). Entering the picker selects the
    ''' day.
    ''' </summary>
    Private Sub dtpSperrenBis_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        dtpSperrenBis.SelectionStart = 0
        dtpSperrenBis.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' A value that is not a date is replaced by the start of the business year, and focus stays
    ''' here with a beep. The tab index is recorded for the MouseClick handler.
    ''' </summary>
    Private Sub dtpSperrenBis_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsDate(dtpSperrenBis.Value) Then
            dtpSperrenBis.Value = gBeginnGeschaeftsJahr
            dtpSperrenBis.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Arrow keys cycle through the date parts: Left at the day jumps to the year, and Right at the
    ''' end returns to the day. Other keys advance after typing: two day digits leave the caret at
    ''' 2, and if the first character is a digit the month is selected; at 5 the year is selected.
    ''' Example: typing 15 moves from day to month.
    ''' </summary>
    Private Sub dtpSperrenBis_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Windows.Forms.Keys.Left Then
            If dtpSperrenBis.SelectionStart = 0 Then
                dtpSperrenBis.SelectionStart = 6
                dtpSperrenBis.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Right Then
            If dtpSperrenBis.SelectionStart = 10 Then
                dtpSperrenBis.SelectionStart = 0
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart = 3 Then
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart = 6 Then
                dtpSperrenBis.SelectionLength = 4
            End If
        Else
            If dtpSperrenBis.SelectionStart = 0 Then ' Tag
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpSperrenBis.Text, 1, 1)) Then
                    dtpSperrenBis.SelectionStart = 3
                    dtpSperrenBis.SelectionLength = 2
                End If
            ElseIf dtpSperrenBis.SelectionStart = 3 Then ' Monat
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpSperrenBis.Text, 4, 1)) Then
                    dtpSperrenBis.SelectionStart = 6
                    dtpSperrenBis.SelectionLength = 4
                End If
            ElseIf dtpSperrenBis.SelectionStart = 6 Then '       Jahr
                dtpSperrenBis.SelectionStart = 6
                dtpSperrenBis.SelectionLength = 4
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only on the first click after coming from another field, then records this picker so
    ''' that later clicks place the caret freely. The caret position picks the part: 0 to 2 selects
    ''' the day, 3 or 4 the month, and 5 or more the year.
    ''' </summary>
    Private Sub dtpSperrenBis_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If intLastField <> dtpSperrenBis.TabIndex Then
            If dtpSperrenBis.SelectionStart = 0 Or dtpSperrenBis.SelectionStart = 1 Or dtpSperrenBis.SelectionStart = 2 Then
                dtpSperrenBis.SelectionStart = 0
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart = 2 Or dtpSperrenBis.SelectionStart = 3 Or dtpSperrenBis.SelectionStart = 4 Then
                dtpSperrenBis.SelectionStart = 3
                dtpSperrenBis.SelectionLength = 2
            ElseIf dtpSperrenBis.SelectionStart >= 5 Then
                dtpSperrenBis.SelectionStart = 6
                dtpSperrenBis.SelectionLength = 4
            End If
            intLastField = dtpSperrenBis.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Same selection scheme as dtpSperrenBis, for the business-year start picker.
    ''' </summary>
    Private Sub dtpGJ_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        dtpGJ.SelectionStart = 0
        dtpGJ.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' An invalid value falls back to today's date here rather than to a global.
    ''' </summary>
    Private Sub dtpGJ_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not IsDate(dtpGJ.Value) Then
            dtpGJ.Value = Date.Today
            dtpGJ.Focus()
            Beep()
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same key navigation as dtpSperrenBis_KeyUp.
    ''' </summary>
    Private Sub dtpGJ_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Windows.Forms.Keys.Left Then
            If dtpGJ.SelectionStart = 0 Then
                dtpGJ.SelectionStart = 6
                dtpGJ.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Windows.Forms.Keys.Right Then
            If dtpGJ.SelectionStart = 10 Then
                dtpGJ.SelectionStart = 0
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart = 3 Then
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart = 6 Then
                dtpGJ.SelectionLength = 4
            End If
        Else
            If dtpGJ.SelectionStart = 0 Then ' Tag
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpGJ.Text, 1, 1)) Then
                    dtpGJ.SelectionStart = 3
                    dtpGJ.SelectionLength = 2
                End If
            ElseIf dtpGJ.SelectionStart = 3 Then ' Monat
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart = 5 Then
                If IsNumeric(Mid(dtpGJ.Text, 4, 1)) Then
                    dtpGJ.SelectionStart = 6
                    dtpGJ.SelectionLength = 4
                End If
            ElseIf dtpGJ.SelectionStart = 6 Then '       Jahr
                dtpGJ.SelectionStart = 6
                dtpGJ.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same first-click snapping as dtpSperrenBis_MouseClick.
    ''' </summary>
    Private Sub dtpGJ_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If intLastField <> dtpGJ.TabIndex Then
            If dtpGJ.SelectionStart = 0 Or dtpGJ.SelectionStart = 1 Or dtpGJ.SelectionStart = 2 Then
                dtpGJ.SelectionStart = 0
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart = 2 Or dtpGJ.SelectionStart = 3 Or dtpGJ.SelectionStart = 4 Then
                dtpGJ.SelectionStart = 3
                dtpGJ.SelectionLength = 2
            ElseIf dtpGJ.SelectionStart >= 5 Then
                dtpGJ.SelectionStart = 6
                dtpGJ.SelectionLength = 4
            End If
            intLastField = dtpGJ.TabIndex
        End If
    End Sub

    ''' <summary>
    ''' Records the field being left, for the date pickers' first-click check.
    ''' </summary>
    Private Sub on_leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The address fields belong to page 0.
    ''' </summary>
    Private Sub on_change_p(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrasse.ValueChanged, txtLand.ValueChanged, txtPLZ.ValueChanged, txtOrt.ValueChanged
        Seite0geaendert()
    End Sub

    ''' <summary>
    ''' Every basic-settings control, including the document folder, marks page 1. The option sets
    ''' report through Click rather than through a value change.
    ''' </summary>
    Private Sub on_change_p1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWaehrung.ValueChanged, _
    txtProBezMZ.ValueChanged, txtProBezEW.ValueChanged, txtProBezEZ.ValueChanged, txtRapportZusatz.ValueChanged, _
    dtpGJ.ValueChanged, cbVisum1.CheckedChanged, cbVisum2.CheckedChanged, cbRapRabatt.CheckedChanged, dtpSperrenBis.ValueChanged, _
    cbRapProAnzahl.CheckedChanged, cbProjektNrAktiv.CheckedChanged, cbBudgetProjektdauer.CheckedChanged, cbProjekteSperren.CheckedChanged, _
    rbRapportZusatz.Click, rbRapNrVorschlag.Click, txtOrdner.ValueChanged
        Seite1geaendert()
    End Sub

    ''' <summary>
    ''' The booking choice and the accounting client path mark page 2.
    ''' </summary>
    Private Sub on_change_p2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDebiOderFibu.Click, txtMandantBuchhaltung.ValueChanged
        Seite2geaendert()
    End Sub

    ''' <summary>
    ''' Entering edit mode selects the whole content so that typing replaces it. Because sender is
    ''' used late-bound, each listed control must offer selectAll.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPLZ.AfterEnterEditMode, txtOrt.AfterEnterEditMode, txtLand.AfterEnterEditMode, txtStrasse.AfterEnterEditMode, _
    txtProBezEZ.AfterEnterEditMode, txtProBezEW.AfterEnterEditMode, txtProBezMZ.AfterEnterEditMode, txtWaehrung.AfterEnterEditMode, dtpGJ.AfterEnterEditMode, dtpSperrenBis.AfterEnterEditMode
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Enables page 0's save button and relabels its quit button as cancel, which btnQuit_Click
    ''' reads as the edited state.
    ''' </summary>
    Private Sub Seite0geaendert()
        If bolChange Then
            btnSpeichern.Enabled = True
            btnQuit.Text = "&Abbrechen"
        End If
    End Sub

    ''' <summary>
    ''' Restores page 0's unchanged state; it has no effect until bolChange is True.
    ''' </summary>
    Private Sub Seite0sperren()
        If bolChange Then
            btnSpeichern.Enabled = False
            btnQuit.Text = "S&chliessen"
        End If
    End Sub

    ''' <summary>
    ''' Marks page 1 as edited for btnQuit1_Click.
    ''' </summary>
    Private Sub Seite1geaendert()
        If bolChange Then
            btnSpeichern1.Enabled = True
            btnQuit1.Text = "&Abbrechen"
        End If
    End Sub

    ''' <summary>
    ''' Restores page 1's unchanged state; it has no effect until bolChange is True.
    ''' </summary>
    Private Sub Seite1sperren()
        If bolChange Then
            btnSpeichern1.Enabled = False
            btnQuit1.Text = "S&chliessen"
        End If
    End Sub

    ''' <summary>
    ''' Marks page 2 as edited for btnQuit2_Click.
    ''' </summary>
    Private Sub Seite2geaendert()
        If bolChange Then
            btnSpeichern2.Enabled = True
            btnQuit2.Text = "&Abbrechen"
        End If
    End Sub

    ''' <summary>
    ''' Restores page 2's unchanged state; it has no effect until bolChange is True.
    ''' </summary>
    Private Sub Seite2sperren()
        If bolChange Then
            btnSpeichern2.Enabled = False
            btnQuit2.Text = "S&chliessen"
        End If
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWaehrung.Enter

    End Sub

    ''' <summary>
    ''' SelectedIndex already names the newly chosen page. Pending changes on one other page, the
    ''' first one found, are offered for saving. Yes saves all pages, No calls that page's quit
    ''' handler, which rereads the whole row, and Cancel switches back to the edited page. The new
    ''' page's save and quit buttons then become the Enter and Escape buttons.
    ''' </summary>
    Private Sub TabControl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl.Click
        Dim msgResult As MsgBoxResult
        If TabControl.SelectedIndex = 0 Then
            If btnSpeichern1.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Grundeinstellungen speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit1_Click(sender, e)
                Else
                    ' Cancel returns to page 1, where the unsaved edits are.
                    TabControl.SelectedIndex = 1
                End If
            ElseIf btnSpeichern2.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Schnittstellen speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit2_Click(sender, e)
                Else
                    TabControl.SelectedIndex = 2
                End If
            End If
            Me.AcceptButton = Me.btnSpeichern
            Me.CancelButton = Me.btnQuit
        ElseIf TabControl.SelectedIndex = 1 Then
            If btnSpeichern.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Lizenzangaben speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit_Click(sender, e)
                Else
                    TabControl.SelectedIndex = 0
                End If
                Me.AcceptButton = Me.btnSpeichern1
                Me.CancelButton = Me.btnQuit1
            ElseIf btnSpeichern2.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Schnittstellen speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit2_Click(sender, e)
                Else
                    TabControl.SelectedIndex = 2
                End If
            End If
            Me.AcceptButton = Me.btnSpeichern1
            Me.CancelButton = Me.btnQuit1
        ElseIf TabControl.SelectedIndex = 2 Then
            If btnSpeichern.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Lizenzangaben speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit_Click(sender, e)
                Else
                    TabControl.SelectedIndex = 0
                End If
            ElseIf btnSpeichern1.Enabled = True Then
                msgResult = MsgBox("Änderungen in den Grundeinstellungen speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                If msgResult = MsgBoxResult.Yes Then
                    btnSpeichern_Click(sender, e)
                ElseIf msgResult = MsgBoxResult.No Then
                    btnQuit1_Click(sender, e)
                Else
                    TabControl.SelectedIndex = 1
                End If
            End If
            Me.AcceptButton = Me.btnSpeichern2
            Me.CancelButton = Me.btnQuit2
        End If
    End Sub

End Class
