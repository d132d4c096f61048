' Remembers the per-user settings of the pending-items list window and loads that list from the
' database. On load, the window position and size, 25 grid column widths, the menu check states,
' the pending-items filter and the sort settings are read from the HKCU key
' Software\IXRERA\RapportePendenzenListe. If that key is absent or any read fails, built-in
' defaults are used instead. Load then resolves the current staff member, fills the lookup lists
' and calls PopulateDataGridPendenzenMit. On closing, the grid's current widths and sort are read
' back into the same shared fields and written under the same value names, so Load and Closing
' must agree on every name and index.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Security.Permissions
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinSpellChecker

Partial Public Class frmRapportePendenzenListe
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once when the form opens. Its steps use labels and GoTo rather than nested blocks: the
    ''' registry path jumps over the defaults on success, and both the failure path and the "no
    ''' registry" path fall into KEINEREGISTRY.
    ''' </summary>
    Private Sub frmRapportePendenzenListe_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load

        ' Stays True unless no staff short codes can be listed below, in which case Load leaves
        ' early and resets this flag to False.
        bolMitarbeiter = True

        Dim intX1, intY1, intWidth1, intHeight1 As Integer
        Dim intPendenzenSortieren As Integer


        ' gWoerterbuchAus = 0 turns the German spell checker on. Any other value turns spell
        ' checking off for the two comment text boxes. The same flag decides further down whether
        ' the validate buttons are shown.
        If gWoerterbuchAus = 0 Then
            UltraSpellChecker_deutsch(Me.UltraSpellChecker)
        Else
            Me.UltraSpellChecker.SetSpellCheckerSettings(txtKommentar, New SpellCheckerSettings(False))
            Me.UltraSpellChecker.SetSpellCheckerSettings(txtBemerkungen, New SpellCheckerSettings(False))
        End If


        ' Fensterposition Registry hole
        If funcRegistry("CurrentUser", "RapportePendenzenListe", "Left", "IXRERA") Then

            ' Opened with write access. Reached only when funcRegistry reports the Left value
            ' under this key, so the key is expected to exist here.
            Dim regkey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapportePendenzenListe", True)
            ' From here on, any runtime error, such as a value that CInt cannot convert, jumps to
            ' KEINEREGISTRY. There the defaults overwrite everything already read, so a partial
            ' read never survives.
            On Error GoTo KEINEREGISTRY
            ' A value that is missing from the key comes back as Nothing, and CInt(Nothing) gives
            ' 0. A missing size or column width therefore loads as 0 rather than raising an error.
            intX1 = CInt(regkey.GetValue("Left"))
            intY1 = CInt(regkey.GetValue("Top"))
            intWidth1 = CInt(regkey.GetValue("Width"))
            intHeight1 = CInt(regkey.GetValue("Height"))

            ' Indexes 0 to 24 are the grid's band-0 column indexes. Closing reads them back in the
            ' same order, so the two lists must stay in step.
            intSpalten(0) = CInt(regkey.GetValue("Spalte0w"))
            intSpalten(1) = CInt(regkey.GetValue("Spalte1w"))
            intSpalten(2) = CInt(regkey.GetValue("Spalte2w"))
            intSpalten(3) = CInt(regkey.GetValue("Spalte3w"))
            intSpalten(4) = CInt(regkey.GetValue("Spalte4w"))
            intSpalten(5) = CInt(regkey.GetValue("Spalte5w"))
            intSpalten(6) = CInt(regkey.GetValue("Spalte6w"))
            intSpalten(7) = CInt(regkey.GetValue("Spalte7w"))
            intSpalten(8) = CInt(regkey.GetValue("Spalte8w"))
            intSpalten(9) = CInt(regkey.GetValue("Spalte9w"))
            intSpalten(10) = CInt(regkey.GetValue("Spalte10w"))
            intSpalten(11) = CInt(regkey.GetValue("Spalte11w"))
            intSpalten(12) = CInt(regkey.GetValue("Spalte12w"))
            intSpalten(13) = CInt(regkey.GetValue("Spalte13w"))
            intSpalten(14) = CInt(regkey.GetValue("Spalte14w"))
            intSpalten(15) = CInt(regkey.GetValue("Spalte15w"))
            intSpalten(16) = CInt(regkey.GetValue("Spalte16w"))
            intSpalten(17) = CInt(regkey.GetValue("Spalte17w"))
            intSpalten(18) = CInt(regkey.GetValue("Spalte18w"))
            intSpalten(19) = CInt(regkey.GetValue("Spalte19w"))
            intSpalten(20) = CInt(regkey.GetValue("Spalte20w"))
            intSpalten(21) = CInt(regkey.GetValue("Spalte21w"))
            intSpalten(22) = CInt(regkey.GetValue("Spalte22w"))
            intSpalten(23) = CInt(regkey.GetValue("Spalte23w"))
            intSpalten(24) = CInt(regkey.GetValue("Spalte24w"))

            ' The object is compared late-bound against 1. A stored 0 or a missing value (Nothing)
            ' both leave the item unchecked. Closing writes exactly 0 or 1 for each of these
            ' flags.
            If regkey.GetValue("DatumEingang") = 1 Then
                cmDatumEingang.Checked = True
            Else
                cmDatumEingang.Checked = False
            End If

            If regkey.GetValue("DatumErfasst") = 1 Then
                cmDatumErfasst.Checked = True
            Else
                cmDatumErfasst.Checked = False
            End If
            If regkey.GetValue("Monat1") = 1 Then
                cmMonat1.Checked = True
            Else
                cmMonat1.Checked = False
            End If
            If regkey.GetValue("Monat2") = 1 Then
                cmMonat2.Checked = True
            Else
                cmMonat2.Checked = False
            End If
            If regkey.GetValue("WiederholungAnzMte") = 1 Then
                cmWiederholungAnzMte.Checked = True
            Else
                cmWiederholungAnzMte.Checked = False
            End If
            If regkey.GetValue("FallNr") = 1 Then
                cmFallNr.Checked = True
            Else
                cmFallNr.Checked = False
            End If
            If regkey.GetValue("Jahr") = 1 Then
                cmJahr.Checked = True
            Else
                cmJahr.Checked = False
            End If

            If regkey.GetValue("DatumGeaendert") = 1 Then
                cmUpdatedDate.Checked = True
            Else
                cmUpdatedDate.Checked = False
            End If

            If regkey.GetValue("DatumNeu") = 1 Then
                cmDatumNeu.Checked = True
            Else
                cmDatumNeu.Checked = False
            End If

            If regkey.GetValue("AusblendenNachTage") = 1 Then
                cmAusblendenNachTage.Checked = True
            Else
                cmAusblendenNachTage.Checked = False
            End If

            If regkey.GetValue("FensterAbteilung") = 1 Then
                cmAbteilung.Checked = True
            Else
                cmAbteilung.Checked = False
            End If

            If regkey.GetValue("FensterProzentErledigt") = 1 Then
                cmProzentErledigt.Checked = True
            Else
                cmProzentErledigt.Checked = False
            End If

            If regkey.GetValue("Verantwortlicher") = 1 Then
                cmVerantwortlicher.Checked = True
            Else
                cmVerantwortlicher.Checked = False
            End If

            If regkey.GetValue("FensterFristIntern") = 1 Then
                cmFristIntern.Checked = True
            Else
                cmFristIntern.Checked = False
            End If

            If regkey.GetValue("FensterDauer") = 1 Then
                cmDauer.Checked = True
            Else
                cmDauer.Checked = False
            End If

            If regkey.GetValue("FensterPendenzenAus") = 1 Then
                cbFensterPendenzenAus.Checked = True
            Else
                cbFensterPendenzenAus.Checked = False
            End If

            ' The index of the pending-items filter. It is applied to all three filter combos at
            ' the end of Load.
            intPendenzenSortieren = CInt(regkey.GetValue("WelchePendenzen"))

            ' When a value is missing, GetValue returns the supplied default (0, "2", "pro").
            ' These match the defaults set in the KEINEREGISTRY block.
            intSortExpression = CShort(regkey.GetValue("SortExpression", 0))
            strSortDirection = CStr(regkey.GetValue("SortDirection", "2"))
            strSortPro = CStr(regkey.GetValue("SortPro", "pro"))


            ' The key is closed and error trapping is switched off before jumping past the
            ' defaults. Errors raised later in Load are therefore not sent to KEINEREGISTRY.
            regkey.Close()
            regkey = Nothing
            On Error GoTo 0
            GoTo REGISTRYBEGINN

        End If


        ' Fensterposition Default wenn keine Registry vorhanden

KEINEREGISTRY:

        ' Reached by falling through when the registry has no saved position, or by the error jump
        ' above. The form then opens at 0,0 with a size of 800 by 600.
        intX1 = 0
        intY1 = 0
        intWidth1 = 800
        intHeight1 = 600

        ' The default widths in pixels, in the grid's column order. The trailing notes name the
        ' column at each index.
        intSpalten(0) = 50          ' Nr.
        intSpalten(1) = 150         ' Projekt
        intSpalten(2) = 80          ' ProjektNr.
        intSpalten(3) = 150         ' Verfügungsnummer
        intSpalten(4) = 55          ' Fall-Nr.
        intSpalten(5) = 55          ' Jahr
        intSpalten(6) = 100         ' Eingang
        intSpalten(7) = 200         ' Fall
        intSpalten(8) = 120          ' Pendenz
        intSpalten(9) = 100         ' Abteilung
        intSpalten(10) = 100        ' Status
        intSpalten(11) = 100        ' Erfasst
        intSpalten(12) = 100        ' Verantwortlich
        intSpalten(13) = 100        ' Bis
        intSpalten(14) = 100        ' Erledigt-Datum
        intSpalten(15) = 100        ' Nachfass-Datum
        intSpalten(16) = 100        ' Aktualisiert-Datum
        intSpalten(17) = 100        ' Neu
        intSpalten(18) = 185        ' Bemerkung
        intSpalten(19) = 100        ' Prioritaet
        intSpalten(20) = 100        ' Pendenz-Id 
        intSpalten(21) = 100        ' MeilensteinId
        intSpalten(22) = 100        ' Prioritaet
        intSpalten(23) = 100        ' Auftragsnummer
        intSpalten(24) = 100        ' Interne Faelligkeit

        cmDatumEingang.Checked = False
        cmDatumErfasst.Checked = False
        cmMonat1.Checked = False
        cmMonat2.Checked = False
        cmWiederholungAnzMte.Checked = False
        cmAusblendenNachTage.Checked = False
        cmFallNr.Checked = False
        cmJahr.Checked = False
        cmUpdatedDate.Checked = False
        cmDatumNeu.Checked = False
        cmAbteilung.Checked = False
        cbFensterPendenzenAus.Checked = False
        cmProzentErledigt.Checked = False
        cmVerantwortlicher.Checked = False
        cmFristIntern.Checked = False
        cmDauer.Checked = False


        ' Same sort defaults as the GetValue fallbacks: first column, direction "2", sort by
        ' project name ("pro").
        intPendenzenSortieren = 0
        intSortExpression = 0
        strSortDirection = "2"
        strSortPro = "pro"

REGISTRYBEGINN:

        ' Both paths meet here. Geometry is applied explicitly and the window is forced to Normal
        ' so that the stored bounds take effect.
        Me.Left = intX1
        Me.Top = intY1
        Me.Width = intWidth1
        Me.Height = intHeight1
        Me.WindowState = FormWindowState.Normal

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        If gWoerterbuchAus = 0 Then
            btnValidieren.Visible = True
            btnValidieren2.Visible = True
        Else
            btnValidieren.Visible = False
            btnValidieren2.Visible = False
        End If

        ' One stored index drives all three filter combos. It has to be a valid item index for
        ' each of them.
        cmbWelchePendenzen.SelectedIndex = intPendenzenSortieren
        cmbWelchePendenzen2.SelectedIndex = intPendenzenSortieren
        cmbWelchePendenzen3.SelectedIndex = intPendenzenSortieren

        ' When project numbers are active, the number controls are shown and take tab position 5,
        ' and sorting is forced back to "pro". Otherwise the controls are hidden and moved to tab
        ' position 105, and a stored "pronr" is kept.
        If gProjektNrAktiv Then
            Me.cmbProjekteNummer.TabIndex = 5
            Me.lblProjektNr.Visible = True
            Me.cmbProjekteNummer.Visible = True
            Me.lbProNrSuche.Visible = True
            Me.cmbProjektNummerSuche.Visible = True
            strSortPro = "pro"
        Else
            Me.cmbProjekteNummer.TabIndex = 105
            Me.lblProjektNr.Visible = False
            Me.cmbProjekteNummer.Visible = False
            Me.lbProNrSuche.Visible = False
            Me.cmbProjektNummerSuche.Visible = False
        End If

        ' Colours the label of the current sort key blue. When project numbers are active, the
        ' line above has already made this the project label.
        If strSortPro = "pronr" Then
            Me.lblProjektNr.ForeColor = Color.Blue
        Else
            Me.lblProjekt.ForeColor = Color.Blue
        End If

        ' Runs before the checks below, which depend on the entries in cmbKurzzeichen.
        PopulateMitarbeiter()

        ' Kontroll, ob im Portal registrierter Mitarbeiter freigeschaltet wurde
        intMitarbeiterId = MitarbeiterIdLesen(gKurzz)

        ' A known short code (ID above 0) other than ADMIN is selected by its text. ADMIN or an
        ' unknown code falls back to the first list entry, and gKurzz is overwritten with it. For
        ' example, gKurzz "ADMIN" with two entries selects entry 0 and stores its code. With an
        ' empty list, Load stops here and never builds the grid.
        If intMitarbeiterId > 0 And gKurzz <> "ADMIN" Then
            cmbKurzzeichen.Text = gKurzz
        Else
            If cmbKurzzeichen.Items.Count > 0 Then
                cmbKurzzeichen.SelectedIndex = 0
                gKurzz = cmbKurzzeichen.Text
            Else
                gKurzz = ""
                bolMitarbeiter = False
                Exit Sub
            End If
        End If

        ' Keeps the clerk combo at the same position as the short-code combo, which assumes both
        ' lists hold their entries in the same order.
        cmbSachbearbeiter.SelectedIndex = cmbKurzzeichen.SelectedIndex

        ' Abteilung lesen
        intAbteilungId = AbteilungIdLesenMitarbeiter(intMitarbeiterId)
        ' The department comes from intMitarbeiterId, the ID that was looked up for gKurzz before
        ' the fallback branch above.
        strAbteilungMitarbeiter = AbteilungLesen(intAbteilungId)

PERSONLADEN:

        ' Fills the lookup lists before the project list and the grid are loaded.
        PopulatePendenzArten()
        PopulateMonate()
        PopulatePrioritaet()
        PopulateAbteilung()

        ' The project label captions come from global terms. The number label gets "-Nr."
        ' appended, so a term of "Projekt" shows "Projekt-Nr.".
        Me.lblProjekt.Text = gProjektBezeichnungEZ
        Me.lblProjektNr.Text = gProjektBezeichnungEW + "-Nr."

        ' list the projects
        PopulateProjekte()

        ' Resetting the flag makes PopulateDataGridPendenzenMit run its one-time layout, handler
        ' and sort-validation block on this call.
        bolFormatDataGridMit = False
        PopulateDataGridPendenzenMit()

        ' Clears the detail fields after the grid is filled.
        DatenAnzeigeLoeschen()

        ' Resets the flags of the other grids and the mode strings, so the next visit to those
        ' tabs starts from a fresh state.
        bolFormatDataGridPro = False
        bolFormatDataGridAbt = False
        strMode = ""
        strTabWoher = ""

        ' Locks the first page and puts the focus on the short-code combo.
        Seite1Sperren()
        cmbKurzzeichen.Focus()

    End Sub

    ''' <summary>
    ''' Saves the settings that Load reads back, unless FunkStop says closing must be stopped.
    ''' </summary>
    Private Sub frmPendenzenListe_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) _
       Handles Me.Closing

        Dim regKey As Microsoft.Win32.RegistryKey
        Dim intX As Integer

        ' When FunkStop returns True, saving is skipped and the close is cancelled. Otherwise the
        ' settings are saved and the form closes.
        If FunkStop() = False Then
            ' Any exception is swallowed and the close still goes ahead. For example, if the
            ' registry key does not exist, OpenSubKey returns Nothing and nothing from this save
            ' is stored.
            Try

                ' Datagrid Spaltenbreite hole
                For intX = 0 To 24
                    ' Reads the widths of columns 0 to 24 by index. The grid's first band needs at
                    ' least 25 columns, or the Try ends here and nothing is saved.
                    intSpalten(intX) = DataGridPendenzenMit.DisplayLayout.Bands(0).Columns.Item(intX).Width

                Next

                ' DataGrid Sortierfolge abspeichern
                If DataGridPendenzenMit.DisplayLayout.Bands(0).HasSortedColumns Then

                    ' Only the first sorted column is kept. A sort on several columns is saved as
                    ' its primary column only.
                    Dim sortedColumns As SortedColumnsCollection
                    sortedColumns = DataGridPendenzenMit.DisplayLayout.Bands(0).SortedColumns

                    If sortedColumns.Count > 0 Then

                        ' Gets the sort expression from the first sort column.
                        intSortExpression = CShort(sortedColumns(0).Index)

                        ' Toggles the sort direction based on the sort indicator.
                        If DataGridPendenzenMit.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                            ' "1" means ascending and "2" means every other indicator. Load and
                            ' PopulateDataGridPendenzenMit accept only these two codes.
                            strSortDirection = "1"
                        Else
                            strSortDirection = "2"
                        End If

                    End If

                Else

                    ' With no sorted column, sorting is saved as column 0 ascending. The defaults
                    ' in Load use "2" instead.
                    intSortExpression = 0
                    strSortDirection = "1"

                End If

                ' Opened with write access. OpenSubKey does not create the key, so saving depends
                ' on the key already existing.
                regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey( _
                    "Software\IXRERA\RapportePendenzenListe", True)

                ' Value names must match the ones Load reads.
                regKey.SetValue("Top", Me.Top)
                regKey.SetValue("Left", Me.Left)
                regKey.SetValue("Width", Me.Width)
                regKey.SetValue("Height", Me.Height)

                regKey.SetValue("Spalte0w", intSpalten(0))
                regKey.SetValue("Spalte1w", intSpalten(1))
                regKey.SetValue("Spalte2w", intSpalten(2))
                regKey.SetValue("Spalte3w", intSpalten(3))
                regKey.SetValue("Spalte4w", intSpalten(4))
                regKey.SetValue("Spalte5w", intSpalten(5))
                regKey.SetValue("Spalte6w", intSpalten(6))
                regKey.SetValue("Spalte7w", intSpalten(7))
                regKey.SetValue("Spalte8w", intSpalten(8))
                regKey.SetValue("Spalte9w", intSpalten(9))
                regKey.SetValue("Spalte10w", intSpalten(10))
                regKey.SetValue("Spalte11w", intSpalten(11))
                regKey.SetValue("Spalte12w", intSpalten(12))
                regKey.SetValue("Spalte13w", intSpalten(13))
                regKey.SetValue("Spalte14w", intSpalten(14))
                regKey.SetValue("Spalte15w", intSpalten(15))
                regKey.SetValue("Spalte16w", intSpalten(16))
                regKey.SetValue("Spalte17w", intSpalten(17))
                regKey.SetValue("Spalte18w", intSpalten(18))
                regKey.SetValue("Spalte19w", intSpalten(19))
                regKey.SetValue("Spalte20w", intSpalten(20))
                regKey.SetValue("Spalte21w", intSpalten(21))
                regKey.SetValue("Spalte22w", intSpalten(22))
                regKey.SetValue("Spalte23w", intSpalten(23))
                regKey.SetValue("Spalte24w", intSpalten(24))

                ' Each check state is stored as 0 or 1, which is the exact form Load compares
                ' against.
                If cmDatumEingang.Checked = False Then
                    regKey.SetValue("DatumEingang", 0)
                Else
                    regKey.SetValue("DatumEingang", 1)
                End If

                If cmDatumErfasst.Checked = False Then
                    regKey.SetValue("DatumErfasst", 0)
                Else
                    regKey.SetValue("DatumErfasst", 1)
                End If
                If cmMonat1.Checked = False Then
                    regKey.SetValue("Monat1", 0)
                Else
                    regKey.SetValue("Monat1", 1)
                End If
                If cmMonat2.Checked = False Then
                    regKey.SetValue("Monat2", 0)
                Else
                    regKey.SetValue("Monat2", 1)
                End If
                If cmWiederholungAnzMte.Checked = False Then
                    regKey.SetValue("WiederholungAnzMte", 0)
                Else
                    regKey.SetValue("WiederholungAnzMte", 1)
                End If
                If cmFallNr.Checked = False Then
                    regKey.SetValue("FallNr", 0)
                Else
                    regKey.SetValue("FallNr", 1)
                End If
                If cmJahr.Checked = False Then
                    regKey.SetValue("Jahr", 0)
                Else
                    regKey.SetValue("Jahr", 1)
                End If

                If cmUpdatedDate.Checked = False Then
                    regKey.SetValue("DatumGeaendert", 0)
                Else
                    regKey.SetValue("DatumGeaendert", 1)
                End If

                If cmDatumNeu.Checked = False Then
                    regKey.SetValue("DatumNeu", 0)
                Else
                    regKey.SetValue("DatumNeu", 1)
                End If

                If cmAusblendenNachTage.Checked = False Then
                    regKey.SetValue("AusblendenNachTage", 0)
                Else
                    regKey.SetValue("AusblendenNachTage", 1)
                End If

                If cmAbteilung.Checked = False Then
                    regKey.SetValue("FensterAbteilung", 0)
                Else
                    regKey.SetValue("FensterAbteilung", 1)
                End If

                If cmProzentErledigt.Checked = False Then
                    regKey.SetValue("FensterProzentErledigt", 0)
                Else
                    regKey.SetValue("FensterProzentErledigt", 1)
                End If

                If cmVerantwortlicher.Checked = False Then
                    regKey.SetValue("Verantwortlicher", 0)
                Else
                    regKey.SetValue("Verantwortlicher", 1)
                End If

                If cmFristIntern.Checked = False Then
                    regKey.SetValue("FensterFristIntern", 0)
                Else
                    regKey.SetValue("FensterFristIntern", 1)
                End If

                If cmDauer.Checked = False Then
                    regKey.SetValue("FensterDauer", 0)
                Else
                    regKey.SetValue("FensterDauer", 1)
                End If

                If cbFensterPendenzenAus.Checked = False Then
                    regKey.SetValue("FensterPendenzenAus", 0)
                Else
                    regKey.SetValue("FensterPendenzenAus", 1)
                End If

                ' A combo with no selection (-1) is stored as 0, so Load always gets a usable
                ' index.
                If cmbWelchePendenzen.SelectedIndex >= 0 Then
                    regKey.SetValue("WelchePendenzen", cmbWelchePendenzen.SelectedIndex)
                Else
                    regKey.SetValue("WelchePendenzen", 0)
                End If

                ' The sort column is stored as a number, and the direction and key as strings.
                ' Load converts them back with CShort and CStr.
                regKey.SetValue("SortExpression", intSortExpression)
                regKey.SetValue("SortDirection", strSortDirection)
                regKey.SetValue("SortPro", strSortPro)

                regKey.Close()
                regKey = Nothing

            Catch exp As Exception

            End Try
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the staff-member grid on first use and then reloads its rows. The layout part runs
    ''' only while bolFormatDataGridMit is False.
    ''' </summary>
    Private Sub PopulateDataGridPendenzenMit()

        ' Shows the busy cursor while loading. It is reset at the end only if no exception
        ' escapes.
        Cursor.Current = Cursors.AppStarting

        ' One-time setup. Because the flag is set to True inside this block, the control is added
        ' and its event handlers are wired only once unless a caller resets the flag.
        If bolFormatDataGridMit = False Then

            Me.TabPage1.Select()

            ' Loading the DataGridPendenzen
            Me.TabPage1.Controls.Add(Me.DataGridPendenzenMit)

            ' The grid is sized from the lblKurzz position. For example, with a 1000 by 600 tab
            ' and the label at (10,12), the grid becomes 980 by 546 and is placed at (10,42), 30
            ' pixels below the label row.
            Me.DataGridPendenzenMit.Width = Me.TabPage1.Width - Me.lblKurzz.Location.X * 2
            Me.DataGridPendenzenMit.Height = Me.TabPage1.Height - Me.lblKurzz.Location.Y * 2 - 30
            Me.DataGridPendenzenMit.Location = New _
               System.Drawing.Point(Me.lblKurzz.Location.X, Me.lblKurzz.Location.Y + 30)

            ' Applies the shared grid formatting first. The two overrides below then allow
            ' clicking into cells and editing them in this grid.
            UltraGridFormatieren(Me.DataGridPendenzenMit, True)

            With Me.DataGridPendenzenMit
                .DisplayLayout.Override.CellClickAction = CellClickAction.Default
                .DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.True
            End With

            ' Handlers are attached here, inside the one-time block, so each grid event is handled
            ' once. Column moves are routed to _AfterSizeColumnsChange.
            AddHandler Me.DataGridPendenzenMit.DoubleClick, AddressOf DataGridPendenzenMit_DoubleClick
            AddHandler Me.DataGridPendenzenMit.KeyPress, AddressOf DataGridPendenzenMit_KeyPress
            AddHandler Me.DataGridPendenzenMit.AfterSelectChange, AddressOf DataGridPendenzenMit_AfterSelectedChanged
            AddHandler Me.DataGridPendenzenMit.AfterSortChange, AddressOf DataGridPendenzenMit_AfterSortChange
            AddHandler Me.DataGridPendenzenMit.ClickCell, AddressOf DataGridPendenzenMit_CellClick
            AddHandler Me.DataGridPendenzenMit.AfterColPosChanged, AddressOf _AfterSizeColumnsChange


            Me.DataGridPendenzenMit.Show()

            bolFormatDataGridMit = True

            ' Only sort columns 0 to 17 are accepted. Any other saved index, including 18 to 24,
            ' falls back to 0.
            If intSortExpression < 0 Or intSortExpression > 17 Then
                intSortExpression = 0
            End If

            ' A direction other than "1" or "2" is normalised to ascending.
            If strSortDirection <> "1" And strSortDirection <> "2" Then
                strSortDirection = "1"

            End If

        End If

        ' Rows are loaded and counted only when the configured database is MSSQL.
        If myDatabase = "MSSQL" Then

            ' ******************************
            ' Connection Object
            ' ******************************

            ' Declaration of a new connection
            Dim objConnection As New SqlConnection()

            ' Data Adapter object 
            Dim objDataAdapter1 As SqlDataAdapter

            ' Instantiation of the myConnection string
            objConnection.ConnectionString = myConnectionString

            ' The Finally block disposes the connection whether or not loading succeeds.
            Try

            ' Open the Connection
            objConnection.Open()

            ' Call the procedure below for populating the DataGrid
            SqlString = SqlStringPendenzenListeMit()

            ' The row position is searched for only when a short code is selected. Otherwise
            ' intZeilenNr keeps its earlier value.
            If Me.cmbKurzzeichen.Text.Trim.Length > 0 Then

                ' Initialisiert den Datenadapter und offnet den Datenreader
                Dim objCommand As New SqlCommand() ' Declaration of the command object

                Try
                    ' Open the Connection and Initialise the Command Object
                    objCommand.Connection = objConnection
                    objCommand.CommandText = SqlString

                    ' Execute the Command and store the returned values in the DataReader
                    Using objDataReader As SqlDataReader = objCommand.ExecuteReader()

                    ' Counts the rows before the first one whose seventh column equals the
                    ' selected short code. A match on the third row gives 2, and no match gives
                    ' the total row count. Column 6 must be a non-null string for GetString.
                    intZeilenNr = 0
                    '   Liest jede Zeile um den Datenvergleich zu tatigen
                    Do Until Not objDataReader.Read()
                        ' Datenvergleich
                        If objDataReader.GetString(6).Trim = Me.cmbKurzzeichen.Text.Trim Then
                            ' Gefunden
                            Exit Do
                        End If
                        intZeilenNr += 1
                    Loop

                    objDataReader.Close()
                    End Using

                Catch exp As Exception
                    ' Errors from the scan are only shown in a message box. The grid is still
                    ' filled afterwards.
                    MsgBox(exp.Message, MsgBoxStyle.Critical, "SIEMI")
                    Exit Try
                End Try

            End If

            ' Initialisiert den Datenadapter und offnet den Datenreader
            objDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter

            objDataAdapter1 = CreateSqlDataAdapter(objConnection)
            ' Uses the same query for the adapter as for the scan above.
            objDataAdapter1.SelectCommand.CommandText = SqlString
            objDataAdapter1.SelectCommand.ExecuteReader()
            ' The connection is closed before Fill. Fill then opens it itself and closes it again
            ' afterwards.
            objDataAdapter1.SelectCommand.Connection.Close()

            Dim Dta2 As New DataTable()
            ' Invariant culture keeps the table's comparisons and formatting independent of the
            ' user's regional settings.
            Dta2.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' The empty table is bound before Fill, so the rows appear in the grid as they are
            ' filled.
            Me.DataGridPendenzenMit.DataSource = Dta2

            ' Populates the data table from the Data Adapter
            Dim intAnzRecordsetDatenBank As Integer = objDataAdapter1.Fill(Dta2)

            ' Status aktualisieren
            If intAnzRecordsetDatenBank = 0 Then
                ' The status text uses singular or plural wording: 0 gives "Keine Einträge
                ' gefunden", 1 gives "1 Eintrag gefunden" and 5 gives "5 Einträge gefunden".
                Me.ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intAnzRecordsetDatenBank > 1 Then
                Me.ToolStripStatusLabel2.Text = CStr(intAnzRecordsetDatenBank) + " Einträge gefunden"
            Else
                Me.ToolStripStatusLabel2.Text = CStr(intAnzRecordsetDatenBank) + " Eintrag gefunden"
            End If


            ' Column captions, widths and visibility are applied after the rows are loaded.
            objConnection.Close()

            'Format the DataGridPendenzen Column Header Text, Width and Visibility
            FormatDataGridPendenzenListe()

            Finally
                ' Runs on success and on failure, so the connection is always disposed.
                objConnection.Dispose()
            End Try

        ElseIf myDatabase = "Pervasive" Then

        End If

        ' Reached only after a normal return from the database branch.
        Cursor.Current = Cursors.Default

    End Sub

End Class
