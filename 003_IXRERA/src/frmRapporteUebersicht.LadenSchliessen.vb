' Loads and saves the layout and options of the report overview form through the current user's
' registry. On Load it resets the shared flags and reads the window bounds, 20 grid column widths,
' toggle options, sort state and grid-column menu flags. It reads from
' Software\IXRERA\RapportUebersicht, otherwise from the NORRATIA2016 key, otherwise from
' hard-coded defaults. It then applies these to menus, tab order and controls, picks the employee
' and fills the grid and combos. On Closing, when FunkStop returns False, it closes related MDI
' children, takes column widths and sort from DataGridRapport and writes everything back under
' IXRERA. The two handlers share intSpaltenRap, the g* option flags, intSortExpression,
' strSortDirection and bolMitarbeiter; when bolMitarbeiter is False the registry save is skipped.
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinDataSource

Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The setup runs in a fixed order: reset state, read the stored settings, apply them to the
    ''' form, choose the employee, then fill grid and combos. bolChange is set to True only on the
    ''' last lines. An early Exit Sub, when no employee exists, leaves bolFertig False and skips all
    ''' the populate calls.
    ''' </summary>
    Private Sub frmRapporteUebersicht_Load(ByVal sender As System.Object, _
           ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts as IXRERA and may switch to NORRATIA2016 before the subkey is opened.
        Dim strRegistryName As String = "IXRERA"

        ' A gWoerterbuchAus of 0 sets up German spell checking through ModuleTools. Any other
        ' value gives txtKommentar spell-checker settings built with False.
        If gWoerterbuchAus = 0 Then 'deutsch
            ModuleTools.UltraSpellChecker_deutsch(UltraSpellChecker)
        Else 'englisch
            UltraSpellChecker.SetSpellCheckerSettings(txtKommentar, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(False))
        End If 'If gWoerterbuchAus = 0 Then 'deutsch
        ' These are Char literals. strRapportArt1 is also copied into gFakturenArt two lines
        ' below.
        strRapportArt1 = "0"c
        strRapportArt2 = "1"c
        bolMitarbeiter = True 'wird auf False gesetzt, wenn kein Mitarbeiter auf dem Login ist!
        dtpRapDat.Value = System.DateTime.Today
        dtpVonDat.Value = gBeginnGeschaeftsJahr
        dtpBisDat.Value = System.DateTime.Today
        gFakturenArt = strRapportArt1
        gRapporteId = 0
        intZeilenNr = 0
        strMode = ""
        bolFertig = False
        bolChange = False
        ' Either registry branch below assigns these flags again. gProVorschauAusEin is not reset
        ' here but is set in both branches.
        gZeitAusEin = False
        gZeitStdMin = False
        gTageszeitenEinAus = False
        gFWAusEin = False
        gProInfoAusEin = False
        gTabProNr = False
        gTabAnsNr = False
        gTabAnsBet = False
        gTabLstBez = False
        ' When no stored settings exist under IXRERA, they are read from the NORRATIA2016 key
        ' instead. Closing writes only under IXRERA.
        If ModuleTools.funcRegistry("CurrentUser", "RapportUebersicht", "WindowState", strRegistryName) = False Then 'Prüfung ob Defaultwerte vorhanden sind
            strRegistryName = "NORRATIA2016"
        End If 'If ModuleTools.funcRegistry("CurrentUser", "RapportUebersicht", "WindowState", strRegistryName) = False Then 'Prüfung ob Defaultwerte vorhanden sind
        Dim Key As RegistryKey
        Dim xLeft As Integer
        Dim xTop As Integer
        Dim xWidth As Integer
        Dim xHeight As Integer
        Dim xWindowState As Integer
        ' Flags for the grid-column menus. Only the value 1 checks the matching menu item; any
        ' other number leaves it unchecked.
        Dim xRapporteId As Short
        Dim xAnsatzNummer As Short
        Dim xLeistungenFaktor As Short
        Dim xBetrag As Short
        Dim xFakturenNummer As Short
        Dim xRabatt As Short
        Dim xProAnzahl As Short
        Dim xZeitEin As Short
        Dim xZeitAus As Short
        ' Same call as above, now with the chosen name. If neither IXRERA nor NORRATIA2016 has
        ' WindowState, the Else branch supplies defaults.
        If ModuleTools.funcRegistry("CurrentUser", "RapportUebersicht", "WindowState", strRegistryName) = True Then
            Key = Registry.CurrentUser.OpenSubKey("Software\" & strRegistryName & "\RapportUebersicht", True)
            'Fenster mit den zuletzt geänderten Massen überschreiben
            On Error GoTo NeuesBenutzerFormular
            ' These reads pass no default argument. A missing value returns Nothing, which VB
            ' converts to 0 or False, so one missing entry gives 0 rather than the default set.
            xLeft = Key.GetValue("Left")
            xTop = Key.GetValue("Top")
            xWidth = Key.GetValue("Width")
            xHeight = Key.GetValue("Height")
            gxRapporteBearbeiten = Key.GetValue("LeftRB")
            gyRapporteBearbeiten = Key.GetValue("TopRB")
            ' Closing stores 0 for maximized and 2 for normal. Only 0 maximizes the form further
            ' down.
            xWindowState = Key.GetValue("WindowState")
            intSpaltenRap(0) = Key.GetValue("Spalte0w")
            intSpaltenRap(1) = Key.GetValue("Spalte1w")
            intSpaltenRap(2) = Key.GetValue("Spalte2w")
            intSpaltenRap(3) = Key.GetValue("Spalte3w")
            intSpaltenRap(4) = Key.GetValue("Spalte4w")
            intSpaltenRap(5) = Key.GetValue("Spalte5w")
            intSpaltenRap(6) = Key.GetValue("Spalte6w")
            intSpaltenRap(7) = Key.GetValue("Spalte7w")
            intSpaltenRap(8) = Key.GetValue("Spalte8w")
            intSpaltenRap(9) = Key.GetValue("Spalte9w")
            intSpaltenRap(10) = Key.GetValue("Spalte10w")
            intSpaltenRap(11) = Key.GetValue("Spalte11w")
            intSpaltenRap(12) = Key.GetValue("Spalte12w")
            intSpaltenRap(13) = Key.GetValue("Spalte13w")
            intSpaltenRap(14) = Key.GetValue("Spalte14w")
            intSpaltenRap(15) = Key.GetValue("Spalte15w")
            intSpaltenRap(16) = Key.GetValue("Spalte16w")
            intSpaltenRap(17) = Key.GetValue("Spalte17w")
            intSpaltenRap(18) = Key.GetValue("Spalte18w")
            intSpaltenRap(19) = Key.GetValue("Spalte19w")
            ' Closing wrote these Booleans through SetValue as the strings "True" or "False".
            ' Assigning them here converts those strings back to Boolean.
            gZeitAusEin = Key.GetValue("ZeitAusEin")
            gZeitStdMin = Key.GetValue("ZeitStdMin")
            gTageszeitenEinAus = Key.GetValue("TageszeitenEinAus")
            gFWAusEin = Key.GetValue("FWAusEin")
            gProInfoAusEin = Key.GetValue("ProjektInfoAusEin")
            gProVorschauAusEin = Key.GetValue("ProjektVorschauAusEin")
            gTabProNr = Key.GetValue("TabulatorProNr")
            gTabAnsNr = Key.GetValue("TabulatorAnsNr")
            gTabAnsBet = Key.GetValue("TabulatorAnsBet")
            gTabLstBez = Key.GetValue("TabulatorLstBez")
            ' With no stored sort, column 0 and direction "2" are used. Closing writes "1" only
            ' for an ascending indicator.
            intSortExpression = Key.GetValue("SortExpression", 0)
            strSortDirection = Key.GetValue("SortDirection", "2")
            ' When the key exists, missing column flags default to 1 (checked). The no-key
            ' defaults below use 0 for RapporteId and AnsatzNummer instead.
            xRapporteId = Key.GetValue("xRapporteId", 1)
            xAnsatzNummer = Key.GetValue("xAnsatzNummer", 1)
            xLeistungenFaktor = Key.GetValue("xLeistungenFaktor", 1)
            xBetrag = Key.GetValue("xBetrag", 1)
            xFakturenNummer = Key.GetValue("xFakturenNummer", 1)
            xRabatt = Key.GetValue("xRabatt", 1)
            xProAnzahl = Key.GetValue("xProAnzahl", 1)
            xZeitEin = Key.GetValue("xZeitEin", 1)
            xZeitAus = Key.GetValue("xZeitAus", 1)
            ' A missing value returns Nothing, which does not equal 1, so the box stays unchecked.
            ' Closing stores 1 or 0.
            If Key.GetValue("RapportFensterProgrammStartAus") = 1 Then
                cbRapportFensterProgrammStartAus.Checked = True
            Else
                cbRapportFensterProgrammStartAus.Checked = False
            End If 'If Key.GetValue("RapportFensterProgrammStartAus") = 1 Then
            Key.Close()
            Key = Nothing
        Else
' Reached both through the Else and through the On Error jump from a failed read.
NeuesBenutzerFormular:
            ' On the plain Else path Key was never assigned, so the check skips Close. After a
            ' read error it closes the key that was opened.
            If Key IsNot Nothing Then Key.Close()
            Key = Nothing
            xLeft = 0
            xTop = 0
            ' Defaults are a 1200 by 700 window at 0,0 with xWindowState 2, which results in the
            ' Normal state below.
            xWidth = 1200
            xHeight = 700
            gxRapporteBearbeiten = 0
            gyRapporteBearbeiten = 0
            xWindowState = 2
            intSpaltenRap(0) = 70
            intSpaltenRap(1) = 75
            intSpaltenRap(2) = 200
            intSpaltenRap(3) = 100
            intSpaltenRap(4) = 20
            intSpaltenRap(5) = 50
            intSpaltenRap(6) = 200
            intSpaltenRap(7) = 35
            intSpaltenRap(8) = 50
            intSpaltenRap(9) = 80
            intSpaltenRap(10) = 100
            intSpaltenRap(11) = 100
            intSpaltenRap(12) = 100
            intSpaltenRap(13) = 80
            intSpaltenRap(14) = 80
            intSpaltenRap(15) = 10
            intSpaltenRap(16) = 70
            intSpaltenRap(17) = 200
            intSpaltenRap(18) = 15
            intSpaltenRap(19) = 15
            gZeitAusEin = False
            gZeitStdMin = False
            gTageszeitenEinAus = False
            gFWAusEin = False
            gProInfoAusEin = False
            gProVorschauAusEin = False
            gTabProNr = False
            gTabAnsNr = False
            gTabAnsBet = False
            gTabLstBez = False
            intSortExpression = 0
            strSortDirection = "2"
            xRapporteId = 0
            xAnsatzNummer = 0
            xLeistungenFaktor = 1
            xBetrag = 1
            xFakturenNummer = 1
            xRabatt = 1
            xProAnzahl = 1
            xZeitEin = 1
            xZeitAus = 1
            cbRapportFensterProgrammStartAus.Checked = False
        End If 'If ModuleTools.funcRegistry("CurrentUser", "RapportUebersicht", "WindowState", strRegistryName) = True Then
        ' The bounds are set before WindowState. When the form is then maximized, these stay its
        ' normal-state bounds.
        Me.Left = xLeft
        Me.Top = xTop
        Me.Width = xWidth
        Me.Height = xHeight

        ' Only 0 maximizes. A value of 2, or any other number, gives a normal window.
        If xWindowState = 0 Then
            Me.WindowState = FormWindowState.Maximized
        Else 'If xWindowState = 0 Then
            Me.WindowState = FormWindowState.Normal
        End If 'If xWindowState = 0 Then

        'Ansatzbetrag nur sichtbar bei F/W-Anlagen
        If gEigeneDaten = True Then
            lblAnsatzBetrag.Visible = False
            uneAnsatzBetrag.Visible = False
            cmbAnsatzNr.Enabled = True
        Else
            lblAnsatzBetrag.Visible = True
            uneAnsatzBetrag.Visible = True
            cmbAnsatzNr.Enabled = True
        End If 'If gEigeneDaten = True Then

        'Controlels auf Formular löschen
        DatenAnzeigeLoeschen()

        'Status aufblenden
        ToolStripStatusLabel1.Text = "Rapport"

        'Leerzeilen in Tabelle mitfüllen aus Tools auf btnDrucken
        If ModuleTools.funkMenuFrei("mnuAusRapMit") = True Then
            btnDrucken.Visible = True
        Else
            btnDrucken.Visible = False
        End If 'If ModuleTools.funkMenuFrei("mnuAusRapMit") = True Then
        'Drucken eines Tagesrapportes Mitarbeiter
        If ModuleTools.funkMenuFrei("mnuAusRapArbD") = True Then
            btnDrucken2.Visible = True
        Else
            btnDrucken2.Visible = False
        End If 'If ModuleTools.funkMenuFrei("mnuAusRapArbD") = True Then
        'Tools aus
        If gTageszeitenEinAus = True Then
            mnuTageszeitEinAus.Checked = True
        Else
            mnuTageszeitEinAus.Checked = False
        End If 'If gTageszeitenEinAus = True Then
        If gZeitAusEin = True Then
            mnuZeitAusEin.Checked = True
        Else
            mnuZeitAusEin.Checked = False
        End If 'If gZeitAusEin = True Then
        If gZeitStdMin = True Then
            mnuZeitStdMin.Checked = True
        Else
            mnuZeitStdMin.Checked = False
        End If 'If gZeitStdMin = True Then
        If gFWAusEin = True Then
            mnuFWAusEin.Checked = True
        Else
            mnuFWAusEin.Checked = False
        End If
        If gProInfoAusEin = True Then
            mnuProInfoAusEin.Checked = True
        Else
            mnuProInfoAusEin.Checked = False
        End If
        If gProVorschauAusEin = True Then
            mnuProVorschau.Checked = True
        Else
            mnuProVorschau.Checked = False
        End If
        ' A low TabIndex (5, 8, 9, 7) puts the control into the normal tab sequence. The value
        ' plus 100 (105, 108, 109, 107) moves it behind the other controls. For example, with
        ' gTabProNr False, cmbProjekteNummer gets 105 and is reached only after the lower indexes.
        If gTabProNr = True Then
            cmbProjekteNummer.TabIndex = 5
            mnuTabProNr.Checked = True
        Else
            cmbProjekteNummer.TabIndex = 105
            mnuTabProNr.Checked = False
        End If
        If gTabAnsNr = True Then
            cmbAnsatzNr.TabIndex = 8
            mnuTabAnsNr.Checked = True
        Else
            cmbAnsatzNr.TabIndex = 108
            mnuTabAnsNr.Checked = False
        End If
        If gTabAnsBet = True Then
            uneAnsatzBetrag.TabIndex = 9
            mnuTabAnsBet.Checked = True
        Else
            uneAnsatzBetrag.TabIndex = 109
            mnuTabAnsBet.Checked = False
        End If
        If gTabLstBez = True Then
            cmbLeistungsbezeichnung.TabIndex = 7
            mnuTabLstBez.Checked = True
        Else
            cmbLeistungsbezeichnung.TabIndex = 107
            mnuTabLstBez.Checked = False
        End If
        ' The value 14 is set only for a visible field; otherwise the designer TabIndex stays.
        If uneProAnzahl.Visible = True Then
            uneProAnzahl.TabIndex = 14
        End If 'If uneProAnzahl.Visible = True Then

        'Enabled
        If gStatus > 7 Then btnCopy.Enabled = False
        If gStatus > 6 Then cmbKurzzeichen.Enabled = False

        'Btn Validieren: Übersetzungswerkzeug aufrufen
        If gWoerterbuchAus = 0 Then 'deutsch
            btnValidieren.Visible = True
        Else 'englisch
            btnValidieren.Visible = False
        End If 'If gWoerterbuchAus = 0 Then 'deutsch
        ' The login short code is the first choice for the report author.
        strKurzzRapErf = gKurzz
        PopulateMitarbeiter()
        intMitarbeiterId = ModuleTools.MitarbeiterIdLesen(gKurzz)
        ' A login with an employee id above 0 that is not ADMIN uses its own short code. Otherwise
        ' the first combo entry is used. If the combo is empty, bolMitarbeiter becomes False and
        ' Load stops here, so Closing later saves nothing to the registry.
        If intMitarbeiterId > 0 And gKurzz <> "ADMIN" Then
            cmbKurzzeichen.Text = gKurzz
            cmbKurzzeichen1.Text = gKurzz
        Else
            If cmbKurzzeichen.Items.Count > 0 Then
                cmbKurzzeichen.SelectedIndex = 0
                strKurzzRapErf = cmbKurzzeichen.Text
            Else
                strKurzzRapErf = ""
                bolMitarbeiter = False 'wenn kein Mitarbeiter auf dem Login ist
                Exit Sub
            End If 'If cmbKurzzeichen.Items.Count > 0 Then
        End If 'If intMitarbeiterId > 0 Then
        'linkes Anzeigefeld
        If gRapNrVorschlag = 0 Then
            mnuJJJJKW.Text = "keine Auswahl"
            gJJJJKW = False
        ElseIf gRapNrVorschlag = 1 Then
            mnuJJJJKW.Text = "Jahr, Monat, Tag aus/ein"
            gJJJJKW = True
        ElseIf gRapNrVorschlag = 2 Then
            mnuJJJJKW.Text = "Jahr und Kalenderwoche aus/ein"
            gJJJJKW = True
        ElseIf gRapNrVorschlag = 3 Then
            mnuJJJJKW.Text = "Jahr und Monat aus/ein"
            gJJJJKW = True
        Else
            mnuJJJJKW.Text = "keine Auswahl"
            gJJJJKW = False
        End If
        If gJJJJKW = True Then
            mnuJJJJKW.Checked = True
        Else
            mnuJJJJKW.Checked = False
        End If
        ' Closing writes these menu checks back as 1 or 0, so each flag survives a restart.
        If xRapporteId = 1 Then
            mnuRapporteId.Checked = True
        Else
            mnuRapporteId.Checked = False
        End If
        If xAnsatzNummer = 1 Then
            mnuAnsatzNummer.Checked = True
        Else
            mnuAnsatzNummer.Checked = False
        End If
        If xLeistungenFaktor = 1 Then
            mnuLeistungenFaktor.Checked = True
        Else
            mnuLeistungenFaktor.Checked = False
        End If
        If xBetrag = 1 Then
            mnuBetrag.Checked = True
        Else
            mnuBetrag.Checked = False
        End If
        If xFakturenNummer = 1 Then
            mnuFakturenNummer.Checked = True
        Else
            mnuFakturenNummer.Checked = False
        End If
        If xRabatt = 1 Then
            mnuRabatt.Checked = True
        Else
            mnuRabatt.Checked = False
        End If
        If xProAnzahl = 1 Then
            mnuProAnzahl.Checked = True
        Else
            mnuProAnzahl.Checked = False
        End If
        If xZeitEin = 1 Then
            mnuZeitEinGrid.Checked = True
        Else
            mnuZeitEinGrid.Checked = False
        End If
        If xZeitAus = 1 Then
            mnuZeitAusGrid.Checked = True
        Else
            mnuZeitAusGrid.Checked = False
        End If
        ' The report number is derived from the short code chosen above, which may differ from the
        ' login code.
        uneRapNr.Value = ModuleTools.RapportNummerSetzen(cmbKurzzeichen.Text)
        'Formatierung Temp
        bolFormatRapport = False
        'Fertiggemeldet
        bolFertig = True

        PopulateDataGrid()
        PopulateWaehrung()
        'Ansätze in Combo's setzen
        gRapporteKurzz = cmbKurzzeichen.Text.Trim
        StdAnsMitLesen(gRapporteKurzz)
        intMitarbeiterId = ModuleTools.MitarbeiterIdLesen(gRapporteKurzz)
        'Einstellungen von Projektnr., Projektbezeichnung
        lblFakturiert.Visible = False
        lblVisum1abgegeben.Visible = False
        lblRapportArt.Text = ""
        lblRapportArt.Visible = False
        'auf mehrsprachig setzen
        lblProjekt.Text = gProjektBezeichnungEZ
        lblProjektNr.Text = gProjektBezeichnungEW & "-Nr."
        'Tools im Menu
        mnuProInfoAusEin.Text = gProjektBezeichnungEZ & "info"
        mnuProVorschau.Text = gProjektBezeichnungEZ & "vorschau"
        mnuTabProNr.Text = "Tabulator " & gProjektBezeichnungEW & "-Nr."
        'Suchen-Button
        ToolTip1.SetToolTip(btnProSuchen, gProjektBezeichnungEZ & " suchen")
        ' With project numbers inactive, the number combo is hidden and the search button moves to
        ' the number label's left position.
        If gProjektNrAktiv = True Then
            lblProjektNr.Visible = True
            cmbProjekteNummer.Visible = True
            lblProjektNr.ForeColor = Color.Blue
        Else 'If gProjektNrAktiv = True Then
            lblProjektNr.Visible = False
            cmbProjekteNummer.Visible = False
            lblProjekt.ForeColor = Color.Blue
            btnProSuchen.Left = lblProjektNr.Left
        End If 'If gProjektNrAktiv = True Then
        PopulateProjekte()
        ' Escape triggers btnClose and Enter triggers btnQuit.
        Me.CancelButton = btnClose
        Me.AcceptButton = btnQuit
        bolChange = True
        SeiteFrei()
    End Sub 'frmRapporteUebersicht_Load

    ''' <summary>
    ''' The close goes ahead only when FunkStop returns False; otherwise it is cancelled. The
    ''' handler closes related MDI children. When an employee was available at load, it writes the
    ''' layout and options back to Software\IXRERA\RapportUebersicht.
    ''' </summary>
    Private Sub frmRapporteUebersicht_Closing(ByVal sender As Object,
            ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Both loops below reuse j; Key is created only on the save path.
        Dim Key As RegistryKey
        Dim j As Integer

        ' A False result lets the close go ahead. A True result falls to the Else branch and
        ' cancels the close.
        If FunkStop() = False Then
            'Überprüfung ob die Projektabrechnung als Child-Form geöffnet ist
            If Me.ParentForm.MdiChildren.Length > 0 Then
                ' Every child named frmRapporteUebersichtProjekt is closed. Walking downward keeps
                ' the lower indexes valid while children are removed.
                For j = Me.ParentForm.MdiChildren.Length - 1 To 0 Step -1
                    If Me.ParentForm.MdiChildren(j).Name = "frmRapporteUebersichtProjekt" Then
                        Me.ParentForm.MdiChildren(j).Close()  'Projektabrechnung schließen
                    End If 'If Me.ParentForm.MdiChildren(j).Name = "frmRapporteUebersichtProjekt" Then
                Next j
            End If 'If Me.ParentForm.MdiChildren.Length > 0 Then
            'Spaltenweite, intSortExpression und strSortDirection abfüllen
            Try
                ' The Try swallows any error here, for example a grid with fewer than 20 columns.
                ' The widths already read are kept, and the rest keep their earlier values.
                For j = 0 To 19
                    intSpaltenRap(j) = DataGridRapport.DisplayLayout.Bands(0).Columns(j).Width
                Next j
                'intSortExpression (laufende Nr) und strSortDirection (absteigend oder aufsteigend) abfüllen
                If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns = True Then
                    With DataGridRapport.DisplayLayout.Bands(0).SortedColumns
                        If .Count > 0 Then
                            ' Only the first sorted column is kept. Its indicator gives "1" for
                            ' ascending and "2" for anything else.
                            intSortExpression = .Item(0).Index
                            If DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                                strSortDirection = "1"
                            Else
                                strSortDirection = "2"
                            End If
                        End If 'If .Count > 0 Then
                    End With 'With DataGridRapport.DisplayLayout.Bands(0).SortedColumns
                Else 'If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns = True Then
                    ' With no sort, the same values are stored that Load uses as defaults.
                    intSortExpression = 0
                    strSortDirection = "2"
                End If 'If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns = True Then
            Catch ex As Exception
            End Try
            ' Layout and options are saved only when Load found an employee.
            If bolMitarbeiter = True Then
                'Überprüfung ob die Rapportbearbeiten als Child-Form geöffnet ist
                If Me.ParentForm.MdiChildren.Length > 0 Then
                    ' Unlike the loop above, this walks upward and closes only the first
                    ' frmRapporteBearbeiten, then stops.
                    For j = 0 To Me.ParentForm.MdiChildren.Length - 1
                        If Me.ParentForm.MdiChildren(j).Name = "frmRapporteBearbeiten" Then
                            Me.ParentForm.MdiChildren(j).Close()  'Rapporte Bearbeiten schließen form frmRapporteBearbeiten
                            Exit For
                        End If 'If Me.ParentForm.MdiChildren(j).Name = "frmRapporteBearbeiten" Then
                    Next j
                End If 'If Me.ParentForm.MdiChildren.Length > 0 Then
                'Spaltenweite abfüllen
                For j = 0 To 19
                    ' Widths are read again here, outside the Try.
                    intSpaltenRap(j) = DataGridRapport.DisplayLayout.Bands(0).Columns(j).Width
                Next j
                ' Written to the IXRERA key even when Load read from the NORRATIA2016 key.
                Key = Registry.CurrentUser.CreateSubKey("Software\IXRERA\RapportUebersicht")
                ' Position, size and LeftRB/TopRB are saved only for a window in the normal
                ' state. A maximized or minimized close keeps the last normal bounds in the registry.
                If Me.WindowState = FormWindowState.Maximized Then
                    ' A minimized window matches neither branch, so WindowState is not written
                    ' either and the previous value stays.
                    Key.SetValue("WindowState", 0)
                ElseIf Me.WindowState = FormWindowState.Normal Then
                    Key.SetValue("WindowState", 2)
                    Key.SetValue("Top", Me.Top)
                    Key.SetValue("Left", Me.Left)
                    Key.SetValue("Width", Me.Width)
                    Key.SetValue("Height", Me.Height)
                    Key.SetValue("LeftRB", gxRapporteBearbeiten)
                    Key.SetValue("TopRB", gyRapporteBearbeiten)
                End If 'If Me.WindowState = FormWindowState.Maximized Then
                ' Each stored width is read back at Load as Spalte0w to Spalte19w in the same
                ' column order.
                Key.SetValue("Spalte0w", intSpaltenRap(0))
                Key.SetValue("Spalte1w", intSpaltenRap(1))
                Key.SetValue("Spalte2w", intSpaltenRap(2))
                Key.SetValue("Spalte3w", intSpaltenRap(3))
                Key.SetValue("Spalte4w", intSpaltenRap(4))
                Key.SetValue("Spalte5w", intSpaltenRap(5))
                Key.SetValue("Spalte6w", intSpaltenRap(6))
                Key.SetValue("Spalte7w", intSpaltenRap(7))
                Key.SetValue("Spalte8w", intSpaltenRap(8))
                Key.SetValue("Spalte9w", intSpaltenRap(9))
                Key.SetValue("Spalte10w", intSpaltenRap(10))
                Key.SetValue("Spalte11w", intSpaltenRap(11))
                Key.SetValue("Spalte12w", intSpaltenRap(12))
                Key.SetValue("Spalte13w", intSpaltenRap(13))
                Key.SetValue("Spalte14w", intSpaltenRap(14))
                Key.SetValue("Spalte15w", intSpaltenRap(15))
                Key.SetValue("Spalte16w", intSpaltenRap(16))
                Key.SetValue("Spalte17w", intSpaltenRap(17))
                Key.SetValue("Spalte18w", intSpaltenRap(18))
                Key.SetValue("Spalte19w", intSpaltenRap(19))
                ' These Booleans are stored as the strings "True" or "False", which Load converts
                ' back.
                Key.SetValue("ZeitAusEin", gZeitAusEin)
                Key.SetValue("ZeitStdMin", gZeitStdMin)
                Key.SetValue("TageszeitenEinAus", gTageszeitenEinAus)
                Key.SetValue("FWAusEin", gFWAusEin)
                Key.SetValue("ProjektInfoAusEin", gProInfoAusEin)
                Key.SetValue("ProjektVorschauAusEin", gProVorschauAusEin)
                Key.SetValue("TabulatorProNr", gTabProNr)
                Key.SetValue("TabulatorAnsNr", gTabAnsNr)
                Key.SetValue("TabulatorAnsBet", gTabAnsBet)
                Key.SetValue("TabulatorLstBez", gTabLstBez)
                ' Written here, but Load in this file does not read DefaultJJJJKW.
                Key.SetValue("DefaultJJJJKW", gJJJJKW)
                Key.SetValue("SortExpression", intSortExpression)
                Key.SetValue("SortDirection", strSortDirection)
                ' Each menu check is stored as 1 or 0, which is the value Load compares against 1.
                If mnuRapporteId.Checked Then
                    Key.SetValue("xRapporteId", 1)
                Else
                    Key.SetValue("xRapporteId", 0)
                End If 'If mnuRapporteId.Checked Then
                If mnuAnsatzNummer.Checked Then
                    Key.SetValue("xAnsatzNummer", 1)
                Else
                    Key.SetValue("xAnsatzNummer", 0)
                End If 'If mnuAnsatzNummer.Checked Then
                If mnuLeistungenFaktor.Checked Then
                    Key.SetValue("xLeistungenFaktor", 1)
                Else
                    Key.SetValue("xLeistungenFaktor", 0)
                End If 'If mnuLeistungenFaktor.Checked Then
                If mnuBetrag.Checked Then
                    Key.SetValue("xBetrag", 1)
                Else
                    Key.SetValue("xBetrag", 0)
                End If 'If mnuBetrag.Checked Then
                If mnuFakturenNummer.Checked Then
                    Key.SetValue("xFakturenNummer", 1)
                Else
                    Key.SetValue("xFakturenNummer", 0)
                End If 'If mnuFakturenNummer.Checked Then
                If mnuRabatt.Checked Then
                    Key.SetValue("xRabatt", 1)
                Else
                    Key.SetValue("xRabatt", 0)
                End If 'If mnuRabatt.Checked Then
                If mnuProAnzahl.Checked Then
                    Key.SetValue("xProAnzahl", 1)
                Else
                    Key.SetValue("xProAnzahl", 0)
                End If 'If mnuProAnzahl.Checked Then
                If mnuZeitEinGrid.Checked Then
                    Key.SetValue("xZeitEin", 1)
                Else
                    Key.SetValue("xZeitEin", 0)
                End If 'If mnuZeitEinGrid.Checked Then
                If mnuZeitAusGrid.Checked Then
                    Key.SetValue("xZeitAus", 1)
                Else
                    Key.SetValue("xZeitAus", 0)
                End If 'If mnuZeitAusGrid.Checked Then
                ' Stored as 1 or 0, matching the "= 1" test in Load.
                If cbRapportFensterProgrammStartAus.Checked = True Then
                    Key.SetValue("RapportFensterProgrammStartAus", 1)
                Else
                    Key.SetValue("RapportFensterProgrammStartAus", 0)
                End If 'If cbRapportFensterProgrammStartAus.Checked = True Then
                ' The key is closed only on this save path.
                Key.Close()
                Key = Nothing
            End If 'If bolMitarbeiter = True Then
        Else
            ' The form stays open, and neither MDI children nor registry values are touched.
            e.Cancel = True
        End If 'If FunkStop = False Then
    End Sub 'frmRapporteUebersicht_Closing

End Class 'frmRapporteUebersicht
