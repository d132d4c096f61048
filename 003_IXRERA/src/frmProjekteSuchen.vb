' Lets the user search projects that are not blocked, pick one, and return its ProjekteCode to the
' caller through strProjekteCode and DialogResult. Window bounds, column widths and sort settings
' are read from the registry on load and written back on closing. The fields intSpalten,
' intSortExpression and strSortDirection carry these settings between the registry, the grid and
' each requery. PopulateDataGrid builds and wires the grid on its first call. On every later call
' it captures the current layout, queries through SqlStringDataGrid, binds a new DataTable and
' reapplies the layout with FormatDataGrid.
Imports Microsoft.Win32

Public Class frmProjekteSuchen

#Region "Declarations"

    ''' <summary>
    ''' Column widths indexed by grid column. Only indices 0 to 3 are read or written, and
    ''' FormatDataGrid applies only 1 to 3 because column 0 is hidden.
    ''' </summary>
    Dim intSpalten(4) As Integer
    Dim SqlConnection As New SqlClient.SqlConnection
    ''' <summary>
    ''' Index of the sorted grid column. On the first populate, 0 counts as no saved sort and is
    ''' replaced by column 1.
    ''' </summary>
    Dim intSortExpression As Short
    ''' <summary>
    ''' "1" means ascending. Any other value, whether "2" or the "DESC" set on the first populate,
    ''' gives a descending indicator in FormatDataGrid.
    ''' </summary>
    Dim strSortDirection As String
    Dim SqlString As String
    Dim intRapportId As Integer
    Dim intCol As Integer
    Dim bolChange As Boolean = False
    Dim intLastField As Integer = 0
    Dim strAktion As String = ""
    ''' <summary>
    ''' Stays False until PopulateDataGrid has added and wired the grid, and Resize checks it too.
    ''' Load clears it so that the first populate runs the setup branch.
    ''' </summary>
    Public bolFormatDataGrid As Boolean = False
    ''' <summary>
    ''' Result for the caller: the ProjekteCode from column 1 of the chosen row, set by selection
    ''' changes and by btnWahl.
    ''' </summary>
    Public strProjekteCode As String = ""
    ''' <summary>
    ''' The grid is created in code, not placed on the form. PopulateDataGrid adds it to Controls on
    ''' its first run.
    ''' </summary>
    Private DataGridProjekte As New Infragistics.Win.UltraWinGrid.UltraGrid
#End Region

    ''' <summary>
    ''' Restores the per-user window and grid layout from HKCU\Software\IXRERA\ProjekteSuchen, then
    ''' fills the grid.
    ''' </summary>
    Private Sub frmProjekteSuchen_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        'Läuft beim Start
        Dim intFensterLinks, intFensterOben, intFensterBreit, intFensterHoch, intWindowState As Integer

        ' Registry values are read only when funcRegistry returns True for this key and value
        ' name. Otherwise the defaults below apply.
        If funcRegistry("CurrentUser", "ProjekteSuchen", "WindowState", "IXRERA") Then

            Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ProjekteSuchen", True)
            ' Any error while reading the values, including a key that could not be opened, jumps
            ' into the Else branch and loads the defaults.
            On Error GoTo Standardwerte
            ' A missing value comes back as Nothing, which converts to 0 for these Integer
            ' variables. For example, a missing Width gives a width of 0.
            intFensterLinks = key.GetValue("Left")
            intFensterOben = key.GetValue("Top")
            intFensterBreit = key.GetValue("Width")
            intFensterHoch = key.GetValue("Height")
            intWindowState = key.GetValue("WindowState")
            intSpalten(0) = key.GetValue("Spalte0w")
            intSpalten(1) = key.GetValue("Spalte1w")
            intSpalten(2) = key.GetValue("Spalte2w")
            intSpalten(3) = key.GetValue("Spalte3w")
            ' These two reads pass defaults, so missing sort values still give column 0 and "2".
            intSortExpression = key.GetValue("SortExpression", 0)
            strSortDirection = key.GetValue("SortDirection", "2")
            On Error GoTo 0
            key.Close()
            key = Nothing

        Else
Standardwerte:
            intFensterLinks = 0
            intFensterOben = 0
            intFensterBreit = 800
            intFensterHoch = 600
            ' 2 leads to Normal in the Select Case below; only 0 maximizes the window.
            intWindowState = 2
            intSpalten(0) = 100
            intSpalten(1) = 200
            intSpalten(2) = 100
            intSpalten(3) = 200
            intSortExpression = 0
            ' The Integer 2 converts to the string "2", the same code that is saved for
            ' descending.
            strSortDirection = 2

        End If

        Me.Left = intFensterLinks
        Me.Top = intFensterOben
        Me.Width = intFensterBreit
        Me.Height = intFensterHoch
        ' Only 0 maximizes. A saved 2, or any other value, keeps Normal with the bounds set above.
        Select Case intWindowState
            Case 0
                Me.WindowState = FormWindowState.Maximized
            Case Else
                Me.WindowState = FormWindowState.Normal
        End Select
        Me.Text = gProjektBezeichnungEZ & " suchen"
        bolFormatDataGrid = False

        ' bolFormatDataGrid was just cleared, so this call takes the setup branch and builds the
        ' grid.
        Call PopulateDataGrid()

    End Sub

    Private Sub frmProjekteSuchen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Läuft beim Beenden
        Dim key As RegistryKey
        Dim up As Boolean = True

        Try

            ' Widths are read before the form closes, so sizes the user dragged are what gets
            ' saved.
            For Intkolonne As Integer = 0 To 3

                intSpalten(Intkolonne) = DataGridProjekte.DisplayLayout.Bands(0).Columns(Intkolonne).Width

            Next
            If Me.DataGridProjekte.DisplayLayout.Bands(0).HasSortedColumns Then
                Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = Me.DataGridProjekte.DisplayLayout.Bands(0).SortedColumns
                ' Only the first sorted column is kept; any further sort columns are not saved.
                If scc.Count > 0 Then
                    intSortExpression = scc(0).Index
                    If DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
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
            ' A failure while reading the grid skips saving widths and sort only. The window
            ' placement below is still written.
            up = False
        End Try

        key = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ProjekteSuchen", True)
        ' When maximized, only the state is written, so the normal bounds already stored stay in
        ' place for the next start.
        If Me.WindowState = FormWindowState.Maximized Then
            key.SetValue("WindowState", 0)
        Else
            ' While minimized, Bounds holds the minimized placement, so RestoreBounds supplies the
            ' size to restore.
            Dim rctFenster As Rectangle = If(Me.WindowState = FormWindowState.Minimized, Me.RestoreBounds, Me.Bounds)
            key.SetValue("WindowState", 2)
            key.SetValue("Top", rctFenster.Top)
            key.SetValue("Left", rctFenster.Left)
            key.SetValue("Width", rctFenster.Width)
            key.SetValue("Height", rctFenster.Height)
        End If
        If up Then
            key.SetValue("Spalte0w", intSpalten(0))
            key.SetValue("Spalte1w", intSpalten(1))
            key.SetValue("Spalte2w", intSpalten(2))
            key.SetValue("Spalte3w", intSpalten(3))
            key.SetValue("SortExpression", intSortExpression)
            key.SetValue("SortDirection", strSortDirection)
        End If
        key.Close()
        key = Nothing

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Abort tells the caller that no project was chosen.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Public Sub PopulateDataGrid()
        If Not bolFormatDataGrid Then

            Me.Select()

            ' Setup branch, run once: add, size and wire the grid.
            Me.Controls.Add(DataGridProjekte)
            DataGridProjekte.Width = Me.Width - 4
            DataGridProjekte.Height = Me.Height - 4
            ' The grid sits 30 pixels below the search box and is sized to almost the whole form;
            ' Resize repeats the same geometry.
            DataGridProjekte.Location = New Point(txtProjekteCode.Location.X, txtProjekteCode.Location.Y + 30)

            UltraGridFormatieren(DataGridProjekte, False)

            AddHandler DataGridProjekte.DoubleClick, AddressOf DataGridProjekte_DoubleClick
            AddHandler DataGridProjekte.AfterSelectChange, AddressOf DataGridProjekte_AfterSelectChange
            ' Handlers are attached only here. Because bolFormatDataGrid becomes True, later calls
            ' never add them a second time.
            AddHandler DataGridProjekte.AfterSortChange, AddressOf DataGridProjekte_AfterSortChange

            DataGridProjekte.Show()

            ' Example: with no saved sort (0), the first load sorts by column 1 (ProjekteCode),
            ' and "DESC" ends up as a descending indicator in FormatDataGrid.
            If intSortExpression = 0 Then
                intSortExpression = 1
                strSortDirection = "DESC"
            End If

            bolFormatDataGrid = True

        Else

            ' Later calls capture the current widths and sort first, so FormatDataGrid can apply
            ' them to the columns of the new DataTable.
            For Intkolonne As Integer = 0 To 3

                intSpalten(Intkolonne) = DataGridProjekte.DisplayLayout.Bands(0).Columns(Intkolonne).Width

            Next

            If Me.DataGridProjekte.DisplayLayout.Bands(0).HasSortedColumns Then
                Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = Me.DataGridProjekte.DisplayLayout.Bands(0).SortedColumns
                If scc.Count > 0 Then
                    intSortExpression = scc(0).Index
                    If DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            Else
                ' With no sorted column, the state resets to 0. Setup does not run again, so
                ' FormatDataGrid then puts a descending indicator on column 0.
                intSortExpression = 0
                strSortDirection = "2"
            End If

        End If

        SqlString = SqlStringDataGrid()

        ' The filter is appended with AND, so the base query from SqlStringDataGrid has to end
        ' inside its WHERE clause.
        If txtProjekteCode.Text.Trim.Length > 0 Then
            SqlString = SqlString & " AND (mProjekte.ProjekteCode like @Suche or "
            SqlString = SqlString & " mProjekte.ProjekteNummer like @Suche or "
            SqlString = SqlString & " mAdressen.Suchschluessel like @Suche)"
        End If

        ' Only the MSSQL branch loads data. For Pervasive the grid keeps its previous contents.
        If myDatabase = "MSSQL" Then

            ' This local connection shadows the field of the same name; only the local one is used
            ' here.
            Dim SqlConnection As New SqlClient.SqlConnection
            Dim SqlCommand As New SqlClient.SqlCommand
            Dim DataTable As DataTable

            Dim intRows As Integer

            SqlConnection.ConnectionString = myConnectionString
            SqlConnection.Open()

            Try
                Dim SqlDataAdapter As New SqlClient.SqlDataAdapter
                ' The adapter's select text is replaced below; its insert, update and delete
                ' commands stay as CreateSqlDataAdapter built them.
                SqlDataAdapter = CreateSqlDataAdapter(SqlConnection)

                SqlDataAdapter.SelectCommand.CommandText = SqlString
                If txtProjekteCode.Text.Trim.Length > 0 Then
                    ' Example: typing "ab" sets @Suche to "%ab%", which matches any code, number
                    ' or search key that contains ab.
                    SqlDataAdapter.SelectCommand.Parameters.AddWithValue("@Suche", "%" & txtProjekteCode.Text.Trim & "%")
                End If
                SqlDataAdapter.SelectCommand.ExecuteReader()
                SqlDataAdapter.SelectCommand.Connection.Close()

                DataTable = New DataTable
                DataTable.Locale = System.Globalization.CultureInfo.InvariantCulture

                ' Fill opens a closed connection by itself and closes it again after loading.
                intRows = SqlDataAdapter.Fill(DataTable)
                DataGridProjekte.DataSource = DataTable

                ' The row count picks the status text: 0 gives "Keine", 1 gives the singular
                ' "Eintrag", and more gives "Einträge".
                If intRows = 0 Then
                    StatusBarPanel2.Text = "Keine Einträge gefunden"
                ElseIf intRows > 1 Then
                    StatusBarPanel2.Text = intRows & " Einträge gefunden"
                Else
                    StatusBarPanel2.Text = intRows & " Eintrag gefunden"
                End If

                SqlConnection.Close()

                ' Formatting runs after binding, because the columns exist only once the DataTable
                ' is the data source.
                Call FormatDataGrid()

            Catch eFehler As Exception

                MsgBox("Fehler beim Öffnen der Suche " & eFehler.Message, MsgBoxStyle.Critical, "NORRATIA")
                SqlConnection.Close()

            End Try

        ElseIf myDatabase = "Pervasive" Then

        End If

        ' None keeps a modal dialog open after a requery.
        Me.DialogResult = Windows.Forms.DialogResult.None

    End Sub

    Private Function SqlStringDataGrid() As String

        Dim intMitarbeiterId As Integer = MitarbeiterIdLesen(gKurzz)

        ' Below status 6, every project that is not blocked is listed. From 6 upward, the list is
        ' also limited by employee assignment.
        If gStatus < 6 Then
            SqlString = "SELECT mProjekte.ProjekteID, mProjekte.ProjekteCode, mProjekte.ProjekteNummer," &
                        " mAdressen.Suchschluessel " &
                        " FROM mProjekte INNER JOIN mAdressen ON mProjekte.AdressenId = mAdressen.AdressenId " &
                        " Where mProjekte.Gesperrt = '0' "
        Else
            ' Because of the left join, a project with no assignment rows appears, and so does one
            ' assigned to the current employee. A project assigned only to others is dropped.
            SqlString = "Select mProjekte.ProjekteID, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mAdressen.Suchschluessel " &
                         " FROM mProjekte INNER JOIN mAdressen ON mProjekte.AdressenId = mAdressen.AdressenId " &
                         " left outer join mProjekteMitarbeiter On mProjekte.ProjekteId = mProjekteMitarbeiter.ProjekteID " &
                         " where  mProjekte.Gesperrt = '0' and (mProjekteMitarbeiter.MitarbeiterId Is null Or mProjekteMitarbeiter.MitarbeiterId = " & intMitarbeiterId & ") "
        End If

        ' The column order (0 ProjekteID, 1 ProjekteCode, 2 ProjekteNummer, 3 Suchschluessel) is
        ' what FormatDataGrid and the selection code index into.
        SqlStringDataGrid = SqlString

    End Function

    Private Sub FormatDataGrid()

        With DataGridProjekte

            .DisplayLayout.Bands(0).Columns(0).Header.Caption = "ProjekteId"
            .DisplayLayout.Bands(0).Columns(0).Hidden = True

            .DisplayLayout.Bands(0).Columns(1).Header.Caption = gProjektBezeichnungEZ
            .DisplayLayout.Bands(0).Columns(1).Style = 11
            .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = 1
            ' This replaces the Style set two lines above; the later assignment is the one that
            ' stays.
            .DisplayLayout.Bands(0).Columns(1).Style = 39
            .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)

            .DisplayLayout.Bands(0).Columns(2).Header.Caption = gProjektBezeichnungEW & "-Nr."
            .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = 1
            .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = 1
            .DisplayLayout.Bands(0).Columns(2).Style = 39
            .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)

            .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Suchschlüssel"
            .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = 1
            .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = 1
            .DisplayLayout.Bands(0).Columns(3).Style = 39
            .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)

            .Refresh()

        End With

        ' Keeps the column lookup below from using a negative index.
        If intSortExpression < 0 Then intSortExpression = 0
        If strSortDirection = "1" Then
            Me.DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        Else
            Me.DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        End If

    End Sub

    Public Function CreateSqlDataAdapter(ByVal connection As SqlClient.SqlConnection) As SqlClient.SqlDataAdapter

        Dim SqlDataAdapter As New SqlClient.SqlDataAdapter

        ' AddWithKey makes Fill copy primary-key information into the DataTable schema.
        SqlDataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        SqlDataAdapter.SelectCommand = New SqlClient.SqlCommand("SELECT ProjekteID, ProjekteCode FROM mProjekte", connection)
        SqlDataAdapter.InsertCommand = New SqlClient.SqlCommand("INSERT INTO mProjekte (ProjekteID, ProjekteCode) VALUES (@ProjekteID, @ProjekteCode)", connection)
        ' The WHERE clause uses the original ProjekteID, so an update that changes the key still
        ' finds its row.
        SqlDataAdapter.UpdateCommand = New SqlClient.SqlCommand("UPDATE mProjekte SET ProjekteID = @ProjekteID, ProjekteCode = @ProjekteCode WHERE ProjekteID = @oldProjekteID", connection)
        SqlDataAdapter.DeleteCommand = New SqlClient.SqlCommand("DELETE FROM mProjekte WHERE ProjekteID = @ProjekteID", connection)

        SqlDataAdapter.InsertCommand.Parameters.Add("@ProjekteID", SqlDbType.Int, 0, "ProjekteID")
        SqlDataAdapter.InsertCommand.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode")

        SqlDataAdapter.UpdateCommand.Parameters.Add("@ProjekteID", SqlDbType.Int, 0, "ProjekteID")
        SqlDataAdapter.UpdateCommand.Parameters.Add("@ProjekteCode", SqlDbType.VarChar, 50, "ProjekteCode")
        SqlDataAdapter.UpdateCommand.Parameters.Add("@oldProjekteID", SqlDbType.Int, 0, "ProjekteID").SourceVersion = DataRowVersion.Original

        ' Delete also matches on the row's original ProjekteID rather than on an edited value.
        SqlDataAdapter.DeleteCommand.Parameters.Add("@ProjekteID", SqlDbType.Int, 0, "ProjekteID").SourceVersion = DataRowVersion.Original

        CreateSqlDataAdapter = SqlDataAdapter

    End Function

    Private Sub DataGridProjekte_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A double-click runs the same choice logic as the select button.
        btnWahl_Click(sender, e)

    End Sub

    Private Sub DataGridProjekte_AfterSelectChange(sender As Object, e As EventArgs)

        intLastField = -1

        ' The value "keine" skips one update of strProjekteCode. strAktion is cleared after every
        ' selection change either way.
        If strAktion <> "keine" Then
            Dim intPosition As Integer = 0
            Dim intMax As Integer = 0
            intMax = Me.DataGridProjekte.BindingContext(Me.DataGridProjekte.DataSource, Me.DataGridProjekte.DataMember).Count
            ' Without a selected active row the position stays 0, so the first row is taken if any
            ' row exists.
            If DataGridProjekte.Selected.Rows.Count > 0 AndAlso Not IsNothing(DataGridProjekte.ActiveRow) Then
                intPosition = DataGridProjekte.ActiveRow.Index
            End If

            ' Example: an empty result gives intMax 0. The test 0 < 0 fails, so strProjekteCode
            ' becomes empty.
            If intPosition >= 0 And intPosition < intMax Then
                strProjekteCode = DataGridProjekte.DisplayLayout.Rows(intPosition).Cells(1).Value
            Else
                strProjekteCode = ""
            End If

        End If
        strAktion = ""

    End Sub

    Private Sub DataGridProjekte_AfterSortChange(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Unlike the other two sort reads, removing all sorting leaves the stored sort values
        ' unchanged here.
        If Me.DataGridProjekte.DisplayLayout.Bands(0).HasSortedColumns Then
            Dim scc As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = Me.DataGridProjekte.DisplayLayout.Bands(0).SortedColumns
            If scc.Count > 0 Then
                intSortExpression = scc(0).Index
                If DataGridProjekte.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        End If


    End Sub

    Private Sub btnWahl_Click(sender As Object, e As EventArgs) Handles btnWahl.Click


        Dim intPosition As Integer = 0
        Dim intMax As Integer = 0
        intMax = Me.DataGridProjekte.BindingContext(Me.DataGridProjekte.DataSource, Me.DataGridProjekte.DataMember).Count
        If DataGridProjekte.Selected.Rows.Count > 0 AndAlso Not IsNothing(DataGridProjekte.ActiveRow) Then
            intPosition = DataGridProjekte.ActiveRow.Index
        End If

        ' With rows present but none selected, position 0 passes this test, so the first row is
        ' chosen. Only an empty grid reaches the message.
        If intPosition >= 0 And intPosition < intMax Then
            strProjekteCode = DataGridProjekte.DisplayLayout.Rows(intPosition).Cells(1).Value
            ' OK closes a modal dialog, and the caller then reads strProjekteCode.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Bitte zuerst einen Eintrag wählen!", MsgBoxStyle.Information, "NORRATIA")
            ' None keeps the form open so the user can still pick an entry.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If

    End Sub

    Private Sub frmProjekteSuchen_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize

        ' Nothing is resized until PopulateDataGrid has added the grid.
        If bolFormatDataGrid Then
            DataGridProjekte.Width = Me.Width - 4
            DataGridProjekte.Height = Me.Height - 4
            DataGridProjekte.Location = New Point(txtProjekteCode.Location.X, txtProjekteCode.Location.Y + 30)
        End If

    End Sub

    Private Sub txtProjekteCode_ValueChanged(sender As Object, e As EventArgs) Handles txtProjekteCode.ValueChanged

        ' Every change to the search text runs a new database query.
        PopulateDataGrid()
    End Sub

    Private Sub btnAlle_Click(sender As Object, e As EventArgs) Handles btnAlle.Click
        txtProjekteCode.Text = ""
        PopulateDataGrid()
    End Sub

    Private Sub frmProjekteSuchen_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested

        Dim hlpThemaDatei As String
        ' The help topic file is named after the form's Name plus ".htm" and is looked up in
        ' HilfeDatei.
        hlpThemaDatei = Me.Name & ".htm"
        Help.ShowHelp(mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, hlpThemaDatei)

    End Sub
End Class
