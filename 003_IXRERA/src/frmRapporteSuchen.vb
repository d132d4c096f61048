' Runs a search form over report entries. On load it restores window bounds, grid column widths
' and sort order from the current user's registry key, fills the employee, project and
' service-code filter lists, and builds an empty, formatted grid. PopulateDataGrid adds the filter
' controls as conditions to the base query from SqlStringDataGrid, binds the result and reapplies
' the saved layout through FormatDataGrid. Double-click edits the entry under the cursor, and
' btnWahl hands the selected entry back to the caller through public fields. The layout is written
' back to the registry on closing.
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports System.Math

Public Class frmRapporteSuchen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results for the caller, set by AfterSelectChange and btnWahl from grid cells 0 (id), 4
    ''' (short code) and 16 (report number).
    ''' </summary>
    Public strKurzzeichen, strRapNr As String
    Public intRapNr As Integer
    ''' <summary>
    ''' Widths of grid columns 0–17, in the column order of the SqlStringDataGrid query; loaded from
    ''' and saved to the registry and reapplied by FormatDataGrid after each rebind.
    ''' </summary>
    Dim intSpalten(18) As Integer
    Dim SqlConnection As New System.Data.SqlClient.SqlConnection()
    ''' <summary>
    ''' Index of the grid column the result is sorted by; FormatDataGrid uses it to put the sort
    ''' indicator back after each rebind.
    ''' </summary>
    Dim intSortExpression As Int16
    ''' <summary>
    ''' Sort direction code: "1" is ascending, any other value ("2", or "DESC" set on the first grid
    ''' build) gives descending in FormatDataGrid.
    ''' </summary>
    Dim strSortDirection As String
    Dim SqlString As String
    Dim intRapportId As Integer
    Dim intCol As Integer
    ''' <summary>
    ''' While False, handlers that react to the filter controls skip their work, and
    ''' PopulateDataGrid adds a condition that matches no row; True once loading is done.
    ''' </summary>
    Dim bolChange As Boolean = False
    ''' <summary>
    ''' Tab index of the field last left or clicked; the mouse-click handlers use it to act only on
    ''' the first click after focus moves into a field, and -1 resets it.
    ''' </summary>
    Dim intLastField As Integer = 0
    ''' <summary>
    ''' Set to "keine" while ZeileMarkieren selects a row, so AfterSelectChange leaves the public
    ''' result fields unchanged.
    ''' </summary>
    Dim strAktion As String = ""
    Dim DataGridRapport As New Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' False until PopulateDataGrid has built the grid once, which makes sure the grid is added to
    ''' the panel and its event handlers are attached only once.
    ''' </summary>
    Dim bolFormatDataGrid As Boolean = False

    ''' <summary>
    ''' Window state 0 means maximized and anything else normal, so the default of 2 opens a normal
    ''' 800x600 window at the top left.
    ''' </summary>
    Private Sub frmRapporteSuchen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim intLeft, intTop, intWidth, intHeight, intWindowState As Integer

        ' On Error GoTo jumps into the Else branch if any registry read fails, so one failed value
        ' resets all window and column settings to the defaults below, not just the one that
        ' failed.
        If funcRegistry("CurrentUser", "RapporteSuchen", "Left", "IXRERA") = True Then
            Dim regKey As RegistryKey =
            Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapporteSuchen", True)
            On Error GoTo weiter
            intLeft = regKey.GetValue("Left")
            intTop = regKey.GetValue("Top")
            intWidth = regKey.GetValue("Width")
            intHeight = regKey.GetValue("Height")
            intWindowState = regKey.GetValue("WindowState")
            intSpalten(0) = regKey.GetValue("Spalte0w")
            intSpalten(1) = regKey.GetValue("Spalte1w")
            intSpalten(2) = regKey.GetValue("Spalte2w")
            intSpalten(3) = regKey.GetValue("Spalte3w")
            intSpalten(4) = regKey.GetValue("Spalte4w")
            intSpalten(5) = regKey.GetValue("Spalte5w")
            intSpalten(6) = regKey.GetValue("Spalte6w")
            intSpalten(7) = regKey.GetValue("Spalte7w")
            intSpalten(8) = regKey.GetValue("Spalte8w")
            intSpalten(9) = regKey.GetValue("Spalte9w")
            intSpalten(10) = regKey.GetValue("Spalte10w")
            intSpalten(11) = regKey.GetValue("Spalte11w")
            intSpalten(12) = regKey.GetValue("Spalte12w")
            intSpalten(13) = regKey.GetValue("Spalte13w")
            intSpalten(14) = regKey.GetValue("Spalte14w")
            intSpalten(15) = regKey.GetValue("Spalte15w")
            intSpalten(16) = regKey.GetValue("Spalte16w")
            intSpalten(17) = regKey.GetValue("Spalte17w")
            ' Sort settings have their own fallbacks (column 0, direction "2"), so a key written
            ' before these values existed still loads.
            intSortExpression = regKey.GetValue("SortExpression", 0)
            strSortDirection = regKey.GetValue("SortDirection", "2")

            regKey.Close()
            regKey = Nothing
        Else

' Default widths for the 18 grid columns, in the same order as the columns of the
' SqlStringDataGrid query.
weiter:
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            gxRapporteBearbeiten = 0
            gyRapporteBearbeiten = 0
            intWindowState = 2
            intSpalten(0) = 70 'Leistungen Id.-Nr.
            intSpalten(1) = 75 'Datum
            intSpalten(2) = 200 'ProjekteCode
            intSpalten(3) = 100 'ProjekteNummer
            intSpalten(4) = 50 'Kurzzeichen
            intSpalten(5) = 50 'LeistungenCode
            intSpalten(6) = 200 'Bezeichnung
            intSpalten(7) = 35 'KST
            intSpalten(8) = 50 'Einheit
            intSpalten(9) = 50 'Anzahl
            intSpalten(10) = 50 'Honorar
            intSpalten(11) = 20 'FakturenNummer
            intSpalten(12) = 5 'Zeit in
            intSpalten(13) = 5 'Zeit out
            intSpalten(14) = 70 'Faktor
            intSpalten(15) = 200 'Kommentar
            intSpalten(16) = 50 'RapportNummer
            intSpalten(17) = 50 'abgegeben
        End If


        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        If intWindowState = 0 Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
        End If

        Select Case gStatus
            Case Else
        End Select
        lblProjekt.Text = gProjektBezeichnungEZ
        lblProjektNr.Text = gProjektBezeichnungEW & "-Nr."
        ToolTip1.SetToolTip(btnProSuchen, gProjektBezeichnungEZ & " suchen")

        ' With project numbers turned off, the number combo is hidden and moved to the end of the
        ' tab order, and the search button takes its place.
        If gProjektNrAktiv Then
            cmbProjekteNummer.TabIndex = 5
            lblProjektNr.Visible = True
            cmbProjekteNummer.Visible = True
            lblProjektNr.ForeColor = System.Drawing.Color.Blue
        Else
            cmbProjekteNummer.TabIndex = 105
            lblProjektNr.Visible = False
            cmbProjekteNummer.Visible = False
            lblProjekt.ForeColor = System.Drawing.Color.Blue
            btnProSuchen.Left = lblProjektNr.Left
        End If

        ' A report year of 0 hides the year filter; otherwise the label shows gRapportZusatz,
        ' which FormatDataGrid also uses as the header of column 7.
        If gRapportJahr = 0 Then
            txtRapJahr.Visible = False
            lblRapJahr.Visible = False
        Else
            lblRapJahr.Text = gRapportZusatz
        End If

        ' The lists are filled with bolChange False, so selection events raised while filling do
        ' not sync the combos or reload the grid.
        bolChange = False

        PopulateMitarbeiter()

        PopulateProjekte()

        PopulateLeistungen()

        ' Builds the grid while bolChange is still False, so the query gets "RapporteId = 0" on
        ' top of "RapporteId > 0" and returns no rows; this still creates and formats the columns,
        ' so the first search finds a ready layout.
        bolFormatDataGrid = False

        PopulateDataGrid()
        bolChange = True
        DialogResult = DialogResult.None
        ' Clearing both date pickers means PopulateDataGrid adds no date condition until the user
        ' enters a date.
        dtpVonDat.Value = Nothing
        dtpBisDat.Value = Nothing
        dtpVonDat.Focus()

    End Sub

    Private Sub frmRapporteSuchen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Reading the grid layout can throw, for example when the grid has fewer than 18 columns;
        ' in that case only the window settings are saved and the stored column widths are kept.
        Dim bolSaveGridpositions As Boolean = True

        Try
            For intCol As Integer = 0 To 17
                intSpalten(intCol) = DataGridRapport.DisplayLayout.Bands(0).Columns(intCol).Width
            Next

            If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns Then
                Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = DataGridRapport.DisplayLayout.Bands(0).SortedColumns
                If scc.Count > 0 Then

                    intSortExpression = scc(0).Index
                    If DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator =
                        Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            Else
                intSortExpression = 0
                strSortDirection = "2"
            End If

        Catch ex As Exception
            bolSaveGridpositions = False

        End Try
        Dim regKey As RegistryKey =
        Registry.CurrentUser.OpenSubKey("Software\IXRERA\RapporteSuchen", True)

        ' When maximized, only the state is written, so the last normal bounds stay in the
        ' registry for the next time the window opens normally.
        If Me.WindowState = FormWindowState.Maximized Then
            regKey.SetValue("WindowState", 0)
        Else
            regKey.SetValue("WindowState", 2)
            regKey.SetValue("Top", Me.Top)
            regKey.SetValue("Left", Me.Left)
            regKey.SetValue("Width", Me.Width)
            regKey.SetValue("Height", Me.Height)
            ' Stores the position kept in gxRapporteBearbeiten/gyRapporteBearbeiten under
            ' LeftRB/TopRB; Load resets these globals to 0 when it falls back to defaults.
            regKey.SetValue("LeftRB", gxRapporteBearbeiten)
            regKey.SetValue("TopRB", gyRapporteBearbeiten)

        End If
        If bolSaveGridpositions Then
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
            regKey.SetValue("SortExpression", intSortExpression)
            regKey.SetValue("SortDirection", strSortDirection)
        End If
        regKey.Close()
        regKey = Nothing

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Abort
        Me.Close()
    End Sub
    ''' <summary>
    ''' Fills the employee short-code filter with active employees of the current company, sorted by
    ''' code. Item 0 is always an empty entry meaning "no filter", which is why PopulateDataGrid
    ''' filters only when SelectedIndex &gt; 0. With gEigeneDaten set, only the user's own code
    ''' (gKurzz) is added after the blank.
    ''' </summary>
    Private Sub PopulateMitarbeiter()

        If myDatabase = "MSSQL" Then

            Dim dtReader As SqlClient.SqlDataReader
            Dim myConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection()
            Dim myCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand

            ' gFirma is concatenated into the SQL text; the status filter keeps only employees
            ' with Status '0'.
            SqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = " & gFirma
            SqlString += " AND Status='0'"
            SqlString += " ORDER BY Kurzzeichen"

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = SqlString
                dtReader = myCommand.ExecuteReader

                cmbKurzzeichen.Items.Clear()
                cmbKurzzeichen.Items.Add("")
                While dtReader.Read()
                    If gEigeneDaten Then
                        If dtReader.GetString(0).Trim = gKurzz Then
                            cmbKurzzeichen.Items.Add(dtReader.GetString(0))
                        End If
                    Else
                        cmbKurzzeichen.Items.Add(dtReader.GetString(0))
                    End If
                End While
                dtReader.Close()
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            myConnection.Close()
            myConnection.Dispose()
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub
    ''' <summary>
    ''' Runs the search: it builds or refreshes the grid layout, appends one AND condition per
    ''' filled filter control to the base query, collects the values as SqlParameters where used,
    ''' fills a new DataTable and binds it. It then shows the row count in the status bar and calls
    ''' FormatDataGrid to restore captions, widths and sort.
    ''' </summary>
    Private Sub PopulateDataGrid()
        Dim intvon, intBis As Integer
        Dim sqlParameters As New List(Of SqlClient.SqlParameter)
        ' First call: put the grid into the panel, apply the shared formatting, and attach
        ' handlers once, since AddHandler on a later call would attach them again.
        If bolFormatDataGrid = False Then

            PanelSuche.Select()
            PanelSuche.Controls.Add(DataGridRapport)
            DataGridRapport.Width = Me.Width - 4
            DataGridRapport.Height = Me.Height - 4
            DataGridRapport.Location = New System.Drawing.Point(2, 2)

            UltraGridFormatieren(DataGridRapport, False)

            AddHandler DataGridRapport.DoubleClick, AddressOf DataGridRapport_DoubleClick
            AddHandler DataGridRapport.AfterSelectChange, AddressOf DataGridRapport_AfterSelectChange
            AddHandler DataGridRapport.AfterSortChange, AddressOf DataGridRapport_AfterSortChange

            DataGridRapport.Show()

            ' Without a saved sort column, the first grid build sorts by column 1 (the date) with
            ' direction "DESC", which FormatDataGrid treats as descending.
            If intSortExpression = 0 Then
                intSortExpression = 1
                strSortDirection = "DESC"
            End If
            bolFormatDataGrid = True
        Else

            ' Later calls: capture the current widths and sort from the grid before rebinding, so
            ' the user's changes since the last search survive the new DataSource.
            For intCol As Integer = 0 To 17
                intSpalten(intCol) = DataGridRapport.DisplayLayout.Bands(0).Columns(intCol).Width
            Next

            If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns Then
                Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = DataGridRapport.DisplayLayout.Bands(0).SortedColumns
                If scc.Count > 0 Then

                    intSortExpression = scc(0).Index
                    If DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator =
                        Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            Else
                intSortExpression = 0
                strSortDirection = "2"
            End If
        End If

        SqlString = SqlStringDataGrid()

        ' bolChange False only during Load; the extra condition matches nothing, which leaves the
        ' first grid empty.
        If bolChange = False Then
            SqlString = SqlString & " AND mRapporte.RapporteId = 0 "
        End If

        ' The date range can be closed, open-ended from below, or open-ended from above, depending
        ' on which pickers hold a valid date; each bound is inclusive.
        If IsDate(dtpVonDat.Value) And IsDate(dtpBisDat.Value) Then
            SqlString = SqlString & " AND (mRapporte.RapporteDatum >= @VonDat and mRapporte.RapporteDatum <= @BisDat) "
            sqlParameters.Add(New SqlClient.SqlParameter("@VonDat", CDate(dtpVonDat.Value)))
            sqlParameters.Add(New SqlClient.SqlParameter("@BisDat", CDate(dtpBisDat.Value)))
        ElseIf IsDate(dtpVonDat.Value) Then
            SqlString = SqlString & " AND (mRapporte.RapporteDatum >= @VonDat) "
            sqlParameters.Add(New SqlClient.SqlParameter("@VonDat", CDate(dtpVonDat.Value)))
        ElseIf IsDate(dtpBisDat.Value) Then
            SqlString = SqlString & " AND (mRapporte.RapporteDatum <= @BisDat) "
            sqlParameters.Add(New SqlClient.SqlParameter("@BisDat", CDate(dtpBisDat.Value)))
        End If
        ' The service-code range is read from the first 6 characters of each combo entry, which
        ' PopulateLeistungen builds as "code - text"; for example "400100 - ..." gives 400100. If
        ' either side is not numeric, no code condition is added.
        If IsNumeric(Microsoft.VisualBasic.Left(cmbVonLst.Text, 6)) And IsNumeric(Microsoft.VisualBasic.Left(cmbBisLst.Text, 6)) Then
            intvon = Microsoft.VisualBasic.Left(cmbVonLst.Text, 6)
            intBis = Microsoft.VisualBasic.Left(cmbBisLst.Text, 6)
            SqlString = SqlString & " AND (mLeistungen.LeistungenCode >= " & intvon & " AND mLeistungen.LeistungenCode<= " & intBis & ")"
        End If

        ' A report id above 0 restricts to that single entry; the id is concatenated, not passed
        ' as a parameter.
        If uneRapId.Value > 0 Then
            SqlString = SqlString & " AND mRapporte.RapporteId = " & uneRapId.Value
        End If

        If txtRapJahr.Text.Trim.Length > 0 Then
            SqlString = SqlString & " AND mRapporte.Jahr = @Jahr"
            sqlParameters.Add(New SqlClient.SqlParameter("@Jahr", txtRapJahr.Text.Trim))
        End If

        ' Any non-zero quantity, negative too, is matched exactly; 0 means no quantity filter.
        If Math.Abs(uneAnzahl.Value) > 0 Then
            SqlString = SqlString & " AND mRapporte.Anzahl = " & uneAnzahl.Value
        End If
        ' The comment text is wrapped in % so LIKE matches it anywhere in the comment.
        If txtKommentar.Text.Trim.Length > 0 Then
            SqlString = SqlString & " AND mRapporte.Kommentar like @Kommentar"
            sqlParameters.Add(New SqlClient.SqlParameter("@Kommentar", "%" & txtKommentar.Text.Trim & "%"))
        End If
        ' An explicit choice (index above the blank entry 0) wins; otherwise users limited to
        ' their own data are still filtered to gKurzz.
        If cmbKurzzeichen.SelectedIndex > 0 Then
            SqlString = SqlString & " AND mMitarbeiter.Kurzzeichen = @Kurzzeichen"
            sqlParameters.Add(New SqlClient.SqlParameter("@Kurzzeichen", cmbKurzzeichen.Text.Trim))
        ElseIf gEigeneDaten Then
            SqlString = SqlString & " AND mMitarbeiter.Kurzzeichen = @Kurzzeichen"
            sqlParameters.Add(New SqlClient.SqlParameter("@Kurzzeichen", gKurzz))
        End If
        ' Any selected project, including index 0, filters by its code text.
        If cmbProjekteCode.SelectedIndex >= 0 Then
            SqlString = SqlString & " AND mProjekte.ProjekteCode = @ProjekteCode"
            sqlParameters.Add(New SqlClient.SqlParameter("@ProjekteCode", cmbProjekteCode.Text.Trim))
        End If
        ' The radio buttons pick the billing type: 8 for the Aufgaben option, 9 for Budget, and
        ' below 3 for the default report view.
        If rbAufgaben.Checked Then
            SqlString = SqlString & " AND mRapporte.FakturenArt = 8 "
        ElseIf rbBudget.Checked Then
            SqlString = SqlString & " AND mRapporte.FakturenArt = 9 "
        Else
            SqlString = SqlString & " AND mRapporte.FakturenArt < 3 "
        End If
        If myDatabase = "MSSQL" Then

            Dim myConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection
            Dim myCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()
            Try
                ' The adapter from CreateSqlDataAdapter comes with a SelectCommand on this
                ' connection; only its text is replaced with the built query and the collected
                ' parameters are added.
                Dim SqlAdapter As New SqlClient.SqlDataAdapter
                SqlAdapter = CreateSqlDataAdapter(myConnection)
                SqlAdapter.SelectCommand.CommandText = SqlString
                SqlAdapter.SelectCommand.Parameters.AddRange(sqlParameters.ToArray())
                SqlAdapter.SelectCommand.ExecuteReader()

                SqlAdapter.SelectCommand.Connection.Close()

                Dim dtRapport As New DataTable

                ' Invariant culture for the result table keeps sorting and formatting of bound
                ' values independent of the user's locale settings.
                dtRapport.Locale = System.Globalization.CultureInfo.InvariantCulture
                ' Fill reopens the closed connection and closes it again when done.
                Dim intCount As Integer = SqlAdapter.Fill(dtRapport)
                DataGridRapport.DataSource = dtRapport

                ' Status text uses singular for exactly one row and plural for more, for example 3
                ' gives "3 Einträge gefunden".
                If intCount = 0 Then
                    StatusBarPanel2.Text = "Keine Einträge gefunden"
                ElseIf intCount > 1 Then
                    StatusBarPanel2.Text = intCount & " Einträge gefunden"
                Else
                    StatusBarPanel2.Text = intCount & " Eintrag gefunden"
                End If
                myConnection.Close()
                ' Rebinding replaces the grid's columns, so captions, widths, styles and sort have
                ' to be applied again after every fill.
                FormatDataGrid()
            Catch ex As Exception
                MsgBox("Fehler beim Öffnen der Suche " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                myConnection.Close()
            End Try

        ElseIf myDatabase = "Pervasive" Then

        End If
        DialogResult = DialogResult.None

    End Sub
    ''' <summary>
    ''' Returns the base query and also stores it in SqlString. The order of the 18 selected columns
    ''' defines the grid column indices 0–17 that intSpalten, FormatDataGrid and the row handlers
    ''' (cells 0, 4, 16) depend on. The WHERE clause ends in "RapporteId &gt; 0" so that callers can
    ''' always append " AND ..." conditions.
    ''' </summary>
    Private Function SqlStringDataGrid() As String

        ' Betrag depends on the service code. Below 400000 or from 900000 upward it is
        ' Anzahl*Faktor*Ansatz*ProAnzahl*(100-Rabatt)/100, for example 2*1*120*1*90/100 = 216.
        ' Codes 700000 and 700100 give Anzahl, 700200–700400 give -Anzahl, 800000–899999 give the
        ' negative product without AnsatzBetrag, and all other codes give that product as a
        ' positive value. The FakturenArt column shows the invoice number only for type '1',
        ' otherwise a blank.
        SqlString = "SELECT mRapporte.RapporteId, mRapporte.RapporteDatum, " &
               " mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mMitarbeiter.Kurzzeichen, " &
               " mLeistungen.LeistungenCode, mLeistungen.Bezeichnung, mRapporte.Jahr, mLeistungen.Einheit, mRapporte.Anzahl, " &
               " CASE WHEN (mLeistungen.LeistungenCode < 400000 OR mLeistungen.LeistungenCode >= 900000) Then mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.AnsatzBetrag*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 Else    CASE WHEN (mLeistungen.LeistungenCode = 700000 or mLeistungen.LeistungenCode = 700100) Then mRapporte.Anzahl Else    CASE WHEN (mLeistungen.LeistungenCode >= 700200 and mLeistungen.LeistungenCode <= 700400) Then mRapporte.Anzahl*(-1) Else    CASE WHEN (mLeistungen.LeistungenCode >= 800000 and mLeistungen.LeistungenCode < 900000) Then              " &
               " mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100*(-1) Else              " &
               " mRapporte.Anzahl*mRapporte.LeistungenFaktor*mRapporte.ProAnzahl*(100-mRapporte.Rabatt)/100 End End End  End as Betrag," &
               " CASE WHEN mRapporte.FakturenArt ='1' then mRapporte.FakturenNummer else ' ' END As FakturenArt, " &
               " mRapporte.ZeitIn, mRapporte.ZeitOut, mRapporte.LeistungenFaktor, " &
               " mRapporte.Kommentar, mRapporte.RapporteNummer, mRapporte.Visum1 " &
               " FROM mRapporte INNER JOIN mProjekte ON mRapporte.ProjekteId = mProjekte.ProjekteId INNER JOIN mMitarbeiter ON mRapporte.MitarbeiterId = mMitarbeiter.MitarbeiterId INNER JOIN mLeistungen ON mRapporte.LeistungenId = mLeistungen.LeistungenId Where " &
               " mRapporte.RapporteId > 0 "

        Return SqlString

    End Function
    ''' <summary>
    ''' Applies captions, alignment, editors and stored widths to the 18 bound columns by index,
    ''' hides columns according to settings, and then restores the sort indicator. It does nothing
    ''' when the grid has no columns.
    ''' </summary>
    Private Sub FormatDataGrid()

        With DataGridRapport
            If .DisplayLayout.Bands(0).Columns.Count > 0 Then
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "Rapport-ID"
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                .DisplayLayout.Bands(0).Columns(0).Hidden = False

                .DisplayLayout.Bands(0).Columns(1).Header.Caption = "Datum"
                .DisplayLayout.Bands(0).Columns(1).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Date
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)

                .DisplayLayout.Bands(0).Columns(2).Header.Caption = gProjektBezeichnungEZ
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(2).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)

                .DisplayLayout.Bands(0).Columns(3).Header.Caption = gProjektBezeichnungEW & "-Nr."
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(3).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)

                ' The project number column is hidden when project numbers are turned off, which
                ' matches the hidden combo in Load.
                If gProjektNrAktiv = False Then
                    .DisplayLayout.Bands(0).Columns(3).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Kurzz"
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(4).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)

                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Code"
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(5).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)

                .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Bezeichnung"
                .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(6).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(6).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(6).Width = intSpalten(6)

                ' Column 7 holds mRapporte.Jahr; its header follows gRapportZusatz, and for other
                ' values it is padded and cut to 5 characters, so "Abteilung" gives "Abtei".
                If gRapportZusatz = "Kostenstelle" Then
                    .DisplayLayout.Bands(0).Columns(7).Header.Caption = "KST"
                ElseIf gRapportZusatz = "Rapportjahr" Then
                    .DisplayLayout.Bands(0).Columns(7).Header.Caption = "Jahr"
                Else
                    .DisplayLayout.Bands(0).Columns(7).Header.Caption = Mid(gRapportZusatz & "     ", 1, 5)
                End If
                .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(7).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(7).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(7).Width = intSpalten(7)

                .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Einh."
                .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(8).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(8).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(8).Width = intSpalten(8)

                .DisplayLayout.Bands(0).Columns(9).Header.Caption = "Anzahl"
                .DisplayLayout.Bands(0).Columns(9).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(9).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(9).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                .DisplayLayout.Bands(0).Columns(9).Width = intSpalten(9)

                .DisplayLayout.Bands(0).Columns(10).Header.Caption = "Betrag"
                .DisplayLayout.Bands(0).Columns(10).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(10).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(10).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(10).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                .DisplayLayout.Bands(0).Columns(10).Width = intSpalten(10)

                ' The amount column is hidden for users with status 7 or higher.
                If gStatus >= 7 Then
                    .DisplayLayout.Bands(0).Columns(10).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Faktura-Nr."
                .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(11).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(11).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(11).Width = intSpalten(11)

                .DisplayLayout.Bands(0).Columns(12).Header.Caption = "Startzeit"
                .DisplayLayout.Bands(0).Columns(12).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(12).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(12).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(12).Width = intSpalten(12)

                .DisplayLayout.Bands(0).Columns(13).Header.Caption = "Endzeit"
                .DisplayLayout.Bands(0).Columns(13).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(13).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(13).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(13).Width = intSpalten(13)

                .DisplayLayout.Bands(0).Columns(14).Header.Caption = "Faktor"
                .DisplayLayout.Bands(0).Columns(14).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(14).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Right
                .DisplayLayout.Bands(0).Columns(14).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DoubleNonNegative
                .DisplayLayout.Bands(0).Columns(14).CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
                .DisplayLayout.Bands(0).Columns(14).Width = intSpalten(14)

                .DisplayLayout.Bands(0).Columns(15).Header.Caption = "Kommentar"
                .DisplayLayout.Bands(0).Columns(15).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(15).CellMultiLine = Infragistics.Win.DefaultableBoolean.True
                .DisplayLayout.Bands(0).Columns(15).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(15).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Top
                .DisplayLayout.Bands(0).Columns(15).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(15).Width = intSpalten(15)

                .DisplayLayout.Bands(0).Columns(16).Header.Caption = "Rap-Nr."
                .DisplayLayout.Bands(0).Columns(16).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(16).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(16).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
                .DisplayLayout.Bands(0).Columns(16).Width = intSpalten(16)

                .DisplayLayout.Bands(0).Columns(17).Header.Caption = "abgegeben"
                .DisplayLayout.Bands(0).Columns(17).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(17).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(17).Width = intSpalten(17)

                ' The "abgegeben" column (Visum1) is shown only when gVisum1 is set.
                If gVisum1 = False Then
                    .DisplayLayout.Bands(0).Columns(17).Hidden = True
                End If

                .Refresh()

                ' Sort again
                If intSortExpression < 0 Then
                    intSortExpression = 0
                End If

                ' Setting SortIndicator makes the grid sort by that column again; only "1" is
                ' ascending, so a stored "2" or the initial "DESC" both sort descending.
                If strSortDirection = "1" Then
                    .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
                Else
                    .DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
                End If

            End If

        End With

    End Sub
    ''' <summary>
    ''' Builds a data adapter whose select, insert, update and delete commands use the address table
    ''' with AdressenID and Suchschluessel. The update and delete key parameters read the row's
    ''' Original version, so a changed id still finds the stored row. AddWithKey makes Fill take key
    ''' information into the DataTable. In this form only the SelectCommand is used, with its text
    ''' replaced by PopulateDataGrid.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter

        Dim adapter As SqlDataAdapter = New SqlDataAdapter()

        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        adapter.SelectCommand = New SqlCommand("SELECT AdressenID, Suchschluessel " &
        "FROM mAdressen", connection)

        adapter.InsertCommand = New SqlCommand("INSERT INTO mAdressen " &
        "(AdressenID, Suchschluessel) " &
        "VALUES (@AdressenID, @Suchschluessel)", connection)

        adapter.UpdateCommand = New SqlCommand("UPDATE mAdressen SET " &
        "AdressenID = @AdressenID, " &
        "Suchschluessel = @Suchschluessel " &
        "WHERE AdressenID = @oldAdressenID", connection)

        adapter.DeleteCommand = New SqlCommand("DELETE FROM mAdressen " &
        "WHERE AdressenID = @AdressenID", connection)

        adapter.InsertCommand.Parameters.Add("@AdressenID",
            SqlDbType.Int, 0, "AdressenID")

        adapter.InsertCommand.Parameters.Add("@Suchschluessel",
            SqlDbType.VarChar, 50, "Suchschluessel")

        adapter.UpdateCommand.Parameters.Add("@AdressenID",
            SqlDbType.Int, 0, "AdressenID")
        adapter.UpdateCommand.Parameters.Add("@Suchschluessel",
            SqlDbType.VarChar, 50, "Suchschluessel")

        Dim parameter As SqlParameter = adapter.UpdateCommand.Parameters.Add(
            "@oldAdressenID", SqlDbType.Int, 0, "AdressenID")
        parameter.SourceVersion = DataRowVersion.Original

        parameter = adapter.DeleteCommand.Parameters.Add(
            "@AdressenID", SqlDbType.Int, 0, "AdressenID")
        parameter.SourceVersion = DataRowVersion.Original

        Return adapter

    End Function


    ''' <summary>
    ''' Opens the entry of the active row for editing. Without a selection the row index stays 0, so
    ''' the first row is used. The entry's id, short code and report number go into globals for
    ''' frmRapporteBearbeiten. Editing is allowed only when RapportFakturenArt returns "0" and
    ''' DatenMutierenOK agrees. After an OK the grid is reloaded and the same entry is selected
    ''' again.
    ''' </summary>
    Private Sub DataGridRapport_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iRow, iCount As Integer

        Cursor.Current = Cursors.AppStarting
        iRow = 0
        iCount = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If DataGridRapport.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridRapport.ActiveRow) Then
                iRow = DataGridRapport.ActiveRow.Index
            End If
        End If

        ' The index must lie inside the bound list; for an empty result iCount is 0 and nothing
        ' happens.
        If iRow >= 0 And iRow < iCount Then
            gRapporteId = DataGridRapport.DisplayLayout.Rows(iRow).Cells(0).Value
            gRapporteKurzz = DataGridRapport.DisplayLayout.Rows(iRow).Cells(4).Value
            gRapporteNr = DataGridRapport.DisplayLayout.Rows(iRow).Cells(16).Value

            If gRapporteId > 0 Then
                gFakturenArt = RapportFakturenArt(gRapporteId)
                If gFakturenArt = "0" Then
                    If DatenMutierenOK(gRapporteId) Then
                        Dim f As New frmRapporteBearbeiten
                        If f.ShowDialog(Me) = DialogResult.OK Then
                            PopulateDataGrid()
                            DataGridRapport.Refresh()
                            ' ZeileMarkieren sets bolChange False, so it is set back to True after
                            ' the dialog.
                            ZeileMarkieren(gRapporteId)
                            DialogResult = DialogResult.None
                        End If
                        f.Dispose()
                        bolChange = True
                    End If
                Else
                    MsgBox("Nur offene Leistungen können mutiert werden¨", MsgBoxStyle.Information, "SIEMI")
                End If
            End If
        End If
        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Selects the grid row whose id cell matches intRapporteId and scrolls it into view, or
    ''' selects the first row if the id is not found or is 0. The Do loop runs its body once,
    ''' because bolCompleted is set True at its end in every case. bolChange is left False here and
    ''' the caller resets it.
    ''' </summary>
    Private Sub ZeileMarkieren(intRapporteId As Integer)

        Dim intRow As Integer
        Dim bolCompleted As Boolean
        Dim iCount As Integer = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If intRapporteId > 0 Then
            bolChange = False
            bolCompleted = False
            Do Until bolCompleted
                For intRow = 0 To iCount - 1
                    If intRapporteId = DataGridRapport.Rows(intRow).Cells(0).Value Then
                        ' "keine" stops AfterSelectChange from overwriting the public result
                        ' fields while the selection moves.
                        strAktion = "keine"
                        DataGridRapport.Rows(intRow).Selected = True
                        DataGridRapport.ActiveRowScrollRegion.ScrollRowIntoView(DataGridRapport.Rows(intRow))
                        strAktion = ""
                        bolCompleted = True
                        Exit For
                    End If
                Next
                If bolCompleted = False And iCount > 0 Then
                    DataGridRapport.Rows(0).Selected = True
                End If
                bolCompleted = True
            Loop
        Else
            If iCount > 0 Then
                DataGridRapport.Rows(0).Selected = True

            End If
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the active row into intRapNr, strKurzzeichen and strRapNr, or sets intRapNr to 0
    ''' when the index is outside the list. It skips this while ZeileMarkieren is selecting, and
    ''' always clears strAktion afterwards. Resetting intLastField to -1 makes the next click into a
    ''' filter field count as a first click again.
    ''' </summary>
    Private Sub DataGridRapport_AfterSelectChange(sender As Object, e As EventArgs)

        Dim iRow, iCount As Integer

        intLastField = -1
        If strAktion <> "keine" Then

            iRow = 0
            iCount = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
            If DataGridRapport.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridRapport.ActiveRow) Then
                    iRow = DataGridRapport.ActiveRow.Index
                End If
            End If
            If iRow >= 0 And iRow < iCount Then

                intRapNr = DataGridRapport.DisplayLayout.Rows(iRow).Cells(0).Value
                strKurzzeichen = DataGridRapport.DisplayLayout.Rows(iRow).Cells(4).Value
                strRapNr = DataGridRapport.DisplayLayout.Rows(iRow).Cells(16).Value

            Else
                intRapNr = 0
            End If
        End If
        strAktion = ""
    End Sub

    ''' <summary>
    ''' Records the user's sort column and direction as the grid reports them, so that
    ''' FormatDataGrid can restore them after the next search and FormClosing can save them.
    ''' </summary>
    Private Sub DataGridRapport_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)

        If DataGridRapport.DisplayLayout.Bands(0).HasSortedColumns Then
            Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = DataGridRapport.DisplayLayout.Bands(0).SortedColumns
            If scc.Count > 0 Then

                intSortExpression = scc(0).Index
                If DataGridRapport.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator =
                    Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the search and moves focus to the grid; bolChange is False during Focus so that
    ''' selection handlers started by the focus change do not act.
    ''' </summary>
    Private Sub btnSuchen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSuchen.Click
        Cursor.Current = Cursors.AppStarting
        PopulateDataGrid()
        bolChange = False
        DataGridRapport.Focus()
        bolChange = True
        DialogResult = DialogResult.None
        Exit Sub

    End Sub

    ''' <summary>
    ''' Confirms the first selected row as the form's result. Without a selection the index stays 0,
    ''' so the message appears only when the grid is empty (0 &lt; 0 fails). Setting DialogResult to
    ''' OK closes the modal form and returns the values in the public fields, but only if
    ''' DatenMutierenOK accepts the entry.
    ''' </summary>
    Private Sub btnWahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWahl.Click
        Dim iRow, iCount As Integer

        iRow = 0
        iCount = DataGridRapport.BindingContext(DataGridRapport.DataSource, DataGridRapport.DataMember).Count
        If DataGridRapport.Selected.Rows.Count > 0 Then
            iRow = DataGridRapport.Selected.Rows(0).Index
        End If
        If iRow >= 0 And iRow < iCount Then

            intRapNr = DataGridRapport.DisplayLayout.Rows(iRow).Cells(0).Value
            strKurzzeichen = DataGridRapport.DisplayLayout.Rows(iRow).Cells(4).Value
            strRapNr = DataGridRapport.DisplayLayout.Rows(iRow).Cells(16).Value
            If DatenMutierenOK(intRapNr) Then
                Me.DialogResult = DialogResult.OK
            Else
                Me.DialogResult = DialogResult.None
            End If
        Else
            MsgBox("Bitte zuerst eine Leistung wählen!", MsgBoxStyle.Information, "SIEMI")
            Me.DialogResult = DialogResult.None
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Keeps the grid filling the panel with a 2-pixel margin on each side whenever the form size
    ''' changes.
    ''' </summary>
    Private Sub frmRapporteSuchen_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        With PanelSuche
            DataGridRapport.Width = .Width - 4
            DataGridRapport.Height = .Height - 4
            DataGridRapport.Location = New System.Drawing.Point(2, 2)
        End With
    End Sub

    ''' <summary>
    ''' Fills both service-code range combos with "code - Bezeichnung" entries sorted by code; a
    ''' NULL code becomes "000000". The From combo starts at the first entry and the To combo at the
    ''' last, so the default range covers every code; PopulateDataGrid reads the codes back from the
    ''' first 6 characters.
    ''' </summary>
    Private Sub PopulateLeistungen()

        Dim Lesen As String
        Dim intAnzahl As Integer

        If myDatabase = "MSSQL" Then

            Dim myConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection()
            Dim myCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
            Dim dtReader As SqlClient.SqlDataReader

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            SqlString = "SELECT LeistungenCode, Bezeichnung from mLeistungen where FirmaId = " & gFirma

            SqlString = SqlString & " order by LeistungenCode ASC "
            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = SqlString
                dtReader = myCommand.ExecuteReader()
                cmbVonLst.Items.Clear()
                cmbBisLst.Items.Clear()

                While dtReader.Read()
                    If dtReader.IsDBNull(0) Then
                        Lesen = "000000 - "
                    Else
                        Lesen = dtReader.GetInt32(0) & " - "
                    End If
                    If Not dtReader.IsDBNull(1) Then
                        Lesen = Lesen & dtReader.GetString(1)
                    End If

                    If Lesen.Trim.Length > 0 Then
                        cmbVonLst.Items.Add(Lesen)
                        cmbBisLst.Items.Add(Lesen)
                        intAnzahl = intAnzahl + 1
                    End If

                End While

                dtReader.Close()
            Catch ex As System.Exception
                MsgBox("Fehler beim Einlesen der Leistungen: " & ex.Message)
            End Try
            myConnection.Close()
            cmbVonLst.SelectedIndex = 0
            cmbBisLst.SelectedIndex = intAnzahl - 1
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' Selects the whole content on entering these fields; late binding calls SelectAll on whatever
    ''' control raised the event.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneRapId.Enter, uneAnzahl.Enter, dtpVonDat.Enter
        sender.SelectAll()
    End Sub

    ''' <summary>
    ''' Records the tab index of the field being left, for the first-click checks in the mouse-click
    ''' handlers.
    ''' </summary>
    Private Sub on_leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommentar.Leave, uneRapId.Leave, uneAnzahl.Leave, txtRapJahr.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' The date text is treated as three segments starting at 0 (2 chars), 3 (2 chars) and 6 (4
    ''' chars); entering the field selects the first one.
    ''' </summary>
    Private Sub dtpVonDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Enter
        dtpVonDat.SelectionStart = 0
        dtpVonDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Anything that is not a valid date is cleared, so PopulateDataGrid never gets a partial date
    ''' as a filter.
    ''' </summary>
    Private Sub dtpVonDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpVonDat.Leave
        If Not IsDate(dtpVonDat.Value) Then
            dtpVonDat.Value = Nothing
        End If
        intLastField = sender.tabindex
    End Sub
    ''' <summary>
    ''' Moves the selection between the date segments. Left at the start wraps to the last segment,
    ''' and Right at position 10 wraps to the first. For other keys the selection follows typing: at
    ''' position 2 with a digit in the first character it moves to the segment at 3, and at position
    ''' 5 with a digit in character 4 it moves to the segment at 6.
    ''' </summary>
    Private Sub dtpVonDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpVonDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpVonDat.SelectionStart() = 0 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpVonDat.SelectionStart = 10 Then
                dtpVonDat.SelectionStart = 0
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionLength = 4
            End If
        Else
            If dtpVonDat.SelectionStart = 0 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpVonDat.Text, 1, 1)) Then
                    dtpVonDat.SelectionStart = 3
                    dtpVonDat.SelectionLength = 2
                End If
            ElseIf dtpVonDat.SelectionStart() = 3 Then
                dtpVonDat.SelectionLength = 2
            ElseIf dtpVonDat.SelectionStart() = 5 Then
                If IsNumeric(Mid(dtpVonDat.Text, 4, 1)) Then
                    dtpVonDat.SelectionStart = 6
                    dtpVonDat.SelectionLength = 4
                End If
            ElseIf dtpVonDat.SelectionStart = 6 Then
                dtpVonDat.SelectionStart = 6
                dtpVonDat.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' On the first click after focus arrives, the clicked position is widened to its whole
    ''' segment, for example a click at 4 selects positions 3–4. Later clicks are left alone so the
    ''' user can place the caret freely.
    ''' </summary>
    Private Sub dtpVonDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpVonDat.MouseClick

        If intLastField = Me.dtpVonDat.TabIndex Then
            Exit Sub
        End If
        ' Position 2 is listed in both of the first two conditions; the first one wins, so a click
        ' at 2 selects the first segment.
        If Me.dtpVonDat.SelectionStart() = 0 Or Me.dtpVonDat.SelectionStart() = 1 Or Me.dtpVonDat.SelectionStart() = 2 Then
            Me.dtpVonDat.SelectionStart = 0
            Me.dtpVonDat.SelectionLength = 2
        ElseIf Me.dtpVonDat.SelectionStart() = 2 Or Me.dtpVonDat.SelectionStart() = 3 Or Me.dtpVonDat.SelectionStart() = 4 Then
            Me.dtpVonDat.SelectionStart = 3
            Me.dtpVonDat.SelectionLength = 2
        ElseIf Me.dtpVonDat.SelectionStart() >= 5 Then
            Me.dtpVonDat.SelectionStart = 6
            Me.dtpVonDat.SelectionLength = 4
        End If
        intLastField = Me.dtpVonDat.TabIndex

    End Sub

    ''' <summary>
    ''' Same segment behavior as the From date: entering selects the first two characters.
    ''' </summary>
    Private Sub dtpBisDat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Enter
        dtpBisDat.SelectionStart = 0
        dtpBisDat.SelectionLength = 2
    End Sub

    ''' <summary>
    ''' Invalid or partial input is cleared so the To-date filter is either a valid date or absent.
    ''' </summary>
    Private Sub dtpBisDat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpBisDat.Leave
        If Not IsDate(dtpBisDat.Value) Then
            dtpBisDat.Value = Nothing
        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Same segment navigation as dtpVonDat_KeyUp, applied to the To date.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        If e.KeyCode = Keys.Left Then
            If dtpBisDat.SelectionStart() = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Then
                If IsNumeric(Mid(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart() = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart() = 5 Then
                If IsNumeric(Mid(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
        End If
    End Sub

    ''' <summary>
    ''' Widens a first click to its whole date segment, as for the From date; repeated clicks in the
    ''' field keep the caret where the user clicked.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField = Me.dtpBisDat.TabIndex Then
            Exit Sub
        End If
        If Me.dtpBisDat.SelectionStart() = 0 Or Me.dtpBisDat.SelectionStart() = 1 Or Me.dtpBisDat.SelectionStart() = 2 Then

            Me.dtpBisDat.SelectionStart = 0
            Me.dtpBisDat.SelectionLength = 2

        ElseIf Me.dtpBisDat.SelectionStart() = 2 Or Me.dtpBisDat.SelectionStart() = 3 Or Me.dtpBisDat.SelectionStart() = 4 Then

            Me.dtpBisDat.SelectionStart = 3
            Me.dtpBisDat.SelectionLength = 2

        ElseIf Me.dtpBisDat.SelectionStart() >= 5 Then

            Me.dtpBisDat.SelectionStart = 6
            Me.dtpBisDat.SelectionLength = 4

        End If
        intLastField = Me.dtpBisDat.TabIndex

    End Sub

    ''' <summary>
    ''' Selects all text when these editors go into edit mode, using late binding on the sender.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVonLst.AfterEnterEditMode, cmbBisLst.AfterEnterEditMode, txtKommentar.AfterEnterEditMode, txtRapJahr.AfterEnterEditMode
        sender.selectall
    End Sub

    ''' <summary>
    ''' Selects all text only on the first click after coming from another field, then remembers
    ''' this field so further clicks can place the caret.
    ''' </summary>
    Private Sub uneAnzahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahl.MouseClick, uneRapId.MouseClick, txtKommentar.MouseClick
        If intLastField <> sender.tabindex Then
            sender.selectall
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Checks the From code on leaving. Empty text resets it to the first entry and keeps focus
    ''' there; text that matches no item keeps focus with a message; a valid choice is rewritten to
    ''' the item's full display text so the 6-character code read in PopulateDataGrid is complete.
    ''' </summary>
    Private Sub cmbVonLst_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVonLst.Leave

        If cmbVonLst.Text = "" Then
            If cmbVonLst.Items.Count > 0 Then
                MsgBox("Bitte von Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbVonLst.SelectedIndex = 0
                cmbVonLst.SelectAll()
                cmbVonLst.Focus()
            End If
        ElseIf cmbVonLst.SelectedIndex < 0 Then
            MsgBox("Von Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbVonLst.SelectAll()
            cmbVonLst.Focus()
        Else
            cmbVonLst.Text = cmbVonLst.Items(cmbVonLst.SelectedIndex).DisplayText()
            cmbVonLst.Refresh()
        End If

        Me.intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Same check for the To code, except that empty text is not reset to an item; focus stays
    ''' until the user picks one.
    ''' </summary>
    Private Sub cmbBisLst_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBisLst.Leave
        If cmbBisLst.Text = "" Then
            If cmbBisLst.Items.Count > 0 Then
                MsgBox("Bitte bis Leistungscode wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbBisLst.SelectAll()
                cmbBisLst.Focus()
            End If
        ElseIf cmbBisLst.SelectedIndex < 0 Then
            MsgBox("Bis Leistungscode nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbBisLst.SelectAll()
            cmbBisLst.Focus()
        Else
            cmbBisLst.Text = cmbBisLst.Items(cmbBisLst.SelectedIndex).DisplayText()
            cmbBisLst.Refresh()
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' Fills the project code and project number combos from unlocked projects of the current
    ''' company. Users with status below 6 see all of them; higher statuses see only projects with
    ''' no employee assignment or assigned to their own employee id. Both combos use ProjekteId as
    ''' the item value, which is how setProjekteCodeItem and setProjekteNummerItem match them.
    ''' </summary>
    Private Sub PopulateProjekte()

        Dim Lesen As String
        Dim intMitarbeiterId As Integer

        intMitarbeiterId = MitarbeiterIdLesen(gKurzz)
        If myDatabase = "MSSQL" Then

            Dim dtReader As SqlClient.SqlDataReader
            Dim myConnection As SqlClient.SqlConnection = New SqlClient.SqlConnection
            Dim myCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand

            If gStatus < 6 Then
                Lesen = "SELECT ProjekteCode, ProjekteNummer, ProjekteId, FirmaId FROM mProjekte WHERE"
                Lesen = Lesen & " FirmaId= " & gFirma
                Lesen = Lesen & " AND Gesperrt = '0'"
            Else
                Lesen = "Select mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mProjekte.ProjekteId, mProjekte.FirmaId from mProjekte left outer join mProjekteMitarbeiter" &
                        " On mProjekte.ProjekteId = mProjekteMitarbeiter.ProjekteID "
                Lesen = Lesen & "where (mProjekteMitarbeiter.MitarbeiterId Is null Or mProjekteMitarbeiter.MitarbeiterId = " & intMitarbeiterId & ")"
                Lesen = Lesen & " AND mProjekte.FirmaId= " & gFirma
                Lesen = Lesen & " AND mProjekte.Gesperrt = '0'"

            End If

            myConnection.ConnectionString = myConnectionString
            myConnection.Open()

            Try
                myCommand.Connection = myConnection
                myCommand.CommandText = Lesen
                dtReader = myCommand.ExecuteReader()
                cmbProjekteCode.Items.Clear()
                cmbProjekteNummer.Items.Clear()

                If dtReader.HasRows Then

                    While dtReader.Read()
                        If Not dtReader.IsDBNull(0) Then
                            ' A row with a NULL code gets no code item, while every row gets a
                            ' number item (blank when NULL); item positions in the two lists can
                            ' therefore differ, and syncing has to go by ProjekteId, not by index.
                            cmbProjekteCode.Items.Add(dtReader.GetValue(2), dtReader.GetString(0))
                        End If
                        If Not dtReader.IsDBNull(1) Then
                            cmbProjekteNummer.Items.Add(dtReader.GetValue(2), dtReader.GetString(1))
                        Else
                            cmbProjekteNummer.Items.Add(dtReader.GetValue(2), "")
                        End If
                    End While
                End If

                dtReader.Close()
            Catch ex As System.Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            myConnection.Close()
            myConnection.Dispose()
        ElseIf myDatabase = "Pervasive" Then

        End If

    End Sub

    ''' <summary>
    ''' On leaving the project code, empty text clears the number, unknown text keeps focus with a
    ''' message, and a valid entry is normalized and the matching number selected.
    ''' </summary>
    Private Sub cmbPro_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjekteCode.Leave
        If cmbProjekteCode.Text = "" Then
            cmbProjekteNummer.SelectedIndex = -1
        ElseIf cmbProjekteCode.SelectedIndex < 0 Then
            MsgBox(gProjektBezeichnungEZ & " nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
            cmbProjekteCode.Focus()
        Else
            cmbProjekteCode.Text = cmbProjekteCode.Items(cmbProjekteCode.SelectedIndex).DisplayText()
            cmbProjekteCode.Refresh()

            setProjekteNummerItem()
        End If

        intLastField = sender.tabindex

    End Sub

    ''' <summary>
    ''' On leaving the project number, a valid entry is normalized and the matching code selected;
    ''' empty text with no selection clears the code, and unknown text keeps focus.
    ''' </summary>
    Private Sub cmbProNr_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.Leave
        If cmbProjekteNummer.Text.Length > 0 Then
            If cmbProjekteNummer.SelectedIndex < 0 Then

                MsgBox(gProjektBezeichnungEZ & "-Nr. nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                cmbProjekteNummer.Focus()
            Else
                cmbProjekteNummer.Text = cmbProjekteNummer.Items(cmbProjekteNummer.SelectedIndex).DisplayText()
                cmbProjekteNummer.Refresh()
                setProjekteCodeItem()
            End If
        Else
            If cmbProjekteNummer.SelectedIndex < 0 Then
                cmbProjekteCode.SelectedIndex = -1
            Else
                setProjekteCodeItem()
            End If

        End If
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Syncs only when the user changes this combo (it has focus) after loading; the programmatic
    ''' change made to the other combo does not sync back, because that combo lacks focus.
    ''' </summary>
    Private Sub cmbProjekteCode_SelectionChanged(sender As Object, e As EventArgs) Handles cmbProjekteCode.SelectionChanged
        If bolChange = True Then
            If cmbProjekteCode.Focused Then
                setProjekteNummerItem()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Editing via the button uses the same path as a double-click on the grid.
    ''' </summary>
    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click
        DataGridRapport_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' The three option buttons reload the grid after loading; switching options raises
    ''' CheckedChanged for the button losing the check as well as the one gaining it.
    ''' </summary>
    Private Sub rbRapport_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbRapport.CheckedChanged
        If bolChange = True Then
            PopulateDataGrid()
        End If

    End Sub

    Private Sub rbAufgaben_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAufgaben.CheckedChanged
        If bolChange = True Then
            PopulateDataGrid()
        End If

    End Sub

    Private Sub rbBudget_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBudget.CheckedChanged
        If bolChange = True Then
            PopulateDataGrid()
        End If

    End Sub

    ''' <summary>
    ''' Same guard as for the code combo: only a user change in the focused number combo updates the
    ''' code.
    ''' </summary>
    Private Sub cmbProjekteNummer_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjekteNummer.SelectionChanged
        If bolChange = True Then
            If cmbProjekteNummer.Focused Then
                setProjekteCodeItem()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selects the code item with the same ProjekteId as the selected number by linear search, or
    ''' clears the code when none matches. A missing or non-numeric number selection selects the
    ''' first code item.
    ''' </summary>
    Private Sub setProjekteCodeItem()
        If Not IsNothing(cmbProjekteNummer.SelectedItem) Then
            If IsNumeric(cmbProjekteNummer.SelectedItem.DataValue) Then
                Dim intID1 As Integer = cmbProjekteNummer.SelectedItem.DataValue
                Dim i As Integer = 0
                Do While i < cmbProjekteCode.Items.Count AndAlso cmbProjekteCode.Items(i).DataValue <> intID1
                    i = i + 1
                Loop
                If i < cmbProjekteCode.Items.Count Then
                    cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(i)
                Else
                    cmbProjekteCode.SelectedIndex = -1
                End If
            Else
                cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
            End If
        Else
            cmbProjekteCode.SelectedItem = cmbProjekteCode.Items(0)
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a project in the project search dialog; on OK the returned code is put
    ''' into the code combo and the matching number is selected.
    ''' </summary>
    Private Sub btnProSuchen_Click(sender As Object, e As EventArgs) Handles btnProSuchen.Click
        Cursor.Current = Cursors.AppStarting

        Dim frm As New frmProjekteSuchen()

        frm.txtProjekteCode.Focus()
        If frm.ShowDialog(Me) = DialogResult.OK Then
            cmbProjekteCode.Text = frm.strProjekteCode
            setProjekteNummerItem()

            cmbProjekteCode.Focus()
        End If
        frm.Dispose()
    End Sub
    ''' <summary>
    ''' Selects the number item with the same ProjekteId as the selected code by linear search; a
    ''' missing or non-numeric code selection selects the first number item.
    ''' </summary>
    Private Sub setProjekteNummerItem()
        If Not IsNothing(cmbProjekteCode.SelectedItem) Then
            If IsNumeric(cmbProjekteCode.SelectedItem.DataValue) Then
                Dim intID2 As Integer = cmbProjekteCode.SelectedItem.DataValue
                Dim i As Integer = 0
                Do While cmbProjekteNummer.Items(i).DataValue <> intID2
                    i = i + 1
                Loop
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(i)
            Else
                cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
            End If
        Else
            cmbProjekteNummer.SelectedItem = cmbProjekteNummer.Items(0)
        End If
    End Sub
End Class
