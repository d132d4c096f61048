' Shows the invoice rows of the current gFirma in an Infragistics UltraGrid, lets the user tick
' them in column 1, and on OK returns the ticked FakturenNummer values as a comma-separated string
' in strRechnungenGewaehlt. Load restores the window bounds, the column widths and the sort state
' from HKCU\Software\IXRERA\FakturenUeFakturen, then calls PopulateDataGridFakturen. That method
' builds the grid once, fills it from SQL Server and then formats it. Closing and AfterSortChange
' keep the sort fields current, and Closing writes everything back to the registry. The caller
' must set bolRechnungen before showing the form, because Load already runs the query that reads
' it.
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports GemBox.Document
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlDbType
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Globalization
Public Class frmFakturenUeFakturen

    Private intZeilenNr As Integer
    ''' <summary>
    ''' Widths of the six grid columns, indexed by column position. Only slots 0 to 5 are read or
    ''' written; they are applied in FormatDataGridFakturen and read back from the grid on Closing.
    ''' </summary>
    Private intSpalten(6) As Integer

    Private SqlString As String
    ''' <summary>
    ''' Index of the column whose sort indicator is applied; strSortDirection holds "1" for
    ''' ascending and "2" for descending.
    ''' </summary>
    Private intSortExpression As Short
    Private strSortDirection As String

    ''' <summary>
    ''' Created with the form but added to Controls only by the first PopulateDataGridFakturen call.
    ''' </summary>
    Public DataGridFakturen As New UltraGrid

    ''' <summary>
    ''' Guards the one-time grid setup and handler wiring in PopulateDataGridFakturen; Load resets
    ''' it to False.
    ''' </summary>
    Private bolFormatDataGridFakturen As Boolean

    ''' <summary>
    ''' Result read by the caller after OK, e.g. "1001,1005", or empty when nothing is ticked.
    ''' </summary>
    Public strRechnungenGewaehlt As String
    ''' <summary>
    ''' True selects FakturenArt '1' or '2'; False selects '3' to '6' (see SqlStringFakturen).
    ''' </summary>
    Public bolRechnungen As Boolean

    Private Sub frmFakturenUeFakturen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Menü-Konfig aus der Registry restaurieren
        Dim intLeft, intTop, intWidth, intHeight As Integer
        ' Saved values are read only when funcRegistry reports the Left value; otherwise the
        ' defaults below apply.
        If funcRegistry("CurrentUser", "FakturenUeFakturen", "Left", "IXRERA") Then
            Dim RegKey As RegistryKey
            RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenUeFakturen", True)
            ' Any error while reading jumps to Defaults, so every value is reset, including those
            ' already read.
            On Error GoTo Defaults
            intLeft = RegKey.GetValue("Left")
            intTop = RegKey.GetValue("Top")
            intWidth = RegKey.GetValue("Width")
            intHeight = RegKey.GetValue("Height")
            ' GetValue without a default returns Nothing for a missing name, which converts to a
            ' width of 0 rather than raising an error.
            intSpalten(0) = RegKey.GetValue("Spalte0w")
            intSpalten(1) = RegKey.GetValue("Spalte1w")
            intSpalten(2) = RegKey.GetValue("Spalte2w")
            intSpalten(3) = RegKey.GetValue("Spalte3w")
            intSpalten(4) = RegKey.GetValue("Spalte4w")
            intSpalten(5) = RegKey.GetValue("Spalte5w")
            ' When only these names are missing, the direction falls back to "2" (descending),
            ' whereas the Defaults branch uses "1".
            intSortExpression = RegKey.GetValue("SortExpression", 0)
            strSortDirection = RegKey.GetValue("SortDirection", "2")
            RegKey = Nothing
        Else
Defaults:
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            intSpalten(0) = 100
            intSpalten(1) = 50
            intSpalten(2) = 100
            intSpalten(3) = 300
            intSpalten(4) = 100
            intSpalten(5) = 100
            intSortExpression = 0
            strSortDirection = "1"
        End If
        ' Turns the handler off so later errors in Load are no longer sent to Defaults.
        On Error GoTo 0
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        Me.WindowState = FormWindowState.Normal
        Me.ToolStripStatusLabel1.Text = ""
        Me.ToolStripStatusLabel2.Text = ""
        Me.ToolStripStatusLabel3.Text = ""

        ' Forces PopulateDataGridFakturen to do the one-time grid setup.
        bolFormatDataGridFakturen = False
        PopulateDataGridFakturen()

        btnOK.Focus()

    End Sub

    Private Sub frmFakturenUeFakturen_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Any exception ends the save silently. OpenSubKey does not create the key, so if the key
        ' is absent, SetValue throws and nothing is stored.
        Try

            For i As Integer = 0 To 5
                intSpalten(i) = DataGridFakturen.DisplayLayout.Bands(0).Columns(i).Width
            Next i
            ' Only the first sorted column is kept; its SortIndicator decides the direction.
            If DataGridFakturen.DisplayLayout.Bands(0).HasSortedColumns Then
                Dim scol As SortedColumnsCollection
                scol = DataGridFakturen.DisplayLayout.Bands(0).SortedColumns
                If scol.Count > 0 Then
                    intSortExpression = scol.Item(0).Index
                    If DataGridFakturen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                        strSortDirection = "1"
                    Else
                        strSortDirection = "2"
                    End If
                End If
            Else
                ' With no sorted column, the next Load starts with column 0 ascending.
                intSortExpression = 0
                strSortDirection = "1"
            End If
            Dim RegKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\FakturenUeFakturen", True)
            RegKey.SetValue("Top", Me.Top)
            RegKey.SetValue("Left", Me.Left)
            RegKey.SetValue("Width", Me.Width)
            RegKey.SetValue("Height", Me.Height)
            RegKey.SetValue("Spalte0w", intSpalten(0))
            RegKey.SetValue("Spalte1w", intSpalten(1))
            RegKey.SetValue("Spalte2w", intSpalten(2))
            RegKey.SetValue("Spalte3w", intSpalten(3))
            RegKey.SetValue("Spalte4w", intSpalten(4))
            RegKey.SetValue("Spalte5w", intSpalten(5))
            RegKey.SetValue("SortExpression", intSortExpression)
            RegKey.SetValue("SortDirection", strSortDirection)
            RegKey.Close()
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PopulateDataGridFakturen()

        Dim RecAnz As Integer

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting
        If Not bolFormatDataGridFakturen Then
            Me.Select()
            Me.Controls.Add(DataGridFakturen)
            ' Size is derived from btnOK's position. E.g. form 800x600, btnOK at (12,12) with
            ' height 23, status strip height 22: width 800-36=764, height 600-24-23-44-10=499,
            ' placed at (12,42). GitterFormatieren repeats this on resize.
            DataGridFakturen.Width = Me.Width - 3 * btnOK.Location.X
            DataGridFakturen.Height = Me.Height - 2 * btnOK.Location.Y - btnOK.Height - 2 * StatusStrip1.Height - 10
            DataGridFakturen.Location = New System.Drawing.Point(btnOK.Location.X, btnOK.Location.Y + 30)

            UltraGridFormatieren(DataGridFakturen, True)
            With DataGridFakturen
                ' AllowUpdate lets cells change at all; which columns are editable is set per
                ' column by CellActivation in FormatDataGridFakturen.
                .DisplayLayout.Override.CellClickAction = CellClickAction.Default
                .DisplayLayout.Override.AllowUpdate = DefaultableBoolean.True
                ' Handlers are added inside the one-time guard; adding them on every refresh would
                ' make each event fire repeatedly.
                AddHandler DataGridFakturen.AfterSelectChange, AddressOf DataGridFakturen_AfterSelectedChanged
                AddHandler DataGridFakturen.AfterSortChange, AddressOf DataGridFakturen_AfterSortChange
            End With
            DataGridFakturen.Show()

            bolFormatDataGridFakturen = True

            ' Bounds-checks the restored sort values before FormatDataGridFakturen uses them as a
            ' column index and direction.
            If intSortExpression < 0 Or intSortExpression > 6 Then intSortExpression = 0
            If strSortDirection = "1" Or strSortDirection = "2" Then
            Else
                strSortDirection = "1"
            End If

        End If

        ' Only the MSSQL branch loads data; with "Pervasive" the grid stays unbound and
        ' unformatted.
        If myDatabase = "MSSQL" Then

            Using SqlConn_Dev As New SqlConnection
            SqlConn_Dev.ConnectionString = myConnectionString
            SqlConn_Dev.Open()

            SqlString = SqlStringFakturen()

            Dim SqlComm_Dev As New SqlDataAdapter
            ' The adapter from CreateSqlDataAdapter replaces the one created above; its
            ' SelectCommand text is then swapped for the listing query.
            SqlComm_Dev = CreateSqlDataAdapter(SqlConn_Dev)

            SqlComm_Dev.SelectCommand.CommandText = SqlString
            SqlComm_Dev.SelectCommand.ExecuteReader()
            SqlComm_Dev.SelectCommand.Connection.Close()

            Dim DataTB As DataTable
            DataTB = New DataTable
            ' InvariantCulture keeps the table's culture-sensitive comparisons independent of the
            ' user's regional settings.
            DataTB.Locale = CultureInfo.InvariantCulture

            ' The grid is bound after Fill: Mono's grid takes no columns that Fill adds to a bound table.
            ' Fill opens and closes the connection itself when it is closed.
            RecAnz = SqlComm_Dev.Fill(DataTB)
            DataGridFakturen.DataSource = DataTB

            ' Status text, e.g. 0 gives "Keine Einträge gefunden", 1 gives "1 Eintrag gefunden"
            ' and 3 gives "3 Einträge gefunden".
            If RecAnz = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf RecAnz > 1 Then
                ToolStripStatusLabel2.Text = RecAnz & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = RecAnz & " Eintrag gefunden"
            End If
            SqlConn_Dev.Close()
            End Using

            ' Must follow the binding, because the grid columns that FormatDataGridFakturen
            ' indexes exist only once DataSource is set.
            FormatDataGridFakturen()

        ElseIf myDatabase = "Pervasive" Then


        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Builds an adapter whose Insert, Update and Delete commands map parameters to DataTable
    ''' columns of the same names. AddWithKey makes Fill also copy the primary-key information into
    ''' the table.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter

        Dim adapter As New SqlDataAdapter()
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        adapter.SelectCommand = New SqlCommand( _
          "SELECT FakturenId FROM mRechnung", connection)

        adapter.InsertCommand = New SqlCommand( _
          "INSERT INTO mRechnung (FakturenNummer, FakturenDatum) VALUES (@FakturenNummer, @FakturenDatum)", connection)

        adapter.UpdateCommand = New SqlCommand( _
          "UPDATE mRechnung SET FakturenNummer = @FakturenNummer, FakturenDatum = @FakturenDatum WHERE FakturenId = @oldFakturenId", connection)

        adapter.DeleteCommand = New SqlCommand( _
        "DELETE FROM mRechnung WHERE FakturenId = @FakturenId", connection)


        adapter.InsertCommand.Parameters.Add( _
           "@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer")

        adapter.InsertCommand.Parameters.Add( _
           "@FakturenDatum", SqlDbType.Date, 0, "FakturenDatum")


        adapter.UpdateCommand.Parameters.Add( _
          "@FakturenNummer", SqlDbType.Int, 0, "FakturenNummer")

        adapter.UpdateCommand.Parameters.Add( _
            "@FakturenDatum", SqlDbType.Date, 0, "FakturenDatum")

        Dim parameter As SqlParameter = adapter.UpdateCommand.Parameters.Add( _
         "@oldFakturenId", SqlDbType.Int, 0, "FakturenId")
        ' Original version: the WHERE clause matches the key value as loaded, even if the row's
        ' FakturenId was edited since.
        parameter.SourceVersion = DataRowVersion.Original

        Dim parameter2 As SqlParameter = adapter.DeleteCommand.Parameters.Add( _
        "@FakturenId", SqlDbType.Int, 0, "FakturenId")
        parameter2.SourceVersion = DataRowVersion.Original

        Return adapter
    End Function


    ''' <summary>
    ''' The select order fixes the grid column indices the rest of the form relies on: 0
    ''' FakturenNummer, 1 Transfer (the tick column), 2 FakturenDatum, 3 ProjekteCode, 4
    ''' ProjekteNummer and 5 FakturenBetrag. Reordering it breaks FormatDataGridFakturen and
    ''' btnOK_Click. DISTINCT applies to the whole row despite the parentheses.
    ''' </summary>
    Private Function SqlStringFakturen() As String

        Dim SQLStr As String

        SQLStr = "SELECT distinct(mRechnung.FakturenNummer), mRechnung.Transfer, mRechnung.FakturenDatum, mProjekte.ProjekteCode, mProjekte.ProjekteNummer, mRechnung.FakturenBetrag "
        SQLStr += " FROM mProjekte INNER JOIN mRechnung ON mProjekte.ProjekteId = mRechnung.ProjekteId "
        ' gFirma is concatenated straight into the SQL text. Rows of projects whose Gesperrt is
        ' not '0' are excluded.
        SQLStr += " where mProjekte.FirmaId=" & gFirma & " and mProjekte.Gesperrt = '0'"

        If bolRechnungen Then
            SQLStr += " and (mRechnung.FakturenArt = '1' or mRechnung.FakturenArt = '2') "

        Else
            SQLStr += " and (mRechnung.FakturenArt = '3' or mRechnung.FakturenArt = '4' or mRechnung.FakturenArt = '5' or mRechnung.FakturenArt = '6') "

        End If

        ' Only rows with BuchungFibu = '0' are listed.
        SQLStr += " and mRechnung.BuchungFibu = '0' "

        ' Server order only; the grid's own sort indicator is applied afterwards in
        ' FormatDataGridFakturen.
        SQLStr += " order by FakturenNummer ASC "

        Return SQLStr

    End Function

    ''' <summary>
    ''' Sets captions, alignment, widths and edit rights only when rows exist; column 1 is the only
    ''' editable column. The saved sort is applied in every case.
    ''' </summary>
    Private Sub FormatDataGridFakturen()

        With DataGridFakturen

            If Me.DataGridFakturen.Rows.Count > 0 Then
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "Fakturen-Nr."
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                .DisplayLayout.Bands(0).Columns(0).CellActivation = Activation.NoEdit

                .DisplayLayout.Bands(0).Columns(1).Header.Caption = "gewählt"
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = HAlign.Center
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)
                .DisplayLayout.Bands(0).Columns(1).CellActivation = Activation.AllowEdit

                .DisplayLayout.Bands(0).Columns(2).Header.Caption = "Datum"
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)
                .DisplayLayout.Bands(0).Columns(2).CellActivation = Activation.NoEdit

                .DisplayLayout.Bands(0).Columns(3).Header.Caption = gProjektBezeichnungEZ
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)
                .DisplayLayout.Bands(0).Columns(3).CellActivation = Activation.NoEdit

                .DisplayLayout.Bands(0).Columns(4).Header.Caption = gProjektBezeichnungEZ & "-Nr."
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).CellAppearance.TextHAlign = HAlign.Left
                .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)
                .DisplayLayout.Bands(0).Columns(4).CellActivation = Activation.NoEdit

                ' The hidden column keeps its width slot, so Closing still saves index 4.
                If Not gProjektNrAktiv Then
                    .DisplayLayout.Bands(0).Columns(4).Hidden = True
                End If

                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Betrag"
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = HAlign.Right
                .DisplayLayout.Bands(0).Columns(5).CellAppearance.TextHAlign = HAlign.Right
                ' Double style makes the amount column edit and display as a floating-point
                ' number; the column itself stays read-only.
                .DisplayLayout.Bands(0).Columns(5).Style = ColumnStyle.Double
                .DisplayLayout.Bands(0).Columns(5).CellActivation = Activation.NoEdit
                .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)

            End If

            If intSortExpression < 0 Then intSortExpression = 0
            If intSortExpression < 0 Then intSortExpression = 0
            ' Any value other than "1" is treated as descending.
            If strSortDirection = "1" Then
                DataGridFakturen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending
            Else
                DataGridFakturen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Descending
            End If

        End With

    End Sub

    ''' <summary>
    ''' Uses the active row's index when rows or cells are selected; otherwise, and for a negative
    ''' index with rows present, iRowIndex is 0.
    ''' </summary>
    Private Sub DataGridFakturen_AfterSelectedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim iRowIndex As Integer
        Dim numRows As Integer

        iRowIndex = 0

        ' Row count of the bound table, taken from the form's currency manager for the grid's
        ' DataSource and DataMember.
        numRows = DataGridFakturen.BindingContext(DataGridFakturen.DataSource, DataGridFakturen.DataMember).Count

        If DataGridFakturen.Selected.Rows.Count > 0 Or sender.Selected.Cells.Count > 0 Then
            If Not IsNothing(DataGridFakturen.ActiveRow) Then
                iRowIndex = Me.DataGridFakturen.ActiveRow.Index
            End If
        End If
        If numRows > 0 And iRowIndex < 0 Then
            iRowIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Keeps the sort fields in step with header clicks, using the same first-column rule as
    ''' Closing.
    ''' </summary>
    Private Sub DataGridFakturen_AfterSortChange(ByVal sender As Object, ByVal e As EventArgs)
        Dim scol As SortedColumnsCollection
        If Me.DataGridFakturen.DisplayLayout.Bands(0).HasSortedColumns Then

            scol = DataGridFakturen.DisplayLayout.Bands(0).SortedColumns
            If scol.Count > 0 Then
                intSortExpression = scol.Item(0).Index
                If Me.DataGridFakturen.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If

        End If
    End Sub

    Private Sub frmFakturenUeFakturen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        GitterFormatieren()
    End Sub

    ''' <summary>
    ''' Recomputes the grid bounds with the same formula as PopulateDataGridFakturen, so the grid
    ''' follows the form size.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridFakturen.Width = Me.Width - 3 * btnOK.Location.X
        DataGridFakturen.Height = Me.Height - 2 * btnOK.Location.Y - btnOK.Height - 2 * StatusStrip1.Height - 10
        DataGridFakturen.Location = New System.Drawing.Point(btnOK.Location.X, btnOK.Location.Y + 30)

    End Sub

    ''' <summary>
    ''' Ticks every row by writing 1 into column 1. DialogResult None keeps the form open.
    ''' </summary>
    Private Sub btnAlle_Click(sender As Object, e As EventArgs) Handles btnAlle.Click
        Dim numRows As Integer

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        numRows = DataGridFakturen.BindingContext(DataGridFakturen.DataSource, DataGridFakturen.DataMember).Count

        If numRows > 0 Then
            For i As Integer = 0 To numRows - 1
                ' DisplayLayout.Rows(i) follows the grid's row order, which may differ from the
                ' table's order after a sort; every row is visited either way.
                Me.DataGridFakturen.DisplayLayout.Rows(i).Cells(1).Value = 1
            Next i
        End If

        Me.DialogResult = Windows.Forms.DialogResult.None

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Clears every tick by writing 0 into column 1 and keeps the form open.
    ''' </summary>
    Private Sub btnKeine_Click(sender As Object, e As EventArgs) Handles btnKeine.Click
        Dim numRows As Integer

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        numRows = DataGridFakturen.BindingContext(DataGridFakturen.DataSource, DataGridFakturen.DataMember).Count

        If numRows > 0 Then
            For i As Integer = 0 To numRows - 1
                Me.DataGridFakturen.DisplayLayout.Rows(i).Cells(1).Value = 0
            Next i
        End If

        Me.DialogResult = Windows.Forms.DialogResult.None

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Joins the FakturenNummer of each row whose column-1 value equals True. E.g. ticked rows 1001
    ''' and 1003 give "1001,1003," and the trailing comma is then cut, leaving "1001,1003".
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim numRows As Integer

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        strRechnungenGewaehlt = ""

        numRows = DataGridFakturen.BindingContext(DataGridFakturen.DataSource, DataGridFakturen.DataMember).Count

        If numRows > 0 Then
            For i As Integer = 0 To numRows - 1
                If DataGridFakturen.DisplayLayout.Rows(i).Cells(1).Value = True Then
                    strRechnungenGewaehlt += DataGridFakturen.DisplayLayout.Rows(i).Cells(0).Value & ","
                End If
            Next i
            ' Cuts the comma only when something was appended; with no ticks, the result stays
            ' empty.
            If strRechnungenGewaehlt.Trim.Length > 0 Then
                strRechnungenGewaehlt = Strings.Left(strRechnungenGewaehlt, strRechnungenGewaehlt.Length - 1)
            End If
        End If

        ' OK signals the caller to read strRechnungenGewaehlt.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

End Class
