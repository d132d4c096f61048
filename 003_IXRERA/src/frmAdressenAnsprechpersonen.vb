' Lists the contact persons of one address in a grid created at run time and edits them in text
' boxes on the same form; when myDatabase is MSSQL, inserts, updates and deletes go directly to
' the database. The caller sets intAdressenId before showing the form. Load restores the window
' bounds and column widths from the current user's registry key, then builds and fills the grid.
' FormClosing writes the bounds and widths back. Moving to a grid row loads that record into the
' text boxes through DatenLesen. Typing in them enters edit mode through SeiteGeaendert, which
' locks the grid until saving or cancelling calls DatenLoeschen and SeiteSperren.
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports System.Data.SqlClient
Imports System.Globalization
Public Class frmAdressenAnsprechpersonen
    ''' <summary>
    ''' Widths for the five grid columns. On load, indexes 1 to 4 come from the registry or default
    ''' to 200, 200, 40 and 100. All five are saved on closing, and FormatAnsprechpersonenGrid
    ''' applies them.
    ''' </summary>
    Private intSpalten(4) As Integer
    ''' <summary>
    ''' Becomes True once the grid has been added to the form and wired up, so only the first call
    ''' of PopulateDataGridAnsprechpersonen creates the control.
    ''' </summary>
    Private bolFormatGridAnsprechpersonen As Boolean
    Private SqlString As String
    Private strSuche As String
    ''' <summary>
    ''' Id of the record shown in the text boxes. 0 means none, which makes the save button insert
    ''' rather than update.
    ''' </summary>
    Private intAnsprechpersonenId As Integer
    ''' <summary>
    ''' Empty while browsing. SeiteGeaendert sets it to Aendern so edit mode is entered only once,
    ''' and DatenLoeschen and SeiteSperren reset it.
    ''' </summary>
    Private strMode As String
    ''' <summary>
    ''' Held False while code fills or clears the text boxes, so the ValueChanged handlers do not
    ''' treat those changes as user edits.
    ''' </summary>
    Private bolChange As Boolean
    ''' <summary>
    ''' Used by PopulateDataGridAnsprechpersonen; the other database methods declare a local
    ''' connection with the same name, which hides this field inside them.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection
    ''' <summary>
    ''' Created in code rather than in the designer. It is added to Controls and wired to its
    ''' handlers on the first populate.
    ''' </summary>
    Dim DataGridAnsprechpersonen As New DataGridView
    ''' <summary>
    ''' Address whose contact persons are listed. It must be set before the form loads because Load
    ''' queries with it, and it is written as AdressenId of new records.
    ''' </summary>
    Public intAdressenId As Integer

    Private Sub frmAdressenAnsprechpersonen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Left As Integer
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer

        ' The saved values are read only when funcRegistry returns True. Once On Error is active,
        ' any runtime error while reading jumps to the defaults at Fehler1; for example,
        ' OpenSubKey returning Nothing makes the first GetValue fail. On success, GoTo Weiter1
        ' skips the defaults.
        If funcRegistry("CurrentUser", "AdressenAnsprechpersonen", "Left", "IXRERA") = True Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AdressenAnsprechpersonen", True)
            On Error GoTo Fehler1
            Left = regKey.GetValue("Left")
            Top = regKey.GetValue("Top")
            Width = regKey.GetValue("Width")
            Height = regKey.GetValue("Height")
            intSpalten(1) = regKey.GetValue("Spalte1w")
            intSpalten(2) = regKey.GetValue("Spalte2w")
            intSpalten(3) = regKey.GetValue("Spalte3w")
            intSpalten(4) = regKey.GetValue("Spalte4w")
            regKey.Close()
            regKey = Nothing
            GoTo Weiter1
        End If
' Defaults: a 700 by 500 window at position 0,0 and the standard widths for columns 1 to 4.
Fehler1:
        Left = 0
        Top = 0
        Width = 700
        Height = 500
        intSpalten(1) = 200
        intSpalten(2) = 200
        intSpalten(3) = 40
        intSpalten(4) = 100
Weiter1:
        Me.Left = Left
        Me.Top = Top
        Me.Width = Width
        Me.Height = Height

        ' bolChange is cleared first so the text box updates during the initial fill do not switch
        ' the page into edit mode.
        bolChange = False
        bolFormatGridAnsprechpersonen = False
        PopulateDataGridAnsprechpersonen()
        ' Formatting after the fill applies the stored widths. It does nothing while the grid has
        ' no columns.
        FormatAnsprechpersonenGrid()
        bolChange = True
    End Sub

    Private Sub frmAdressenAnsprechpersonen_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' The current widths, including that of the hidden id column, are taken from the grid.
        ' This assumes the five-column query has already bound it.
        intSpalten(0) = DataGridAnsprechpersonen.Columns(0).Width
        intSpalten(1) = DataGridAnsprechpersonen.Columns(1).Width
        intSpalten(2) = DataGridAnsprechpersonen.Columns(2).Width
        intSpalten(3) = DataGridAnsprechpersonen.Columns(3).Width
        intSpalten(4) = DataGridAnsprechpersonen.Columns(4).Width

        Dim regKey As Microsoft.Win32.RegistryKey
        ' Opened writable (second argument True) so SetValue can store the values. OpenSubKey does
        ' not create the key, so the key must already exist.
        regKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\AdressenAnsprechpersonen", True)
        regKey.SetValue("Top", Me.Top)
        regKey.SetValue("Left", Me.Left)
        regKey.SetValue("Width", Me.Width)
        regKey.SetValue("Height", Me.Height)
        regKey.SetValue("Spalte0w", intSpalten(0))
        regKey.SetValue("Spalte1w", intSpalten(1))
        regKey.SetValue("Spalte2w", intSpalten(2))
        regKey.SetValue("Spalte3w", intSpalten(3))
        regKey.SetValue("Spalte4w", intSpalten(4))
        regKey.Close()
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Setting DialogResult on a modal form closes it. Abort, unlike the OK set by
        ' double-clicking a row, lets the caller tell that no row was chosen.
        Me.DialogResult = DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Requeries the grid. On the first call it also creates and wires the grid. It then selects
    ''' the contact persons of intAdressenId in the current firm, narrowed to codes that start with
    ''' the search text when one is given. It binds a fresh DataTable, reports the row count in the
    ''' status bar and reapplies the column formatting.
    ''' </summary>
    Public Sub PopulateDataGridAnsprechpersonen()

        bolChange = False

        If bolFormatGridAnsprechpersonen = False Then
            Me.Controls.Add(DataGridAnsprechpersonen)
            ' Size and position are derived from lblCode and btnSpeichern so the grid fills the
            ' space between the search row and the buttons. Example: a 700 by 500 form with
            ' lblCode at (12, 10) and btnSpeichern at Y 420 gives width 700-48=652 and height
            ' 500-20-30-80=370, placed at (12, 40).
            DataGridAnSprechpersonen.Width = Me.Width - 4 * lblCode.Location.X
            DataGridAnSprechpersonen.Height = Me.Height - 2 * lblCode.Location.Y - 30 - (Me.Height - btnSpeichern.Location.Y)
            DataGridAnSprechpersonen.Location = New System.Drawing.Point(lblCode.Location.X, lblCode.Location.Y + 30)
            DataGridAnSprechpersonen.Anchor = AnchorStyles.Top
            DataGridAnSprechpersonen.Anchor = AnchorStyles.Left
            DataGridFormatieren(DataGridAnSprechpersonen)
            ' Handlers are attached here rather than with Handles because the grid exists only at
            ' run time. The bolFormatGridAnsprechpersonen guard keeps them from being attached
            ' twice.
            AddHandler DataGridAnsprechpersonen.DoubleClick, AddressOf DataGridAnsprechpersonen_DoubleClick
            AddHandler DataGridAnsprechpersonen.CurrentCellChanged, AddressOf DataGridAnsprechpersonen_CurrentCellChanged
            DataGridAnsprechpersonen.Show()
            bolFormatGridAnsprechpersonen = True
        End If

        If myDatabase = "MSSQL" Then
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            ' The column order (id, Suchschluessel, Name, Code, Tel_direkt) is what
            ' FormatAnsprechpersonenGrid, the row handlers, btnDelete_Click and
            ' ZeileMarkierenTxtKons index into. Adding or reordering columns means updating all of
            ' those indexes.
            SqlString = "SELECT mAdressenAnsprechpersonen.AnsprechpersonenId, mAdressen.Suchschluessel, mAdressenAnsprechpersonen.Name, mAdressenAnsprechpersonen.Code, mAdressenAnsprechpersonen.Tel_direkt  FROM mAdressenAnsprechpersonen "
            SqlString += "INNER JOIN mAdressen on mAdressen.AdressenId = mAdressenAnsprechpersonen.AdressenId Where "
            ' The code filter is added only for a non-blank search. Its trailing AND joins it to
            ' the address condition that always follows.
            If txtCodeSuche.Text.Trim.Length > 0 Then
                SqlString += " Code like @CodeSuche AND "
            End If

            SqlString += " mAdressenAnsprechpersonen.AdressenId = " & intAdressenId & " AND "
            SqlString += " mAdressenAnsprechpersonen.FirmaId = " & gFirma

            SqlString += " ORDER By mAdressenAnsprechpersonen.Name"

            Dim da As New SqlDataAdapter
            ' CreateSqlDataAdapter supplies a fully configured adapter on this connection. Only
            ' its SelectCommand is used here, with its text replaced by the query built above.
            da = CreateSqlDataAdapter(SqlConnection1)

            da.SelectCommand.CommandText = SqlString
            ' The value is a prefix pattern: search text ab becomes ab%, which matches every code
            ' starting with ab. The parameter is also supplied when the query does not reference
            ' it.
            da.SelectCommand.Parameters.AddWithValue("@CodeSuche", txtCodeSuche.Text.Trim & "%")
            da.SelectCommand.ExecuteReader()

            da.SelectCommand.Connection.Close()

            ' Populate a new data table and bind it to the DataGrid
            Dim dataTable As New DataTable
            ' InvariantCulture makes sorting and string comparison in the table independent of the
            ' user's regional settings.
            dataTable.Locale = CultureInfo.InvariantCulture

            Dim iNumRows As Integer
            ' Fill opens the connection itself when it is closed. It returns the number of rows
            ' added, which drives the status message.
            iNumRows = da.Fill(dataTable)
            DataGridAnsprechpersonen.DataSource = dataTable

            ' Zero, one and several rows get different wording; for example, 3 rows shows 3
            ' followed by the plural text.
            If iNumRows = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf iNumRows > 1 Then
                ToolStripStatusLabel2.Text = iNumRows & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = iNumRows & " Eintrag gefunden"
            End If

            SqlConnection1.Close()
            FormatAnsprechpersonenGrid()
        ElseIf myDatabase = "Pervasive" Then
        End If
        ' Turned back on only after rebinding, during which CurrentCellChanged may already have
        ' loaded a row into the text boxes.
        bolChange = True
    End Sub

    ''' <summary>
    ''' Builds an adapter whose commands address mAdressenAnsprechpersonen by AnsprechpersonenId and
    ''' Name. AddWithKey makes Fill also load primary key information into the DataTable.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        Dim adapter As SqlDataAdapter = New SqlDataAdapter
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        adapter.SelectCommand = New SqlCommand( _
            "SELECT AnsprechpersonenId, Name FROM mAdressenAnsprechpersonen", connection)
        adapter.InsertCommand = New SqlCommand( _
            "INSERT INTO mAdressenAnsprechpersonen (AnsprechpersonenId, Name) VALUES (@AnsprechpersonenId, @Name)", connection)
        'UPDATE command insertion
        adapter.UpdateCommand = New SqlCommand( _
            "UPDATE mAdressenAnsprechpersonen SET AnsprechpersonenId = @TextKonservenID, Name = @Name WHERE AnsprechpersonenId = @oldAnsprechpersonenId", connection)
        'DELETE command insertion
        adapter.DeleteCommand = New SqlCommand( _
            "DELETE FROM mAdressenAnsprechpersonen WHERE AnsprechpersonenId = @AnsprechpersonenId", connection)
        ' Add the parameters for the InsertCommand.
        adapter.InsertCommand.Parameters.Add( _
 "@AnsprechpersonenId", SqlDbType.Int, 0, "AnsprechpersonenId")
        ' Parameters are mapped to source columns so that Update can fill them from each changed
        ' DataRow.
        adapter.InsertCommand.Parameters.Add( _
 "@Name", SqlDbType.VarChar, 50, "Name")

        ' Add the parameters for the UpdateCommand.
        adapter.UpdateCommand.Parameters.Add( _
  "@AnsprechpersonenId", SqlDbType.Int, 0, "AnsprechpersonenId")
        adapter.UpdateCommand.Parameters.Add( _
 "@Name", SqlDbType.VarChar, 50, "Name")

        Dim parameter As SqlParameter = _
            adapter.UpdateCommand.Parameters.Add( _
                "@oldAnsprechpersonenId", SqlDbType.Int, 0, "AnsprechpersonenId")
        ' The old-id parameter reads the row's Original version, so the update's WHERE clause
        ' still finds the row after its id was changed in the DataTable.
        parameter.SourceVersion = DataRowVersion.Original

        ' Add the parameters for the DeleteCommand.
        Dim deleteParameter As SqlParameter = adapter.DeleteCommand.Parameters.Add( _
            "@AnsprechpersonenId", SqlDbType.Int, 0, "AnsprechpersonenId")

        ' Delete reads the Original id because a row marked deleted no longer exposes its Current
        ' values.
        deleteParameter.SourceVersion = DataRowVersion.Original
        Return adapter
    End Function

    ''' <summary>
    ''' The row index is checked against the bound row count from the BindingContext. An index of -1
    ''' (no current cell) or one past the end keeps the form open and shows a warning.
    ''' </summary>
    Private Sub DataGridAnsprechpersonen_DoubleClick(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim intAnzZeilen As Integer

        Cursor.Current = Cursors.AppStarting

        intAnzZeilen = DataGridAnsprechpersonen.BindingContext(DataGridAnsprechpersonen.DataSource, DataGridAnsprechpersonen.DataMember).Count
        i = DataGridAnsprechpersonen.CurrentCellAddress.Y
        If i >= 0 And i < intAnzZeilen Then
            ' On a modal form, OK closes the dialog and returns OK to the caller.
            Me.DialogResult = DialogResult.OK
        Else
            Me.DialogResult = DialogResult.None
            MsgBox("Bitte zuerst eine Ansprechperson wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        End If
        Exit Sub

    End Sub

    ''' <summary>
    ''' Loads the newly current row's record into the text boxes. This fires during rebinding and
    ''' from ZeileMarkierenTxtKons as well as on user navigation.
    ''' </summary>
    Private Sub DataGridAnsprechpersonen_CurrentCellChanged(sender As Object, e As EventArgs)
        Dim i As Integer
        Dim intAnzZeilen As Integer

        intAnzZeilen = DataGridAnsprechpersonen.BindingContext(DataGridAnsprechpersonen.DataSource, DataGridAnsprechpersonen.DataMember).Count
        i = DataGridAnsprechpersonen.CurrentCellAddress.Y
        ' intAnzZeilen > 0 already follows from the other two tests, but it makes the empty-grid
        ' case explicit.
        If i >= 0 And i < intAnzZeilen And intAnzZeilen > 0 Then
            Cursor.Current = Cursors.AppStarting
            ' Column 0 is the hidden AnsprechpersonenId. Storing it makes a later save update this
            ' record instead of inserting a new one.
            intAnsprechpersonenId = DataGridAnsprechpersonen.Item(0, i).Value
            DatenLesen(intAnsprechpersonenId)
            Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Sets captions and widths for the five query columns. It is skipped while the grid has no
    ''' columns, for example before the first bind.
    ''' </summary>
    Sub FormatAnsprechpersonenGrid()
        Dim dg As dataGridView
        dg = DataGridAnsprechpersonen


        If DataGridAnsprechpersonen.ColumnCount > 0 Then
            dg.Columns.Item(0).HeaderText = "AnsprechpersonId"
            ' The id column gets at least its MinimumWidth because a DataGridViewColumn rejects a
            ' smaller width, and intSpalten(0) is 0 until the first close. The column is then
            ' hidden.
            dg.Columns.Item(0).Width = Math.Max(intSpalten(0), dg.Columns.Item(0).MinimumWidth)
            dg.Columns.Item(0).Visible = False


            dg.Columns.Item(1).HeaderText = "Suchschluessel"
            dg.Columns.Item(1).Width = intSpalten(1)

            dg.Columns.Item(2).HeaderText = "Name"
            dg.Columns.Item(2).Width = intSpalten(2)

            dg.Columns.Item(3).HeaderText = "Code"
            dg.Columns.Item(3).Width = intSpalten(3)

            dg.Columns.Item(4).HeaderText = "Tel_direkt"
            dg.Columns.Item(4).Width = intSpalten(4)

        End If
        dg = Nothing
    End Sub

    ''' <summary>
    ''' Recomputes the grid layout from the first populate on every resize. The three status labels
    ''' split the width 1:4:1; for example, a 600-wide form gives 95, 380 and 95.
    ''' </summary>
    Private Sub frmAdressenAnsprechpersonen_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DataGridAnSprechpersonen.Width = Me.Width - 4 * lblCode.Location.X
        DataGridAnSprechpersonen.Height = Me.Height - 2 * lblCode.Location.Y - 30 - (Me.Height - btnSpeichern.Location.Y)
        DataGridAnSprechpersonen.Location = New System.Drawing.Point(lblCode.Location.X, lblCode.Location.Y + 30)
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6) - 5
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 20
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6) - 5
    End Sub

    ''' <summary>
    ''' Making a cell current fires CurrentCellChanged, which loads the chosen row's record into the
    ''' text boxes. An empty strCode or an empty grid leaves the selection unchanged.
    ''' </summary>
    Private Sub ZeileMarkierenTxtKons(strCode As String)
        If strCode.Length > 0 Then
            Dim blnZeileGefunden As Boolean
            blnZeileGefunden = False
            Do While blnZeileGefunden = False
                Dim i As Integer
                Dim intAnzZeilen As Integer
                intAnzZeilen = DataGridAnsprechpersonen.BindingContext(DataGridAnsprechpersonen.DataSource, DataGridAnsprechpersonen.DataMember).Count
                For i = 0 To intAnzZeilen - 1
                    ' Compares against column 3, which holds the Code in the grid's query. When no
                    ' row matches, the first row is selected instead.
                    If strCode = DataGridAnsprechpersonen.Item(3, i).Value Then
                        ' Cell 1 is used because cell 0 is hidden, and a hidden cell cannot become
                        ' the current cell.
                        DataGridAnsprechpersonen.CurrentCell = DataGridAnsprechpersonen.Rows(i).Cells(1)
                        ' und den Namen auf die Zeile mit dem aktuellen Datensatz markieren
                        DataGridAnsprechpersonen.Rows(i).Selected = True
                        blnZeileGefunden = True
                        Exit For
                    End If
                Next
                If blnZeileGefunden = False Then
                    If intAnzZeilen > 0 Then
                        ' und den Namen auf die Zeile mit dem aktuellen Datensatz markieren
                        DataGridAnsprechpersonen.CurrentCell = DataGridAnsprechpersonen.Rows(0).Cells(1)
                        DataGridAnsprechpersonen.Rows(0).Selected = True
                    End If
                    blnZeileGefunden = True
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Each change of the search text requeries, so the grid follows the prefix as the user types.
    ''' </summary>
    Private Sub txtCodeSuche_TextChanged(sender As Object, e As EventArgs) Handles txtCodeSuche.ValueChanged
        PopulateDataGridAnsprechpersonen()
    End Sub

    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        ' Clears the prefix filter so the next populate lists every contact person of the address.
        txtCodeSuche.Text = ""
        PopulateDataGridAnsprechpersonen()
    End Sub

    ''' <summary>
    ''' The button has two roles. Labelled &amp;Neu, it only clears the text boxes and relocks the
    ''' page, ready for a new entry. Labelled &amp;Speichern (set by SeiteGeaendert), it validates
    ''' the input, then updates the loaded record when intAnsprechpersonenId &gt; 0 or inserts a new
    ''' one otherwise.
    ''' </summary>
    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim strSql As String
        Dim strSqlCodeCheck As String
        Dim strCode As String
        Dim strAktuellerCode As String
        ' The time is taken once as text. The update converts it back with CDate, and the insert
        ' passes it to a DateTime parameter.
        strAktuellerCode = Date.Now
        Cursor.Current = Cursors.AppStarting
        If btnSpeichern.Text = "&Speichern" Then
            strCode = txtCode.Text.Trim
            If DatenUeberpruefung() = True Then
                ' A nonzero id means a record was loaded from the grid, so this save edits that
                ' record.
                If intAnsprechpersonenId > 0 Then ' Update
                    If myDatabase = "MSSQL" Then
                        ' Zuerst prüfen, ob der Code bereits vorhanden ist
                        strSqlCodeCheck = "SELECT AnsprechpersonenId, Name from mAdressenAnsprechpersonen where Code = @Code "
                        strSqlCodeCheck = strSqlCodeCheck & " AND FirmaId = " & gFirma
                        strSqlCodeCheck = strSqlCodeCheck & " AND AdressenId = " & intAdressenId
                        ' Excluding the record's own id lets it keep its code while still
                        ' rejecting a code already used by another contact person of the same
                        ' address and firm.
                        strSqlCodeCheck = strSqlCodeCheck & " AND AnsprechpersonenId <> " & intAnsprechpersonenId

                        If myDatabase = "MSSQL" Then
                            Dim SqlConnection1 As New SqlConnection
                            Dim cmdCheckCode As New SqlClient.SqlCommand

                            SqlConnection1.ConnectionString = myConnectionString
                            SqlConnection1.Open()

                            cmdCheckCode.Connection = SqlConnection1
                            cmdCheckCode.CommandText = strSqlCodeCheck
                            cmdCheckCode.Parameters.AddWithValue("@Code", strCode)
                            ' ExecuteScalar returns the first column of the first row, which is
                            ' the id of a clashing record. With no match it returns Nothing, which
                            ' converts to 0.
                            Dim i As Integer = cmdCheckCode.ExecuteScalar
                            If i > 0 Then ' Code bereits vorhanden?
                                Me.Refresh()
                                MsgBox("Code für Ansprechperson bereits vorhanden!", MsgBoxStyle.Critical)
                                SqlConnection1.Close()
                                Exit Sub
                            End If

                            strSql = "UPDATE mAdressenAnsprechpersonen Set Code = @Code,"
                            strSql = strSql & " FirmaId = " & gFirma & ","
                            strSql = strSql & " Name = @Name,"
                            strSql = strSql & " Briefanrede = @Briefanrede,"
                            strSql = strSql & " Tel_direkt = @Tel_direkt,"
                            strSql = strSql & " Tel_Natel = @Tel_Natel,"
                            strSql = strSql & " EMail = @EMail,"
                            strSql = strSql & " UpdatedBy = " & gUserId & ","
                            strSql = strSql & " UpdatedDate = @UpdatedDate"
                            ' Only the id selects the row. FirmaId is rewritten with the current
                            ' firm and UpdatedBy with gUserId.
                            strSql = strSql & " Where AnsprechpersonenId = " & intAnsprechpersonenId

                            Dim cmdChange As New SqlCommand
                            Try
                                cmdChange.Connection = SqlConnection1
                                cmdChange.CommandText = strSql
                                cmdChange.Parameters.AddWithValue("@Code", fncText(txtCode.Text.Trim))
                                cmdChange.Parameters.AddWithValue("@Name", txtName.Text)
                                cmdChange.Parameters.AddWithValue("@Briefanrede", txtBriefanrede.Text)
                                cmdChange.Parameters.AddWithValue("@Tel_direkt", txtTel_direkt.Text)
                                cmdChange.Parameters.AddWithValue("@Tel_Natel", txtTel_Natel.Text)
                                cmdChange.Parameters.AddWithValue("@EMail", txtEMail.Text)
                                cmdChange.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = CDate(strAktuellerCode)
                                cmdChange.ExecuteNonQuery()
                                ' DialogResult None keeps the modal form open after the save. The
                                ' grid is then requeried to show the change.
                                Me.DialogResult = DialogResult.None
                                PopulateDataGridAnsprechpersonen()
                            Catch ex As Exception
                                ' On failure the method exits before the fields are cleared, so
                                ' the user's input stays in the boxes for another attempt.
                                MsgBox(ex.Message)
                                SqlConnection1.Close()
                                Exit Sub
                            End Try
                            SqlConnection1.Close()
                        End If
                    End If
                Else ' New
                    ' For a new record, any existing row with the same code in the same address
                    ' and firm blocks the insert.
                    strSqlCodeCheck = "SELECT AnsprechpersonenId,Name from mAdressenAnsprechpersonen where Code = @Code AND "
                    strSqlCodeCheck = strSqlCodeCheck & " FirmaId = " & gFirma
                    strSqlCodeCheck = strSqlCodeCheck & " AND AdressenId = " & intAdressenId

                    If myDatabase = "MSSQL" Then
                        Dim SqlConnection1 As New SqlConnection
                        Dim cmdCheckCode As New SqlClient.SqlCommand

                        SqlConnection1.ConnectionString = myConnectionString
                        SqlConnection1.Open()

                        cmdCheckCode.Connection = SqlConnection1
                        cmdCheckCode.CommandText = strSqlCodeCheck
                        cmdCheckCode.Parameters.AddWithValue("@Code", txtCode.Text.Trim)
                        ' As in the update path, a clashing record's id makes the value nonzero,
                        ' and no match gives 0.
                        Dim i As Integer = cmdCheckCode.ExecuteScalar
                        If i > 0 Then ' Code bereits vorhanden?
                            Me.Refresh()
                            MsgBox("Code für Ansprechperson bereits vorhanden!", MsgBoxStyle.Critical)
                            SqlConnection1.Close()
                            Exit Sub
                        End If

                        strSql = "Insert Into mAdressenAnsprechpersonen (AdressenId, FirmaId, Code, Name, Briefanrede, Tel_direkt, Tel_Natel, EMail, UpdatedBy, UpdatedDate)"
                        strSql &= " Values (@AdressenId, @FirmaId, @Code, @Name, @Briefanrede, @Tel_direkt, @Tel_Natel, @EMail, @UpdatedBy, @UpdatedDate) "

                        Dim cmdNew As SqlCommand
                        cmdNew = SqlConnection1.CreateCommand()
                        Try
                            cmdNew.Connection = SqlConnection1
                            cmdNew.CommandText = strSql
                            ' Every column value is supplied as a typed parameter, including the
                            ' address, firm and user ids.
                            cmdNew.Parameters.Add("@AdressenId", SqlDbType.Int, 8, "AdressenId").Value = intAdressenId
                            cmdNew.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                            cmdNew.Parameters.Add("@Code", SqlDbType.VarChar, 1, "Code").Value = fncText(txtCode.Text)
                            cmdNew.Parameters.Add("@Name", SqlDbType.VarChar, 50, "Name").Value = txtName.Text
                            cmdNew.Parameters.Add("@Briefanrede", SqlDbType.VarChar, 50, "Briefanrede").Value = txtBriefanrede.Text
                            cmdNew.Parameters.Add("@Tel_direkt", SqlDbType.VarChar, 20, "Tel_direkt").Value = txtTel_direkt.Text
                            cmdNew.Parameters.Add("@Tel_Natel", SqlDbType.VarChar, 20, "Tel_Natel").Value = txtTel_Natel.Text
                            cmdNew.Parameters.Add("@EMail", SqlDbType.VarChar, 100, "EMail").Value = txtEMail.Text
                            cmdNew.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                            cmdNew.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strAktuellerCode
                            cmdNew.ExecuteNonQuery()
                            ' The form stays open after the insert, and the requery shows the new
                            ' row.
                            Me.DialogResult = DialogResult.None
                            PopulateDataGridAnsprechpersonen()
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical)
                            SqlConnection1.Close()
                            cmdNew.Dispose()
                            Exit Sub
                        End Try

                        SqlConnection1.Close()
                        cmdNew.Dispose()

                    End If
                End If
                ' Daten Löschen.
                DatenLoeschen()
                ' After the save the page returns to browse mode with empty fields and the Neu
                ' label.
                SeiteSperren()
            End If
            ' The saved record is found again by its code in the requeried grid. When the current
            ' cell changes as a result, the record is loaded back into the text boxes.
            If strCode.Length > 0 Then
                ZeileMarkierenTxtKons(strCode)
            End If
        Else
            DatenLoeschen()
            SeiteSperren()
        End If

    End Sub

    ''' <summary>
    ''' Fills the text boxes from one record of the current firm. NULL columns become empty text,
    ''' and an id with no matching row leaves the boxes unchanged because the loop body never runs.
    ''' </summary>
    Public Sub DatenLesen(intAnsprechpersonSuche As String)
        Dim SqlSelect As String
        Dim readerSql As SqlDataReader

        ' bolChange is held False during the fills so the ValueChanged handlers do not enter edit
        ' mode.
        bolChange = False

        SqlSelect = "SELECT AnsprechpersonenId, Name, Briefanrede, Tel_direkt, Tel_Natel, EMail, Code  FROM mAdressenAnsprechpersonen " & _
                                   "WHERE AnsprechpersonenId = @AnsprechpersonenId" & _
                                   "  AND FirmaId = " & gFirma
        If myDatabase = "MSSQL" Then
            Dim SqlConnection1 As New SqlConnection
            Dim cmd As New SqlCommand
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            cmd.Connection = SqlConnection1
            cmd.CommandText = SqlSelect
            cmd.Parameters.AddWithValue("@AnsprechpersonenId", intAnsprechpersonSuche)
            readerSql = cmd.ExecuteReader()
            Try
                ' Ordinals follow the SELECT list: 1 is Name and 6 is Code. Column 0, the id, is
                ' not read back.
                While readerSql.Read()
                    If readerSql.IsDBNull(1) Then
                        txtName.Text = ""
                    Else
                        txtName.Text = readerSql.GetString(1)
                    End If
                    If readerSql.IsDBNull(2) Then
                        txtBriefanrede.Text = ""
                    Else
                        txtBriefanrede.Text = readerSql.GetString(2)
                    End If
                    If readerSql.IsDBNull(3) Then
                        txtTel_direkt.Text = ""
                    Else
                        txtTel_direkt.Text = readerSql.GetString(3)
                    End If
                    If readerSql.IsDBNull(4) Then
                        txtTel_Natel.Text = ""
                    Else
                        txtTel_Natel.Text = readerSql.GetString(4)
                    End If
                    If readerSql.IsDBNull(5) Then
                        txtEMail.Text = ""
                    Else
                        txtEMail.Text = readerSql.GetString(5)
                    End If
                    If readerSql.IsDBNull(6) Then
                        txtCode.Text = ""
                    Else
                        txtCode.Text = readerSql.GetString(6)
                    End If
                End While
                readerSql.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Each call opens and disposes its own connection, separate from the field used for
            ' the grid.
            SqlConnection1.Close()
            SqlConnection1.Dispose()
        End If
        bolChange = True
    End Sub

    ''' <summary>
    ''' Requires a non-blank code and then a non-blank name. Only the first missing field gets a
    ''' message.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolOK As Boolean

        bolOK = True
        If txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code für Textkonserve erfassen!", MsgBoxStyle.Critical)
            bolOK = False
        ElseIf txtName.Text.Trim.Length = 0 Then
            MsgBox("Bitte Name der Ansprechperson erfassen!", MsgBoxStyle.Critical)
            bolOK = False
        End If
        DatenUeberpruefung = bolOK
    End Function

    ''' <summary>
    ''' Resets the page to its empty state. Setting intAnsprechpersonenId to 0 makes the next save
    ''' an insert, and bolChange stays False so clearing the boxes does not itself trigger edit
    ''' mode.
    ''' </summary>
    Public Sub DatenLoeschen()
        bolChange = False
        strMode = ""
        txtCode.Text = ""
        txtName.Text = ""
        txtBriefanrede.Text = ""
        txtTel_direkt.Text = ""
        txtTel_Natel.Text = ""
        txtEMail.Text = ""
        intAnsprechpersonenId = 0
        bolChange = True
    End Sub

    ''' <summary>
    ''' Runs on the first user edit after browsing. The strMode test makes it take effect once, and
    ''' bolChange filters out changes made by code. It relabels the save button and disables the
    ''' grid, search and delete so the current row cannot move while unsaved input is in the boxes.
    ''' btnQuit2 becomes the Escape button.
    ''' </summary>
    Public Sub SeiteGeaendert()
        If strMode = "" And bolChange = True Then
            btnSpeichern.Text = "&Speichern"
            strMode = "Aendern"
            btnDelete.Enabled = False
            btnQuit.Enabled = True
            btnAlle.Enabled = False
            DataGridAnsprechpersonen.Enabled = False
            txtCodeSuche.Enabled = False
            Me.CancelButton = btnQuit2
        End If
    End Sub

    ''' <summary>
    ''' Reverses SeiteGeaendert: restores the Neu label, re-enables browsing and makes btnQuit the
    ''' Escape button again.
    ''' </summary>
    Public Sub SeiteSperren()

        btnSpeichern.Text = "&Neu"
        strMode = ""
        btnDelete.Enabled = True
        btnQuit.Enabled = True
        btnAlle.Enabled = True
        DataGridAnsprechpersonen.Enabled = True
        txtCodeSuche.Enabled = True
        Me.CancelButton = btnQuit
    End Sub

    Private Sub txtCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SeiteGeaendert()
    End Sub

    Private Sub txtBezeichnung_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SeiteGeaendert()
    End Sub

    ''' <summary>
    ''' Deletes the current row, or the first row when no cell is current, after a yes/no prompt. It
    ''' then requeries and moves the selection to the record with the next smaller code.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim strId As String
        Dim strCode As String
        Dim intAnzZeilen As Integer
        Dim i As Integer
        Dim strSql As String
        Dim strAnachCode As String
        Dim bolReaderSqlok As Boolean

        intAnzZeilen = DataGridAnsprechpersonen.BindingContext(DataGridAnsprechpersonen.DataSource, DataGridAnsprechpersonen.DataMember).Count

        i = DataGridAnsprechpersonen.CurrentCellAddress.Y
        If i < 0 And intAnzZeilen > 0 Then
            i = 0
        End If
        If i >= 0 And i < intAnzZeilen Then
            strId = DataGridAnsprechpersonen.Item(0, i).Value
            ' Column 2 holds Name, which is used only in the prompt text.
            strCode = DataGridAnsprechpersonen.Item(2, i).Value
            strAnachCode = ""
            If MsgBox("Wollen Sie die Ansprechperson '" & strCode & "' wirklich löschen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.AppStarting
                If myDatabase = "MSSQL" Then
                    Dim SqlConnection1 As New SqlConnection
                    Dim da As New SqlDataAdapter
                    Dim readerSql As SqlDataReader
                    Dim cmdLöschen As New SqlCommand
                    Dim cmd As New SqlCommand

                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()

                    ' Looks up the largest code below the deleted one in the same address and
                    ' firm. Example: with codes A, B and C, deleting B yields A. Deleting the
                    ' smallest code finds nothing and leaves strAnachCode empty.
                    strSql = "SELECT Code FROM mAdressenAnsprechpersonen "
                    strSql += " WHERE Code < @Code"
                    strSql += " AND FirmaId = " & gFirma
                    strSql += " AND AdressenId = " & intAdressenId
                    strSql += " ORDER BY Code Desc"

                    Try
                        cmd.Connection = SqlConnection1
                        cmd.CommandText = strSql
                        cmd.Parameters.AddWithValue("@Code", DataGridAnsprechpersonen.Item(3, i).Value)
                        readerSql = cmd.ExecuteReader
                        bolReaderSqlok = False
                        ' In descending order, the first non-NULL code is the nearest smaller one,
                        ' so reading stops there.
                        Do While bolReaderSqlok = False And readerSql.Read = True
                            If readerSql.IsDBNull(0) = False Then
                                bolReaderSqlok = True
                                strAnachCode = readerSql.GetString(0)
                                Exit Do
                            End If
                        Loop
                        readerSql.Close()
                    Catch ex As Exception
                        ' A failed lookup only means that no row is reselected afterwards.
                        strAnachCode = ""
                    End Try

                    'Löschen in der Tabelle mAdressenAnsprechpersonen
                    strSql = "DELETE FROM mAdressenAnsprechpersonen Where AnsprechpersonenId = " & strId
                    ' The row is deleted only when both the id and the current firm match.
                    strSql = strSql & " AND FirmaId = " & gFirma
                    Try
                        cmdLöschen.Connection = SqlConnection1
                        cmdLöschen.CommandText = strSql
                        cmdLöschen.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try

                    ' The requery runs even if the delete failed, so the grid shows the database's
                    ' actual state.
                    PopulateDataGridAnsprechpersonen()
                    If strAnachCode.Trim.Length > 0 Then
                        ZeileMarkierenTxtKons(strAnachCode)
                    End If
                    SqlConnection1.Close()
                ElseIf myDatabase = "Pervasive" Then
                End If
                Cursor.Current = Cursors.Default
            End If
        Else
            MsgBox("Bitte zuerst eine Ansprechperson wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        End If
    End Sub

    ''' <summary>
    ''' Cancels the edit by clearing the boxes and unlocking browsing. It then reloads the record of
    ''' the row that is still current, since the grid could not move during editing.
    ''' </summary>
    Private Sub btnQuit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit2.Click
        Me.DialogResult = DialogResult.None
        DatenLoeschen()
        SeiteSperren()
        DataGridAnsprechpersonen_CurrentCellChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Shared ValueChanged handler for the six input boxes. Any change can switch the page into
    ''' edit mode through SeiteGeaendert.
    ''' </summary>
    Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTel_Natel.ValueChanged, txtCode.ValueChanged, txtName.ValueChanged, txtEMail.ValueChanged, txtTel_direkt.ValueChanged, txtBriefanrede.ValueChanged
        SeiteGeaendert()
    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs)
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Returns True when any contact person of the current firm has the trimmed code; the query
    ''' does not filter by intAdressenId, so every address is searched. Blank input returns False
    ''' without a query, and a failed query shows a message.
    ''' </summary>
    Public Function funkAnsprechpersonVorhanden(strLstCode As String) As Boolean
        Dim strSql As String
        funkAnsprechpersonVorhanden = False

        If strLstCode.Trim.Length > 0 Then
            strSql = "SELECT AnsprechpersonenId, Code, Name FROM mAdressenAnsprechpersonen WHERE "
            strSql = strSql & " Code = @Code "
            strSql = strSql & " AND FirmaId = " & gFirma


            If myDatabase = "MSSQL" Then
                Dim SqlConnection1 As New SqlConnection
                Dim cmd As New SqlCommand

                SqlConnection1.ConnectionString = myConnectionString
                SqlConnection1.Open()

                Try
                    cmd.Connection = SqlConnection1
                    cmd.CommandText = strSql
                    cmd.Parameters.AddWithValue("@Code", strLstCode.Trim)
                    Dim readerSql As SqlDataReader
                    readerSql = cmd.ExecuteReader()
                    ' HasRows is enough here because only whether a match exists matters, not how
                    ' many rows match.
                    If readerSql.HasRows = True Then
                        funkAnsprechpersonVorhanden = True
                    End If
                    readerSql.Close()
                    cmd.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der Ansprechperson: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
                SqlConnection1.Close()
                SqlConnection1.Dispose()

            ElseIf myDatabase = "Pervasive" Then
            End If

        End If
    End Function

End Class
