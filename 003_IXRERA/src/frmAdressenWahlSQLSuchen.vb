' Lets the user pick an entry from table mFunktionen and returns its Bezeichnung and Text through
' public fields. Rows are filtered by the window key strFenster, which the caller sets, and by an
' optional name prefix. Loading restores the window geometry and two column widths from the
' current user's registry, then builds the grid once and fills it; each change of the filter box,
' or the Alle button, re-runs the query. Double-click or OK chooses the current row (or the first)
' and sets DialogResult, and the delete button removes an entry and reselects the one sorted
' before it. Closing writes geometry and widths back to the same registry key.
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports Microsoft.Win32

Public Class frmAdressenWahlSQLSuchen
    ''' <summary>
    ''' Widths of the visible grid columns 1 and 2, kept in elements 1 and 2; element 0 goes unused
    ''' because column 0 is the hidden id column. They are loaded from the registry, applied by
    ''' FormatSQLSuchenGrid, updated when a header is dragged and saved on close.
    ''' </summary>
    Private intSpalten(2) As Integer
    ''' <summary>
    ''' Set once the grid has been added to the form and wired up, so PopulateSQLSuchenGrid does
    ''' that setup on its first call only.
    ''' </summary>
    Private bolFormatSQLSuchen As Boolean
    Private SqlString As String
    ''' <summary>
    ''' Outputs for the caller: the chosen row's Bezeichnung and Text, assigned only on the paths
    ''' that set DialogResult to OK.
    ''' </summary>
    Public strSQLSuchen As String
    Public strSQLText As String
    ''' <summary>
    ''' Window key the caller must set before the form loads; every query and the delete are limited
    ''' to rows whose Fenster equals it, with Nothing sent as an empty string.
    ''' </summary>
    Public strFenster As String
    Private strSuche As String
    Private intFunktionenId As Integer
    Private strMode As String
    Private bolChange As Boolean

    ''' <summary>
    ''' Index of the column whose header the mouse last pressed, 0 meaning none; it lets the width
    ''' handler tell a user drag from widths set in code.
    ''' </summary>
    Private intCol As Integer = 0
    ''' <summary>
    ''' Created in code rather than in the designer, and added to the form by PopulateSQLSuchenGrid.
    ''' </summary>
    Private DataGridSQLSuchen As New DataGridView()
    ''' <summary>
    ''' Used by the list query; the delete handler declares its own connection of the same name,
    ''' which hides this one inside that handler.
    ''' </summary>
    Private SqlConnection1 As New SqlConnection()

    ''' <summary>
    ''' The registry branch runs only when funcRegistry returns True. On Error sends any failure
    ''' while reading the values to the defaults: a 700 by 500 window at the top-left corner, with
    ''' column widths 100 and 400. After that the status bar is split into three equal labels, and
    ''' the grid is built and filled.
    ''' </summary>
    Private Sub frmAdressenWahlSQLSuchen_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim intLeft As Integer, intTop As Integer, intWidth As Integer, intHeight As Integer
        Dim WORegistry As RegistryKey
        If funcRegistry("CurrentUser", "ExtrasAdressenExportFunktionen", "Left", "IXRERA") = True Then
            WORegistry = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExportFunktionen", True)
            On Error GoTo NoRead
            intLeft = WORegistry.GetValue("Left")
            intTop = WORegistry.GetValue("Top")
            intWidth = WORegistry.GetValue("Width")
            intHeight = WORegistry.GetValue("Height")
            intSpalten(1) = WORegistry.GetValue("Spalte1w")
            intSpalten(2) = WORegistry.GetValue("Spalte2w")
            WORegistry = Nothing
            GoTo Gelesen
        End If
NoRead:
        intLeft = 0 : intTop = 0 : intWidth = 700 : intHeight = 500
        intSpalten(1) = 100 : intSpalten(2) = 400
Gelesen:
        Me.Left = intLeft : Me.Top = intTop : Me.Width = intWidth : Me.Height = intHeight
        ToolStripStatusLabel1.Text = "" : ToolStripStatusLabel2.Text = "" : ToolStripStatusLabel3.Text = ""
        ' Example: a 700-wide form gives each label 700/3 - 10, about 223 pixels.
        ToolStripStatusLabel1.Width = (Me.Width / 3) - 10 : ToolStripStatusLabel2.Width = (Me.Width / 3) - 10 : ToolStripStatusLabel3.Width = (Me.Width / 3) - 10
        bolChange = False : bolFormatSQLSuchen = False
        PopulateSQLSuchenGrid()
        FormatSQLSuchenGrid()
        bolChange = True
    End Sub

    ''' <summary>
    ''' Saves the values that the load handler reads, so the next opening restores the same
    ''' position, size and column widths.
    ''' </summary>
    Private Sub frmAdressenWahlSQLSuchen_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim WORegistry As RegistryKey
        ' The columns are read back from the grid so widths set by dragging are kept. When the
        ' query failed the grid has no columns, and the widths read at load are kept.
        If DataGridSQLSuchen.ColumnCount > 0 Then
            intSpalten(1) = DataGridSQLSuchen.Columns(1).Width
            intSpalten(2) = DataGridSQLSuchen.Columns(2).Width
        End If
        WORegistry = Registry.CurrentUser.OpenSubKey("Software\IXRERA\ExtrasAdressenExportFunktionen", True)
        WORegistry.SetValue("Top", Me.Top)
        WORegistry.SetValue("Left", Me.Left)
        WORegistry.SetValue("Width", Me.Width)
        WORegistry.SetValue("Height", Me.Height)
        WORegistry.SetValue("Spalte1w", intSpalten(1))
        WORegistry.SetValue("Spalte2w", intSpalten(2))
    End Sub

    ''' <summary>
    ''' OK shares the double-click logic, so both pick the same row and set the same DialogResult.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As System.EventArgs) Handles btnOK.Click
        DataGridSQLSuchen_DoubleClick(sender, e)
    End Sub

    Private Sub btnQuit_Click(sender As System.Object, e As System.EventArgs) Handles btnQuit.Click
        ' Abort tells the caller nothing was chosen; strSQLSuchen and strSQLText keep whatever
        ' they held before.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Runs on load, on every filter change, after Alle and after a delete. The WHERE clause always
    ''' ends with the Fenster test, and the name test is put in front only for a non-blank filter.
    ''' Typing " Ab " yields Bezeichnung like 'Ab%' AND Fenster = key, so entries starting with Ab
    ''' are listed, sorted by name. Any failure shows a message and leaves the previously bound rows
    ''' in the grid.
    ''' </summary>
    Public Sub PopulateSQLSuchenGrid()
        bolChange = False
        If bolFormatSQLSuchen = False Then
            'Abfrage darf nur einmal gemacht werden, sonst Aufbau des
            'Dataformatgrids mehrfach.
            Controls.Add(DataGridSQLSuchen)
            ' The grid's size comes from the position of the label lblCode, and it is placed 30
            ' pixels below that label; the Resize handler repeats these formulas.
            DataGridSQLSuchen.Width = (Me.Width) - (3 * lblCode.Location.X)
            DataGridSQLSuchen.Height = (Me.Height - StatusStrip1.Height) - (3 * lblCode.Location.Y) - (3 * lblCode.Height)
            DataGridSQLSuchen.Location = New Point(lblCode.Location.X, lblCode.Location.Y + 30)
            DataGridSQLSuchen.Anchor = AnchorStyles.Top
            DataGridSQLSuchen.Anchor = AnchorStyles.Left
            DataGridSQLSuchen.RowHeadersWidth = 20
            Call DataGridFormatieren(DataGridSQLSuchen)
            ' Handlers are attached inside the one-time block because attaching them on every call
            ' would run each handler several times per event.
            AddHandler DataGridSQLSuchen.DoubleClick, AddressOf Me.DataGridSQLSuchen_DoubleClick
            AddHandler DataGridSQLSuchen.ColumnWidthChanged, AddressOf Me.DataGridSQLSuchen_ColumnWidthChanged
            AddHandler DataGridSQLSuchen.MouseDown, AddressOf Me.DataGridSQLSuchen_MouseDown
            DataGridSQLSuchen.Show()
            bolFormatSQLSuchen = True
        End If
        Try
            Dim SqlDataAdapter1 As New SqlDataAdapter()
            Dim SqlDataReader1 As SqlDataReader
            Dim DataTable1 As DataTable
            Dim intRowCount As Integer

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlString = "SELECT FunktionenId, Bezeichnung, Text" & " FROM mFunktionen WHERE"
            If txtBezeichnung.Text.Trim.Length > 0 Then
                SqlString = SqlString & " Bezeichnung like @Bezeichnung" & " AND"
            End If
            SqlString = SqlString & " Fenster = @Fenster "
            SqlString = SqlString & " ORDER By Bezeichnung"

            ' The adapter's select command already carries SqlConnection1, so only its text is
            ' replaced. The parameters added next must use the same names as that text.
            Dim objAdapter As SqlDataAdapter = CreateSqlDataAdapter(SqlConnection1)
            objAdapter.SelectCommand.CommandText = SqlString
            If txtBezeichnung.Text.Trim.Length > 0 Then
                objAdapter.SelectCommand.Parameters.AddWithValue("@Bezeichnung", txtBezeichnung.Text.Trim & "%")
            End If
            objAdapter.SelectCommand.Parameters.AddWithValue("@Fenster", If(strFenster, ""))
            SqlDataReader1 = objAdapter.SelectCommand.ExecuteReader
            objAdapter.SelectCommand.Connection.Close()
            DataTable1 = New DataTable()
            DataTable1.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' Fill opens the closed connection itself and returns the number of rows added, which
            ' drives the status text: 0 gives the none-found message, 1 the singular, and 7 gives
            ' "7 Einträge gefunden".
            intRowCount = objAdapter.Fill(DataTable1)
            DataGridSQLSuchen.DataSource = DataTable1
            If intRowCount = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intRowCount > 1 Then
                ToolStripStatusLabel2.Text = intRowCount & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intRowCount & " Eintrag gefunden"
            End If
            Call SqlConnection1.Close()
            ' Reapplies the headers, the hidden id column and the saved widths, because binding a
            ' new table creates fresh columns.
            FormatSQLSuchenGrid()
        Catch ex As System.Exception
            MsgBox("Fehler beim Einlesen der Einträge!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
            SqlConnection1.Close()
        End Try
        bolChange = True
    End Sub

    ''' <summary>
    ''' Records a new width only after a mouse-down on a header, then clears intCol, so widths
    ''' assigned by FormatSQLSuchenGrid after a rebind are not stored. Index 0 is never stored
    ''' because that column is hidden.
    ''' </summary>
    Private Sub DataGridSQLSuchen_ColumnWidthChanged(sender As Object, e As System.EventArgs)
        If intCol > 0 Then
            intSpalten(intCol) = DataGridSQLSuchen.Columns(intCol).Width
            intCol = 0
        End If
    End Sub

    Private Sub DataGridSQLSuchen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The hit test turns the click position into a part of the grid; only a hit on a column
        ' header sets intCol.
        Dim dgh As DataGridView.HitTestInfo = DataGridSQLSuchen.HitTest(e.X, e.Y)
        If dgh.Type = DataGridViewHitTestType.ColumnHeader Then
            intCol = dgh.ColumnIndex
        Else
            intCol = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds an adapter for mFunktionen with select, insert, update and delete commands on the
    ''' given connection. AddWithKey makes Fill load the table's key information along with the
    ''' rows. Each parameter is tied to a DataTable column, so the adapter takes its values from the
    ''' row it is processing.
    ''' </summary>
    Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        CreateSqlDataAdapter = New SqlDataAdapter()
        CreateSqlDataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        ' Diese Anweisungen fügen Befehle zum Delete-, Insert- und Update-Befehl für die Tabelle mFunktionen hinzu.
        CreateSqlDataAdapter.SelectCommand = New SqlCommand("SELECT FunktionenId, Bezeichnung FROM mFunktionen", connection)
        CreateSqlDataAdapter.InsertCommand = New SqlCommand("INSERT INTO mFunktionen (FunktionenId, Bezeichnung) VALUES (@FunktionenId, @Bezeichnung)", connection)
        CreateSqlDataAdapter.UpdateCommand = New SqlCommand("UPDATE mFunktionen SET FunktionenId = @FunktionenId, Bezeichnung = @Bezeichnung WHERE FunktionenId = @FunktionenId", connection)
        CreateSqlDataAdapter.DeleteCommand = New SqlCommand("DELETE FROM mFunktionen WHERE FunktionenId = @FunktionenId", connection)
        ' Der Parameter wird zum Insert-Befehl hinzugefügt.
        CreateSqlDataAdapter.InsertCommand.Parameters.Add("@FunktionenId", SqlDbType.Int, 0, "FunktionenId")
        CreateSqlDataAdapter.InsertCommand.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung")
        ' Diese Anweisungen fügen die Parameter zum Update-Befehl hinzu. Die Where-Klauselparameter werden mit der Datengitterquelle 
        ' abgeglichen. 
        CreateSqlDataAdapter.UpdateCommand.Parameters.Add("@FunktionenId", SqlDbType.Int, 0, "FunktionenId")
        CreateSqlDataAdapter.UpdateCommand.Parameters.Add("@Bezeichnung", SqlDbType.VarChar, 50, "Bezeichnung")
        Dim workParam As SqlParameter = CreateSqlDataAdapter.UpdateCommand.Parameters.Add("@oldFunktionenId", SqlDbType.Int, 0, "FunktionenId")
        ' Die DataColumn, von der die Daten aufgefüllt werden sollen, wird im Add-Parameter angegeben. Die DataRowVersion wird in 
        ' dieser Codezeile ebenfalls angegeben.
        workParam.SourceVersion = DataRowVersion.Original
        ' Der Parameter wird zum Delete-Befehl hinzugefügt.
        workParam = CreateSqlDataAdapter.DeleteCommand.Parameters.Add("@FunktionenId", SqlDbType.Int, 0, "FunktionenId")
        ' Die DataColumn, von der die Daten aufgefüllt werden sollen, wird im Add-Parameter angegeben. Die DataRowVersion wird in 
        ' dieser Codezeile ebenfalls angegeben. 
        workParam.SourceVersion = DataRowVersion.Original
    End Function

    ''' <summary>
    ''' Called after each successful fill and once at load; the ColumnCount test skips the work when
    ''' nothing has been bound. Column order follows the SELECT: 0 is FunktionenId, 1 is
    ''' Bezeichnung, 2 is Text.
    ''' </summary>
    Public Sub FormatSQLSuchenGrid()

        ' Diese Funktion konfiguriert das Aussehen des Datengitternetzes. 
        With DataGridSQLSuchen
            ' Die Spaltenbreiten müssen abhängig von den zu erwartenden Daten festgelegt werden.
            If DataGridSQLSuchen.ColumnCount > 0 Then
                .Columns(0).HeaderText = "FunktionenId"
                .Columns(0).Width = .Columns(0).MinimumWidth
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Bezeichnung" : .Columns(1).Width = intSpalten(1)
                ' The Text column takes the form's own caption as its header.
                .Columns(2).HeaderText = Me.Text : .Columns(2).Width = intSpalten(2)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Example: with 5 rows and no current cell, the first row's values are returned with OK. With
    ''' no rows, DialogResult stays None, so the form stays open and a message asks the user to
    ''' choose an entry.
    ''' </summary>
    Private Sub DataGridSQLSuchen_DoubleClick(sender As Object, e As System.EventArgs)
        'wird in allen Fällen abgearbeitet, auch bei OK
        Cursor.Current = Cursors.AppStarting
        Dim count, row As Integer
        ' The count is the number of bound rows, none when the query failed and bound nothing.
        ' CurrentCellAddress.Y is -1 when there is no current cell, which falls through to the
        ' first row.
        count = If(DataGridSQLSuchen.DataSource Is Nothing, 0, Me.DataGridSQLSuchen.BindingContext(DataGridSQLSuchen.DataSource, DataGridSQLSuchen.DataMember).Count)
        row = DataGridSQLSuchen.CurrentCellAddress.Y
        If (row >= 0 And row < count) Then
            ' Columns 1 and 2 hold Bezeichnung and Text, in the order of the SELECT.
            strSQLSuchen = DataGridSQLSuchen(1, row).Value
            strSQLText = DataGridSQLSuchen(2, row).Value
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            If (count > 0) Then
                strSQLSuchen = DataGridSQLSuchen(1, 0).Value
                strSQLText = DataGridSQLSuchen(2, 0).Value
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Me.DialogResult = Windows.Forms.DialogResult.None
                MsgBox("Bitte zuerst einen Eintrag wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "NORRATIA")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clearing the box removes the name test, so the next query lists every entry for the current
    ''' window key.
    ''' </summary>
    Private Sub btnAlle_Click(sender As Object, e As System.EventArgs) Handles btnAlle.Click
        txtBezeichnung.Text = ""
        PopulateSQLSuchenGrid()
    End Sub

    ''' <summary>
    ''' Resolves the target row the same way as the double-click handler. When there is no valid
    ''' current row but rows exist, it makes the first row current, so the confirmation names a
    ''' visible selection.
    ''' </summary>
    Private Sub btnDelete3_Click(sender As Object, e As System.EventArgs) Handles btnDel3.Click
        Dim strCode As String, strNext As String, strSQL As String

        Dim intRowCount As Integer, row As Integer
        Dim bolNext As Boolean
        intRowCount = If(DataGridSQLSuchen.DataSource Is Nothing, 0, Me.DataGridSQLSuchen.BindingContext(DataGridSQLSuchen.DataSource, DataGridSQLSuchen.DataMember).Count)
        row = DataGridSQLSuchen.CurrentCellAddress.Y
        If (row >= 0 And row < intRowCount) Then
            'Löschen erlaubt
        Else
            If (intRowCount > 0) Then
                'Falls am Ende, dann den ersten Eintrag auswählen
                DataGridSQLSuchen.CurrentCell = DataGridSQLSuchen.Rows(0).Cells(1)
                DataGridSQLSuchen.Rows(0).Selected = True
                row = DataGridSQLSuchen.CurrentCellAddress.Y
            Else
                MsgBox("Bitte zuerst einen Eintrag wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "NORRATIA")
                Exit Sub
            End If
        End If

        If (row >= 0 And row < intRowCount) Then
            'Löschen erlaubt
            strCode = DataGridSQLSuchen(1, row).Value
            strNext = "" 'Übergabe für die nächste Codenummer
            If IsNothing(strCode) Then
                MsgBox("Bitte zuerst einen Eintrag wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "NORRATIA")
                Exit Sub
            End If
            If MsgBox("Wollen Sie den Eintrag '" & strCode & "' wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.OkOnly, "NORRATIA") = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.AppStarting
                If myDatabase = "MSSQL" Then
                    Dim SqlConnection1 As New SqlConnection()
                    Dim SqlDataAdapter1 As New SqlDataAdapter()

                    Dim SqlCommand1 As New SqlCommand()
                    Dim SqlCommand2 As New SqlCommand()
                    Dim SqlDataReader1 As SqlDataReader

                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()
                    ' Looks for the entry that sorts just before the one being deleted within the
                    ' same window, so it can be reselected after the refresh. Example: with A, B
                    ' and C, deleting B finds A first in the descending list, so A is selected
                    ' afterwards. Deleting A finds nothing and leaves strNext empty.
                    strSQL = "SELECT Bezeichnung FROM mFunktionen "
                    strSQL = strSQL & " WHERE Bezeichnung < @Bezeichnung"
                    strSQL = strSQL & " AND Fenster = @Fenster "
                    strSQL = strSQL & " ORDER BY Bezeichnung Desc"
                    Try
                        SqlCommand1.Connection = SqlConnection1
                        SqlCommand1.CommandText = strSQL
                        SqlCommand1.Parameters.AddWithValue("@Bezeichnung", strCode)
                        SqlCommand1.Parameters.AddWithValue("@Fenster", If(strFenster, ""))
                        SqlDataReader1 = SqlCommand1.ExecuteReader
                        bolNext = False
                        ' Rows with a null name are skipped, so the first non-null name is the
                        ' nearest predecessor.
                        Do While bolNext = False And SqlDataReader1.Read
                            If Not SqlDataReader1.IsDBNull(0) Then
                                bolNext = True
                                strNext = SqlDataReader1.GetString(0)
                                Exit Do
                            Else
                                'leer
                            End If
                        Loop
                        SqlDataReader1.Close()
                    Catch ex As System.Exception
                        ' A failed lookup only loses the reselection; the delete below still runs.
                        strNext = ""
                    End Try

                    ' The FirmaId test limits the delete to rows of the firm in gFirma, so entries
                    ' with the same name in other firms remain.
                    strSQL = "DELETE FROM mFunktionen Where Bezeichnung = @Bezeichnung"
                    strSQL = strSQL & " AND Fenster = @Fenster "
                    strSQL = strSQL & " AND FirmaId = @FirmaId"
                    Try
                        SqlCommand2.Connection = SqlConnection1
                        SqlCommand2.CommandText = strSQL
                        SqlCommand2.Parameters.AddWithValue("@Bezeichnung", strCode)
                        SqlCommand2.Parameters.AddWithValue("@Fenster", If(strFenster, ""))
                        SqlCommand2.Parameters.AddWithValue("@FirmaId", gFirma)
                        SqlCommand2.ExecuteNonQuery()
                    Catch ex As System.Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "NORRATIA")
                    End Try
                    ' The grid is refreshed even when the delete failed. ZeileMarkierenFunktion
                    ' searches the new rows, so it must run after PopulateSQLSuchenGrid.
                    PopulateSQLSuchenGrid()
                    If strNext.Trim.Length > 0 Then
                        Call ZeileMarkierenFunktion(strNext)
                    End If
                    SqlConnection1.Close()
                ElseIf myDatabase = "Pervasive" Then
                End If
                Cursor.Current = Cursors.Default
            End If
        Else
            MsgBox("Bitte zuerst einen Eintrag wählen!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "NORRATIA")
        End If
    End Sub

    ''' <summary>
    ''' Scans column 1 for the given name and makes the first match the current row. If nothing
    ''' matches and more than one row exists, the first row is selected instead; an empty name does
    ''' nothing.
    ''' </summary>
    Private Sub ZeileMarkierenFunktion(ByVal strCode As String)
        Dim Found As Boolean, intRowCount As Integer
        Dim j As Integer
        If (strCode.Length > 0) Then
            Found = False
            intRowCount = Me.DataGridSQLSuchen.BindingContext(DataGridSQLSuchen.DataSource, DataGridSQLSuchen.DataMember).Count
            For j = 0 To intRowCount - 1
                If (strCode = DataGridSQLSuchen(1, j).Value) Then
                    DataGridSQLSuchen.CurrentCell = DataGridSQLSuchen.Rows(j).Cells(1)
                    DataGridSQLSuchen.Rows(j).Selected = True
                    Found = True
                    Exit For
                End If
            Next
            If Found = False AndAlso intRowCount > 1 Then
                DataGridSQLSuchen.CurrentCell = DataGridSQLSuchen.Rows(0).Cells(1)
                DataGridSQLSuchen.Rows(0).Selected = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps the grid sized to the form with the same formulas as the first build. Example: a
    ''' 700-wide form with the label at X 12 gives a grid 700 - 36 = 664 pixels wide.
    ''' </summary>
    Private Sub frmAdressenWahlSQLSuchen_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        DataGridSQLSuchen.Width = (Me.Width) - (3 * lblCode.Location.X)
        DataGridSQLSuchen.Height = (Me.Height - StatusStrip1.Height) - (3 * lblCode.Location.Y) - (3 * lblCode.Height)
        DataGridSQLSuchen.Location = New Point(lblCode.Location.X, lblCode.Location.Y + 30)
    End Sub

    ''' <summary>
    ''' Every change of the filter re-runs the query, so the list narrows while the user types.
    ''' </summary>
    Private Sub txtBezeichnung_TextChanged(sender As Object, e As System.EventArgs) Handles txtBezeichnung.ValueChanged
        PopulateSQLSuchenGrid()
    End Sub
End Class
