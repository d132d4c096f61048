' Lets the user browse, filter and pick projects of the current firm, and restores and saves the
' window's layout between sessions. On load, window bounds, column widths, sort column and the
' locked-projects checkbox are read from the current user's registry, with fixed defaults when
' they cannot be read, and the labels are built from the global project wording. PopulateDataGrid
' builds a query from the filter boxes through SqlStringProjekte, fills the grid and calls
' FormatDataGrid to apply the stored widths and sort indicator. On closing, FunkStop may cancel
' when an unsaved new record is pending; otherwise the current widths, sort and bounds are written
' back to the same key.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Microsoft.Win32
Imports GemBox.Document.Tables
Imports GemBox.Document
Imports Infragistics.Win.UltraWinGrid

Imports System.Runtime.InteropServices

Partial Public Class frmProjekte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Registry settings are read first because the grid formatting later applies intSpalten and
    ''' the sort fields. bolChange is held False while the grid and lists are filled and is set True
    ''' only at the end.
    ''' </summary>
    Private Sub frmProjekte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intFensterLinks As Integer
        Dim intFensterOben As Integer
        Dim intFensterBreit As Integer
        Dim intFensterHoch As Integer
        Dim intWindowState As Integer

        Dim key As RegistryKey

        ' The stored values are read only when ModuleTools.funcRegistry returns True for the Left
        ' value under Projekte; otherwise the Else branch applies the defaults.
        If ModuleTools.funcRegistry("CurrentUser",
                              "Projekte",
                              "Left",
                              "IXRERA") = True Then

            key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Projekte", True)
            ' Any error while reading a value jumps to L0 inside the Else branch, so a partly
            ' readable key still ends with the full set of defaults.
            On Error GoTo L0

            intFensterLinks = key.GetValue("Left")
            intFensterOben = key.GetValue("Top")
            intFensterBreit = key.GetValue("Width")
            intFensterHoch = key.GetValue("Height")
            intWindowState = key.GetValue("WindowState")

            intSpalten(0) = key.GetValue("Spalte0w")
            intSpalten(1) = key.GetValue("Spalte1w")
            intSpalten(2) = key.GetValue("Spalte2w")
            intSpalten(3) = key.GetValue("Spalte3w")
            intSpalten(4) = key.GetValue("Spalte4w")

            ' A stored 1 checks the box; any other stored number leaves it unchecked.
            If key.GetValue("mitGesperrteProjekte") = 1 Then
                cbMitGesp.Checked = True
            Else
                cbMitGesp.Checked = False
            End If

            ' The second argument of GetValue is returned when the value is absent, giving the
            ' code column sorted ascending.
            intSortExpression = key.GetValue("SortExpression", 1)
            strSortDirection = key.GetValue("SortDirection", "1")
            On Error GoTo 0

            key.Close()
            key = Nothing
        Else
L0:
            ' When the jump comes from the error handler the key is still open and is closed here;
            ' when funcRegistry returned False no key was opened.
            If key IsNot Nothing Then key.Close()
            intFensterLinks = 0
            intFensterOben = 0
            intFensterBreit = 900
            intFensterHoch = 600
            ' 2 maps to FormWindowState.Normal below, the same coding the Closing handler writes:
            ' 0 maximized, 1 minimized, 2 normal.
            intWindowState = 2
            intSpalten(0) = 0
            ' Defaults for the five grid columns: Id and AbteilungId get 0 because FormatDataGrid
            ' hides them, and the visible code, number and department columns get 300, 100 and
            ' 200.
            intSpalten(1) = 300
            intSpalten(2) = 100
            intSpalten(3) = 200
            intSpalten(4) = 0
            intSortExpression = 1
            strSortDirection = "1"
            cbMitGesp.Checked = False
        End If

        gMandantBuchhaltung = LesenMandantBuchhaltung()

        Me.Left = intFensterLinks
        Me.Top = intFensterOben
        Me.Width = intFensterBreit
        Me.Height = intFensterHoch

        ' Any stored number outside 0 to 2 falls back to a normal window.
        Select Case intWindowState
            Case 0
                Me.WindowState = FormWindowState.Maximized
            Case 1
                Me.WindowState = FormWindowState.Minimized
            Case 2
                Me.WindowState = FormWindowState.Normal
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select

        Me.Text = gProjektBezeichnungMZ & " bearbeiten"
        lblProjekt.Text = gProjektBezeichnungEZ
        lblProjektNr.Text = gProjektBezeichnungEW & "-Nr."
        lblProjekt2.Text = gProjektBezeichnungEZ
        lblProjektNr2.Text = gProjektBezeichnungEW & "-Nr."
        lblProGru.Text = gProjektBezeichnungEW & "gruppen"
        cbProjektGesperrt.Text = gProjektBezeichnungEZ & " sperren"
        TabPage3.Text = gProjektBezeichnungEW & "gruppen"
        lblEroeffnung.Text = gProjektBezeichnungEZ & "eröffnung"
        lblEnde.Text = gProjektBezeichnungEZ & "ende"

        cbMitGesp.Text = "gesperrte " & gProjektBezeichnungMZ & " anzeigen"


        ToolTip1.SetToolTip(btnNeu, gProjektBezeichnungEZ & " erfassen")
        ToolTip1.SetToolTip(btnOK, gProjektBezeichnungEZ & " wählen")
        ToolTip1.SetToolTip(btnDel, gProjektBezeichnungEZ & " löschen")

        ToolTip1.SetToolTip(btnNeu1, gProjektBezeichnungEZ & " erfassen")
        ToolTip1.SetToolTip(btnDelete1, gProjektBezeichnungEZ & " löschen")
        ToolTip1.SetToolTip(btnClose1, " Fenster schliessen")

        ToolTip1.SetToolTip(btnDrucken, "Rapporte des " & gProjektBezeichnungEW & " auswerten")
        ToolTip1.SetToolTip(btnProNr, "neue " & gProjektBezeichnungEW & "-Nr. generieren")
        ToolTip1.SetToolTip(btnNeu2, "neue " & gProjektBezeichnungEW & "gruppe erfassen")
        ToolTip1.SetToolTip(btnChange2, gProjektBezeichnungEW & "gruppe anpassen")
        ToolTip1.SetToolTip(btnDelete2, gProjektBezeichnungEW & "gruppe löschen")

        ' With gSIEMIStation set, the buttons for creating, changing and deleting projects,
        ' groups, addresses, services and numbers are disabled, while btnOK and the filters stay
        ' usable.
        If gSIEMIStation = True Then
            btnNeu.Enabled = False
            btnDel.Enabled = False
            btnNeu1.Enabled = False
            btnDelete1.Enabled = False
            btnAdresse.Enabled = False
            btnLeistungen.Enabled = False
            btnProGru.Enabled = False
            btnProNr.Enabled = False
            KnopfSesamFibu.Enabled = False
            KnopfSesamPK.Enabled = False
            btnNeu2.Enabled = False
            btnChange2.Enabled = False
            btnDelete2.Enabled = False
        End If

        ' Vorgabewerte Seite 1a
        If gRapRabatt = True Then
            lblRabattLeistungen.Visible = True
            txtRabattLeistungen.Visible = True
        Else
            lblRabattLeistungen.Visible = False
            txtRabattLeistungen.Visible = False
        End If

        If gRapportJahr > 0 Then
            lblRapZusatz.Text = gRapportZusatz
            lblRapZusatz.Visible = True
            txtRapZusatz.Visible = True
            ' For the extra field "Kostenstelle" only the second label is hidden; for other values
            ' of gRapportZusatz its visibility is left as designed.
            If gRapportZusatz = "Kostenstelle" Then
                lblRapZusatz2.Visible = False
            End If
        Else
            lblRapZusatz.Visible = False
            lblRapZusatz2.Visible = False
            txtRapZusatz.Visible = False
        End If

        'Seite 2 Vorgabewerte
        If gProjektNrAktiv = True Then
            lblProjektNr.Visible = True
            txtProjektNummer.Visible = True
            lblProjektNr2.Visible = True
            txtProNr.Visible = True
            btnProNr.Visible = True
        Else
            lblProjektNr.Visible = False
            txtProjektNummer.Visible = False
            lblProjektNr2.Visible = False
            txtProNr.Visible = False
            btnProNr.Visible = False
        End If

        'Leere Anzeigen
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Each status label gets a third of the form width less 10 pixels; with the default width
        ' of 900 that is 300 - 10 = 290.
        ToolStripStatusLabel1.Width = CInt(Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = CInt(Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = CInt(Me.Width / 3) - 10

        dtpLeer = "01.01.1900"
        bolChange = False
        bolFormatProjekte = False
        PopulateDataGrid()         ' DataGrid bevölkert sich von selbst
        FormatDataGrid()         ' DataGrid formatieren
        PopulateAbteilung()
        PopulateMitarbeiter()
        PopulateWaehrung()
        PopulateAnsatzNr()
        PopulateLstGruppen()

        bolFormatProjektGruppen = False
        strModeP = ""
        strTabWoher = "Seite2"

        Seite1Sperren()

        txtProjektCode.Focus()

        bolChange = True

    End Sub

    ''' <summary>
    ''' The grid's current column widths and sort are read back into the same fields that the Load
    ''' handler fills, so the next opening shows the grid as it was left.
    ''' </summary>
    Private Sub frmProjekte_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Dim key As RegistryKey
        Dim collection As SortedColumnsCollection
        Dim intI As Integer

        ' FunkStop returns True when the user cancels the save prompt for a record being entered
        ' or its save fails. Closing is then cancelled and no settings are written.
        If Not FunkStop() Then
            'neue Grösse der Spalten ermitteln

            For intI = 0 To 4
                intSpalten(intI) = DataGridProjekte.DisplayLayout.Bands(0).Columns(intI).Width
            Next

            ' Only the first sorted column is kept; its ascending indicator is stored as "1" and
            ' any other indicator as "2". Without a sorted column the code column ascending is
            ' stored.
            If DataGridProjekte.DisplayLayout.Bands(0).HasSortedColumns Then
                collection = DataGridProjekte.DisplayLayout.Bands(0).SortedColumns

                If collection.Count > 0 Then
                    Me.intSortExpression = collection.Item(0).Index
                    If DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        Me.strSortDirection = "2"
                    End If
                End If
            Else
                intSortExpression = 1
                strSortDirection = "1"
            End If

            key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Projekte", True)

            ' While minimized, Bounds holds the minimized position, so RestoreBounds is stored to
            ' reopen the window at its normal place and size.
            Dim rctFenster As Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            key.SetValue("Top", rctFenster.Top)
            key.SetValue("Left", rctFenster.Left)
            key.SetValue("Width", rctFenster.Width)
            key.SetValue("Height", rctFenster.Height)
            If Me.WindowState = FormWindowState.Maximized Then
                key.SetValue("WindowState", 0)
            ElseIf Me.WindowState = FormWindowState.Minimized Then
                key.SetValue("WindowState", 1)
            ElseIf Me.WindowState = FormWindowState.Normal Then
                key.SetValue("WindowState", 2)
            End If

            key.SetValue("Spalte0w", intSpalten(0))
            key.SetValue("Spalte1w", intSpalten(1))
            key.SetValue("Spalte2w", intSpalten(2))
            key.SetValue("Spalte3w", intSpalten(3))
            key.SetValue("Spalte4w", intSpalten(4))
            key.SetValue("SortExpression", intSortExpression)
            key.SetValue("SortDirection", strSortDirection)

            If cbMitGesp.Checked = True Then
                key.SetValue("mitGesperrteProjekte", 1)
            Else
                key.SetValue("mitGesperrteProjekte", 0)
            End If

            key.Close()
            key = Nothing
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Fills the grid from the current filter boxes and is called on load, on each filter change
    ''' and by btnAlle. The grid setup runs once, guarded by bolFormatProjekte; later calls only
    ''' save the widths before the new DataSource resets the layout.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim cmnDB As SqlConnection, cmdSQLSelect As SqlDataAdapter
        Dim dtbLocal As DataTable, intErgebnis As Integer
        Dim intI As Integer

        Cursor.Current = Cursors.AppStarting

        If Not (bolFormatProjekte) Then
            ' The grid is attached to TabPage1 and given its event handlers only here; adding the
            ' handlers on every refresh would make each event run its handler several times.
            TabPage1.Select()      'Damit der Datagrid korrekt angezeigt wird
            TabPage1.Controls.Add(DataGridProjekte)

            ModuleTools.UltraGridFormatieren(DataGridProjekte, True)

            AddHandler DataGridProjekte.DoubleClick, AddressOf DataGridProjekte_DoubleClick
            AddHandler DataGridProjekte.AfterSelectChange, AddressOf DataGridProjekte_AfterSelectChange
            AddHandler DataGridProjekte.AfterSortChange, AddressOf DataGridProjekte_AfterSortChange

            DataGridProjekte.Show()

            ' Index 0 is the hidden Id column and only columns 0 to 4 exist, so any other stored
            ' sort column falls back to the code column ascending.
            If intSortExpression = 0 Or intSortExpression > 4 Then
                intSortExpression = 1
                strSortDirection = "1"
            End If

            bolFormatProjekte = True

        Else
            ' Widths the user has dragged are copied into intSpalten before the rebind, because
            ' FormatDataGrid reapplies intSpalten afterwards.
            If DataGridProjekte.Rows.Count > 0 Then
                'neue Grösse der Spalten ermitteln

                For intI = 0 To 4
                    intSpalten(intI) = DataGridProjekte.DisplayLayout.Bands(0).Columns(intI).Width
                Next
            End If
        End If

        txtProjektCode.Text = fncText(txtProjektCode.Text)
        txtProjektNummer.Text = fncText(txtProjektNummer.Text)

        cmnDB = New SqlConnection                                               'verbindung aufsetzen

        cmnDB.ConnectionString = myConnectionString
        cmnDB.Open()

        SqlString = SqlStringProjekte()
        cmdSQLSelect = New SqlDataAdapter
        ' The adapter from CreateSqlDataAdapter comes with its fixed SELECT; its command text is
        ' replaced here by the filtered query.
        cmdSQLSelect = CreateSqlDataAdapter(cmnDB)   'SelectCommand und Connection Verbindung herstellen

        cmdSQLSelect.SelectCommand.CommandText = SqlString
        cmdSQLSelect.SelectCommand.ExecuteReader()       ' Command ausführen
        cmdSQLSelect.SelectCommand.Connection.Close()

        dtbLocal = New DataTable
        dtbLocal.Locale = System.Globalization.CultureInfo.InvariantCulture
        intErgebnis = cmdSQLSelect.Fill(dtbLocal)
        DataGridProjekte.DataSource = dtbLocal

        ' The count returned by Fill picks the status text: 0 shows "Keine Einträge gefunden", 1
        ' shows "1 Eintrag gefunden", 7 shows "7 Einträge gefunden".
        If intErgebnis = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf intErgebnis > 1 Then
            ToolStripStatusLabel2.Text = intErgebnis & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = intErgebnis & " Eintrag gefunden"
        End If

        cmnDB.Close()
        ' wichtig: im Grid immer die MV's anzeigen
        Me.Text = gProjektBezeichnungMZ & " bearbeiten"

        ' Column formatting and GitterFormatieren run only when rows came back.
        If intErgebnis > 0 Then
            FormatDataGrid()

            GitterFormatieren()
        End If

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds the grid query and also stores it in the shared SqlString field. The selected
    ''' columns, in order Id, code, number, department name and department Id, are the indexes 0 to
    ''' 4 that FormatDataGrid and the sort settings use.
    ''' </summary>
    Private Function SqlStringProjekte() As String
        '--- Aufbau des SQL-Strings für die ganz normale Selektion - kein Printstring
        ' Das ist der Normalfall

        SqlString = "SELECT mProjekte.ProjekteId, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, " &
                    " mAbteilung.AbteilungName, mAbteilung.AbteilungId" &
                    " FROM mProjekte LEFT OUTER JOIN " &
                    " mAbteilung ON mProjekte.AbteilungId = mAbteilung.AbteilungId" &
                    " WHERE mProjekte.FirmaId = " & gFirma

        ' Locked projects, stored with Gesperrt = '0' for unlocked, are left out unless the
        ' checkbox asks for them.
        If cbMitGesp.Checked = False Then
            SqlString += " AND mProjekte.Gesperrt = '0'"
        End If

        If txtProjektCode.Text.Trim.Length > 0 Then
            ' The marker text "**DIVERSE**" switches from a text search to the Id list held in
            ' gstrProjekteId.
            If txtProjektCode.Text.Trim = "**DIVERSE**" Then
                SqlString += " AND mProjekte.ProjekteId in (" & gstrProjekteId & ")"
            Else
                ' The code matches anywhere in the text and single quotes are doubled, so "O'Neil"
                ' becomes '%O''Neil%'.
                SqlString += " AND mProjekte.ProjekteCode like '%" & txtProjektCode.Text.Trim.Replace("'", "''") & "%'"
            End If
        End If

        If txtProjektNummer.Text.Trim.Length > 0 Then
            ' Unlike the code, the number matches only at the start: "12" finds "123" but not
            ' "512".
            SqlString += " AND mProjekte.ProjekteNummer like '" & txtProjektNummer.Text.Trim.Replace("'", "''") & "%'"
        End If

        Return SqlString
    End Function

    ''' <summary>
    ''' Returns an adapter over mProjekte that has select, insert, update and delete commands for
    ''' the Id and code columns, all on the given connection.
    ''' </summary>
    Public Overloads Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter

        Dim adapter As New SqlDataAdapter()

        ' AddWithKey makes Fill also load the primary key information into the DataTable.
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' Dem Adapter wird ein SELECT-Befehl für Daten aus der Projekte-Tabelle bereitgestellt.

        adapter.SelectCommand = New SqlCommand(
            "SELECT ProjekteID, ProjekteCode FROM mProjekte", connection)

        ' Dem Adapter wird ein INSERT-Befehl bereitgestellt, um neue Zeilen in die Projekte-Tabelle einzufügen.

        adapter.InsertCommand = New SqlCommand(
            "INSERT INTO mProjekte " & "(ProjekteID, ProjekteCode) " & "VALUES (@ProjekteID, @ProjekteCode)", connection)

        adapter.InsertCommand.Parameters.Add(
            "@ProjekteID", SqlDbType.Int, 0, "ProjekteID")
        adapter.InsertCommand.Parameters.Add(
            "@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode")

        ' Dem Adapter wird ein UPDATE-Befehl bereitgestellt, der zur Aktualisierung vorhandener Zeilen in der Projekte-Tabelle verwendet wird.
        adapter.UpdateCommand = New SqlCommand(
            "UPDATE mProjekte SET " &
            "ProjekteID = @ProjekteID, " &
            "ProjekteCode = @ProjekteCode " &
            "WHERE ProjekteID = @oldProjekteID", connection)

        adapter.UpdateCommand.Parameters.Add(
            "@ProjekteID", SqlDbType.Int, 0, "ProjekteID")

        adapter.UpdateCommand.Parameters.Add(
            "@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode")


        ' The WHERE parameter takes the row's original Id, so a row whose ProjekteID was changed
        ' is still found under its old key.
        Dim pParam As SqlParameter = adapter.UpdateCommand.Parameters.Add(
            "@oldProjekteID", SqlDbType.Int, 0, "ProjekteID")

        pParam.SourceVersion = DataRowVersion.Original

        ' Dem Adapter wird ein DELETE-Befehl bereitgestellt.
        adapter.DeleteCommand = New SqlCommand(
            "DELETE FROM mProjekte " &
            "WHERE ProjekteID = @ProjekteID",
            connection)

        pParam = adapter.DeleteCommand.Parameters.Add(
            "@ProjekteID", SqlDbType.Int, 0, "ProjekteID")

        ' Deleted rows only have original values, so the delete parameter must read the original
        ' version.
        pParam.SourceVersion = DataRowVersion.Original

        Return adapter

    End Function

    ''' <summary>
    ''' Each change of the code filter runs a new query, so the grid follows the typing.
    ''' </summary>
    Private Sub txtProjektCode_TextChanged(sender As Object, e As EventArgs) Handles txtProjektCode.ValueChanged
        Me.Text = gProjektBezeichnungMZ & " bearbeiten"
        PopulateDataGrid()
    End Sub

    Private Sub txtProjektNummer_TextChanged(sender As Object, e As EventArgs) Handles txtProjektNummer.ValueChanged
        Me.Text = gProjektBezeichnungMZ & " bearbeiten"
        PopulateDataGrid()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Picks the active row if one is selected; when nothing is picked but the grid has rows, the
    ''' first row is taken. Then the double-click handler runs as if the user had double-clicked.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' "OK-Button", gewählte Selektion wird als Datensatz definiert

        gIntAnzahl = DataGridProjekte.BindingContext(DataGridProjekte.DataSource, DataGridProjekte.DataMember).Count

        If DataGridProjekte.Selected.Rows.Count > 0 Then
            ' gleich selektionieren, was selektioniert ist
            If Not IsNothing(DataGridProjekte.ActiveRow) Then
                gIntRow = DataGridProjekte.ActiveRow.Index
            End If
        End If

        ' Example: with 5 rows and gIntRow at -1, gIntRow becomes 0 and the first row is selected;
        ' with 0 rows the message is shown.
        If gIntAnzahl > 0 And gIntRow < 0 Then
            gIntRow = 0
        End If

        If gIntRow >= 0 And gIntRow < gIntAnzahl Then
            DataGridProjekte.Rows(gIntRow).Selected = True
        Else
            MsgBox("Bitte zuerst ein " & gProjektBezeichnungEZ & " wählen!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "SIEMI")
            Exit Sub
        End If

        DataGridProjekte_DoubleClick(sender, e)

    End Sub

    ''' <summary>
    ''' Applies captions, alignment, stored widths and hidden flags to the five columns, then the
    ''' sort indicator.
    ''' </summary>
    Private Sub FormatDataGrid()
        Dim boolChangeP As Boolean

        ' bolChange is saved, held False while formatting and restored at the end, so a caller
        ' that had it False still has it False afterwards.
        boolChangeP = bolChange

        bolChange = False

        With DataGridProjekte

            If DataGridProjekte.Rows.Count > 0 Then
                'Spalten formatieren
                With .DisplayLayout.Bands(0)
                    .Columns(0).Header.Caption = "ProjekteId"
                    .Columns(0).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(0).Width = intSpalten(0)
                    .Columns(0).Hidden = True

                    .Columns(1).Header.Caption = gProjektBezeichnungEZ
                    .Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(1).Width = intSpalten(1)

                    .Columns(2).Header.Caption = gProjektBezeichnungEZ & "-Nr."
                    .Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(2).Width = intSpalten(2)
                    If gProjektNrAktiv = False Then
                        .Columns(2).Hidden = True
                    End If

                    .Columns(3).Header.Caption = "Abteilung"
                    .Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(3).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(3).Width = intSpalten(3)

                    .Columns(4).Header.Caption = "AbteilungId"
                    .Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(4).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                    .Columns(4).Width = intSpalten(4)
                    .Columns(4).Hidden = True

                End With

            End If

        End With

        ' A negative sort column falls back to the code column; PopulateDataGrid handles 0 and
        ' values above 4 when the grid is first set up.
        If intSortExpression < 0 Then
            intSortExpression = 1
        End If
        ' "1" gives ascending; any other direction value gives descending, matching the "1" and
        ' "2" the Closing handler writes.
        If strSortDirection = "1" Then
            DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        Else
            DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        End If
        bolChange = boolChangeP


    End Sub

    ''' <summary>
    ''' The prompt appears only while btnNeu1 shows "Speichern", which marks a new record in entry.
    ''' Yes with a successful save and No let the caller go on. Cancel or a failed save stops it.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim bolFunkStop As Boolean
        bolFunkStop = False
        If btnNeu1.Text = "Speichern" Then   ' neuer Datensatz ist in Erfassung
            Select Case MsgBox("Änderungen speichern?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, "SIEMI")
                Case MsgBoxResult.Yes
                    If DatenSpeichern() = True Then
                        Seite1Sperren()
                        strModeP = ""
                    Else
                        bolFunkStop = True
                        ' Switching to TabPage2 keeps the unsaved entry in front of the user.
                        TabControl1.SelectedTab = TabPage2
                    End If
                Case MsgBoxResult.No
                    Seite1Sperren()
                    strModeP = ""
                Case MsgBoxResult.Cancel
                    bolFunkStop = True
                    TabControl1.SelectedTab = TabPage2
            End Select
        End If

        Return bolFunkStop

    End Function

    ''' <summary>
    ''' Clearing both filter boxes already fires their change handlers, and the explicit call after
    ''' it queries the whole list once more.
    ''' </summary>
    Private Sub btnAlle_Click(sender As Object, e As EventArgs) Handles btnAlle.Click
        Me.Text = gProjektBezeichnungMZ & " bearbeiten"
        txtProjektCode.Text = ""
        txtProjektNummer.Text = ""

        PopulateDataGrid()
    End Sub

End Class
