' Lists, loads and saves user records of the table mBenutzer for the current firm (gFirma), with a
' search grid on one tab and edit fields on another. Load restores the window bounds and grid
' column widths from HKCU\Software\IXRERA\Benutzer, or falls back to fixed defaults, and Closing
' writes them back unless FunkStop returns True. PopulateDataGrid builds its query with
' SqlStringBenutzer and fills DataGridBenutzer, and FormatDataGrid names and sizes the columns.
' Grid events pass the selected user name to DatenLesen, which fills the edit fields, and
' DatenSpeichern writes them back with an UPDATE or, in mode "Neu", an INSERT. The flag bolChange
' is shared state: while it is False the grid handlers ignore cell and width changes, so code that
' rebinds the grid or fills fields sets it False first.
Imports Microsoft.Win32
Partial Public Class frmBenutzer
    Inherits System.Windows.Forms.Form

    Private Sub frmBenutzer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLeft As Integer, intTop As Integer, intWidth As Integer, intHeight As Integer, intWindowState As Integer
        ' The registry is read only when funcRegistry returns True for the value Left; otherwise
        ' the defaults in the Else branch are used directly.
        If funcRegistry("CurrentUser", "Benutzer", "Left", "IXRERA") Then
            Dim regkey As RegistryKey
            regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Benutzer", True)

            ' From here, any runtime error jumps to the label Fehler inside the Else branch, so
            ' all values are reset to the defaults. CInt of a missing value gives 0 rather than an
            ' error, so only failures such as a missing key or a non-numeric value take that path.
            On Error GoTo Fehler

            intLeft = CInt(regkey.GetValue("Left"))
            intTop = CInt(regkey.GetValue("Top"))
            intWidth = CInt(regkey.GetValue("Width"))
            intHeight = CInt(regkey.GetValue("Height"))
            intWindowState = CInt(regkey.GetValue("WindowState"))
            'DataGrid1 Einstellungen
            intSpalten(1) = CInt(regkey.GetValue("Spalte1w"))
            intSpalten(2) = CInt(regkey.GetValue("Spalte2w"))
            intSpalten(3) = CInt(regkey.GetValue("Spalte3w"))
            'DataGridStatus Einstellungen
            intSpaltenStatus(1) = CInt(regkey.GetValue("Spalte1StatusW"))
            intSpaltenStatus(2) = CInt(regkey.GetValue("Spalte2StatusW"))
            intSpaltenStatus(3) = CInt(regkey.GetValue("Spalte3StatusW"))
            intSpaltenStatus(4) = CInt(regkey.GetValue("Spalte4StatusW"))
            intSpaltenStatus(5) = CInt(regkey.GetValue("Spalte5StatusW"))
            intSpaltenStatus(6) = CInt(regkey.GetValue("Spalte6StatusW"))
            intSpaltenStatus(7) = CInt(regkey.GetValue("Spalte7StatusW"))
            intSpaltenStatus(8) = CInt(regkey.GetValue("Spalte8StatusW"))
            intSpaltenStatus(9) = CInt(regkey.GetValue("Spalte9StatusW"))
            intSpaltenStatus(10) = CInt(regkey.GetValue("Spalte10StatusW"))
            intSpaltenStatus(11) = CInt(regkey.GetValue("Spalte11StatusW"))
            intSpaltenStatus(12) = CInt(regkey.GetValue("Spalte12StatusW"))
            intSpaltenStatus(13) = CInt(regkey.GetValue("Spalte13StatusW"))
            ' Turns the jump off again before the key is closed, so later errors in this method
            ' are no longer sent to the defaults.
            On Error GoTo 0

            regkey.Close()
            regkey = Nothing
        Else
' Reached either through the Else branch or through a jump from On Error GoTo Fehler while the
' values were being read.
Fehler:
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600
            ' Code 2 stands for Normal in the Select below, so the defaults open an 800 by 600
            ' window at the top-left corner.
            intWindowState = 2
            'DataGrid1 Einstellungen
            intSpalten(1) = 200
            intSpalten(2) = 100
            intSpalten(3) = 100
            'DataGridStatus Einstellungen
            intSpaltenStatus(1) = 150
            intSpaltenStatus(2) = 300
            intSpaltenStatus(3) = 300
            intSpaltenStatus(4) = 50
            intSpaltenStatus(5) = 50
            intSpaltenStatus(6) = 50
            intSpaltenStatus(7) = 50
            intSpaltenStatus(8) = 50
            intSpaltenStatus(9) = 50
            intSpaltenStatus(10) = 50
            intSpaltenStatus(11) = 50
            intSpaltenStatus(12) = 50
            intSpaltenStatus(13) = 50
        End If

        Left = intLeft
        Top = intTop
        Width = intWidth
        Height = intHeight
        ' The codes match those written in Closing: 0 Maximized, 1 Minimized, 2 Normal. Any other
        ' stored number also gives Normal.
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
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""
        ' bolChange stays False until the end of Load, so the grid handlers do not call DatenLesen
        ' or record column widths while the grids are being built and bound.
        bolChange = False
        bolFormatStatus = False
        FormatStatusGrid()
        PopulateKurzz()
        PopulateStatus()
        ' Resetting this flag makes PopulateDataGrid run its one-time grid setup, which includes
        ' attaching the event handlers.
        bolFormatBenutzer = False
        PopulateDataGrid()
        FormatDataGrid()
        strMode = ""
        strTabWoher = "Seite2"
        Seite1Sperren()
        Seite2Sperren()
        txtBenutzerName.Focus()
        ' Only from here on do the CurrentCellChanged and ColumnWidthChanged handlers react to the
        ' user.
        bolChange = True
    End Sub

    Private Sub frmBenutzer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' When FunkStop returns True, the close is cancelled and nothing is written to the
        ' registry.
        If FunkStop() = False Then
            ' The current column widths are copied into the arrays first, so what gets saved is
            ' what the user sees, including widths that ColumnWidthChanged did not record.
            intSpalten(1) = DataGridBenutzer.Columns(1).Width
            intSpalten(2) = DataGridBenutzer.Columns(2).Width
            intSpalten(3) = DataGridBenutzer.Columns(3).Width
            intSpaltenStatus(1) = DataGridStatus.Columns(1).Width
            intSpaltenStatus(2) = DataGridStatus.Columns(2).Width
            intSpaltenStatus(3) = DataGridStatus.Columns(3).Width
            intSpaltenStatus(4) = DataGridStatus.Columns(4).Width
            intSpaltenStatus(5) = DataGridStatus.Columns(5).Width
            intSpaltenStatus(6) = DataGridStatus.Columns(6).Width
            intSpaltenStatus(7) = DataGridStatus.Columns(7).Width
            intSpaltenStatus(8) = DataGridStatus.Columns(8).Width
            intSpaltenStatus(9) = DataGridStatus.Columns(9).Width
            intSpaltenStatus(10) = DataGridStatus.Columns(10).Width
            intSpaltenStatus(11) = DataGridStatus.Columns(11).Width
            intSpaltenStatus(12) = DataGridStatus.Columns(12).Width
            intSpaltenStatus(13) = DataGridStatus.Columns(13).Width

            Dim regkey As RegistryKey
            regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Benutzer", True)

            regkey.SetValue("Top", Top)
            regkey.SetValue("Left", Left)
            regkey.SetValue("Width", Width)
            regkey.SetValue("Height", Height)
            ' Writes the same codes that Load reads: 0 Maximized, 1 Minimized, 2 Normal.
            If Me.WindowState = FormWindowState.Maximized Then
                regkey.SetValue("WindowState", 0)
            ElseIf Me.WindowState = FormWindowState.Minimized Then
                regkey.SetValue("WindowState", 1)
            ElseIf Me.WindowState = FormWindowState.Normal Then
                regkey.SetValue("WindowState", 2)
            End If
            'DataGrid1 Einstellungen
            regkey.SetValue("Spalte1w", intSpalten(1))
            regkey.SetValue("Spalte2w", intSpalten(2))
            regkey.SetValue("Spalte3w", intSpalten(3))
            'DataGridStatus Einstellungen
            regkey.SetValue("Spalte1StatusW", intSpaltenStatus(1))
            regkey.SetValue("Spalte2StatusW", intSpaltenStatus(2))
            regkey.SetValue("Spalte3StatusW", intSpaltenStatus(3))
            regkey.SetValue("Spalte4StatusW", intSpaltenStatus(4))
            regkey.SetValue("Spalte5StatusW", intSpaltenStatus(5))
            regkey.SetValue("Spalte6StatusW", intSpaltenStatus(6))
            regkey.SetValue("Spalte7StatusW", intSpaltenStatus(7))
            regkey.SetValue("Spalte8StatusW", intSpaltenStatus(8))
            regkey.SetValue("Spalte9StatusW", intSpaltenStatus(9))
            regkey.SetValue("Spalte10StatusW", intSpaltenStatus(10))
            regkey.SetValue("Spalte11StatusW", intSpaltenStatus(11))
            regkey.SetValue("Spalte12StatusW", intSpaltenStatus(12))
            regkey.SetValue("Spalte13StatusW", intSpaltenStatus(13))

            regkey.Close()
            regkey = Nothing
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub PopulateDataGrid()
        Dim intRecords As Integer
        Dim bolChangeAlt As Boolean

        Cursor.Current = Cursors.AppStarting
        ' The setup runs only once per form instance. If the handlers were attached on every
        ' refresh, each event would call DatenLesen several times.
        If bolFormatBenutzer = False Then
            TabPage1.Select()
            TabPage1.Controls.Add(DataGridBenutzer)
            ' The grid keeps the label's X offset as a margin on both sides and starts 30 pixels
            ' below the label. For example, with a tab page 800 wide and the label at X 10, the
            ' grid is 780 wide.
            DataGridBenutzer.Width = TabPage1.Width - (2 * lblBenutzer.Location.X)
            DataGridBenutzer.Height = TabPage1.Height - (2 * lblBenutzer.Location.Y) - 30
            DataGridBenutzer.Location = New Point(lblBenutzer.Location.X, lblBenutzer.Location.Y + 30)
            DataGridFormatieren(DataGridBenutzer)
            AddHandler DataGridBenutzer.DoubleClick, New EventHandler(AddressOf DataGridBenutzer_DoubleClick)
            AddHandler DataGridBenutzer.MouseDown, New MouseEventHandler(AddressOf DataGridBenutzer_MouseDown)
            AddHandler DataGridBenutzer.CurrentCellChanged, New EventHandler(AddressOf DataGridBenutzer_CurrentCellChanged)
            AddHandler DataGridBenutzer.Scroll, New ScrollEventHandler(AddressOf DataGridBenutzer_Scroll)
            AddHandler DataGridBenutzer.ColumnWidthChanged, New DataGridViewColumnEventHandler(AddressOf DataGridBenutzer_ColumnWidthChanged)
            DataGridBenutzer.Show()
            ' Sort column 0 falls into the default ORDER BY of SqlStringBenutzer, which sorts
            ' ascending by name and then by Kurzzeichen.
            intSortExpression = 0
            strSortDirection = "ASC"
            bolFormatBenutzer = True
        End If
        txtBenutzerName.Text = fncText(txtBenutzerName.Text) 'Konvertiert ' in Hochkommma
        sqlString = SqlStringBenutzer()
        If myDatabase = "MSSQL" Then
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            ' When a user is already in the edit field, the query is run once with a reader to
            ' find that user's zero-based row. With rows A, B and C and txtBenutzer "B",
            ' intZeilenNr ends at 1; if no row matches, it ends at the row count, here 3.
            If txtBenutzer.Text.Trim.Length > 0 Then
                Dim readerD As System.Data.SqlClient.SqlDataReader = Nothing
                Dim command As System.Data.SqlClient.SqlCommand

                command = New System.Data.SqlClient.SqlCommand()
                Try
                    command.Connection = SqlConnection1
                    command.CommandText = sqlString
                    command.Parameters.AddWithValue("@BenutzerNameSuche", txtBenutzerName.Text.Trim)
                    readerD = command.ExecuteReader
                    intZeilenNr = 0
                    Do While readerD.Read
                        ' Column 1 is BenutzerName in the column order that SqlStringBenutzer
                        ' selects.
                        If readerD.GetString(1).Trim = txtBenutzer.Text.Trim Then
                            Exit Do
                        End If
                        intZeilenNr = intZeilenNr + 1
                    Loop

                    readerD.Close()
                Catch ex As Exception
                    If readerD IsNot Nothing Then readerD.Close()
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                End Try
            End If

            Dim myDataAdapter As New System.Data.SqlClient.SqlDataAdapter

            ' The adapter's own SELECT is replaced by the filtered and sorted query, which takes
            ' the same search parameter.
            myDataAdapter = CreateSqlDataAdapterBenutzer(SqlConnection1)
            myDataAdapter.SelectCommand.CommandText = sqlString
            myDataAdapter.SelectCommand.Parameters.AddWithValue("@BenutzerNameSuche", txtBenutzerName.Text.Trim)
            myDataAdapter.SelectCommand.ExecuteReader()
            myDataAdapter.SelectCommand.Connection.Close()


            Dim myDataTable As New DataTable()
            ' The invariant culture keeps the table's string comparisons and formatting
            ' independent of the machine's regional settings.
            myDataTable.Locale = System.Globalization.CultureInfo.InvariantCulture

            ' Fill returns the number of rows added, and that number chooses the singular or
            ' plural status text below.
            intRecords = myDataAdapter.Fill(myDataTable)
            DataGridBenutzer.DataSource = myDataTable
            If intRecords = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intRecords > 1 Then
                ToolStripStatusLabel2.Text = intRecords & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intRecords & " Eintrag gefunden"
            End If

            SqlConnection1.Close()
            ' bolChange is switched off only while the grid is formatted and is then set back to
            ' the caller's value, so the Load sequence, which keeps it False, is not switched on
            ' early.
            bolChangeAlt = bolChange
            bolChange = False
            FormatDataGrid()
            bolChange = bolChangeAlt
        ElseIf myDatabase = "Pervasive" Then
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds an adapter whose INSERT, UPDATE and DELETE commands map their parameters to the
    ''' BenutzerID and BenutzerName columns of a filled DataTable. PopulateDataGrid replaces its
    ''' SELECT text before filling.
    ''' </summary>
    Public Function CreateSqlDataAdapterBenutzer(ByVal connection As SqlClient.SqlConnection) As SqlClient.SqlDataAdapter
        Dim adapter As SqlClient.SqlDataAdapter

        adapter = New SqlClient.SqlDataAdapter()

        ' AddWithKey also loads the primary key into the DataTable during Fill, so rows can be
        ' found and updated by key.
        adapter.MissingSchemaAction = _
          MissingSchemaAction.AddWithKey

        ' Create the SelectCommand.
        adapter.SelectCommand = New SqlClient.SqlCommand( _
            "SELECT BenutzerID, BenutzerName " & _
            "FROM mBenutzer", connection)

        ' Create the InsertCommand.
        adapter.InsertCommand = New SqlClient.SqlCommand( _
            "INSERT INTO mBenutzer (BenutzerID, BenutzerName) " & _
            "VALUES (@BenutzerID, @BenutzerName)", connection)


        ' Create the UpdateCommand.
        adapter.UpdateCommand = New SqlClient.SqlCommand( _
            "UPDATE mBenutzer SET BenutzerID = @BenutzerID, BenutzerName = @BenutzerName " & _
            "WHERE BenutzerID = @oldBenutzerID", connection)

        ' Create the DeleteCommand.
        adapter.DeleteCommand = New SqlClient.SqlCommand( _
            "DELETE FROM mBenutzer WHERE BenutzerID = @BenutzerID", connection)

        ' Create the InsertCommand parameters.
        adapter.InsertCommand.Parameters.Add("@BenutzerID", SqlDbType.Int, 0, "BenutzerID")
        adapter.InsertCommand.Parameters.Add("@BenutzerName", SqlDbType.VarChar, 6, "BenutzerName")

        ' Create the UpdateCommand parameters.
        adapter.UpdateCommand.Parameters.Add("@BenutzerID", SqlDbType.Int, 0, "BenutzerID")
        adapter.UpdateCommand.Parameters.Add("@BenutzerName", SqlDbType.VarChar, 6, "BenutzerName")
        ' The WHERE clause uses the row's original BenutzerID, so an update that changes the id
        ' still finds the stored row.
        adapter.UpdateCommand.Parameters.Add("@oldBenutzerID", SqlDbType.Int, 0, "BenutzerID").SourceVersion = DataRowVersion.Original

        ' Create the DeleteCommand parameters.
        adapter.DeleteCommand.Parameters.Add("@BenutzerID", SqlDbType.Int, 0, "BenutzerID").SourceVersion = DataRowVersion.Original


        Return adapter
    End Function

    Private Function SqlStringBenutzer() As String
        Dim strSelect As String
        ' The column order 0 BenutzerId, 1 BenutzerName, 2 Kurzzeichen, 3 StatusName, 4 StatusId,
        ' 5 MitarbeiterId is what FormatDataGrid and the grid handlers index by. The INNER JOIN
        ' lists only users with a matching employee, and the LEFT JOIN keeps users without a
        ' status, whose StatusName is then NULL.
        strSelect = "SELECT" & _
        " mBenutzer.BenutzerId," & _
        " mBenutzer.BenutzerName," & _
        " mMitarbeiter.Kurzzeichen," & _
        " mStatus.StatusName," & _
        " mStatus.StatusId," & _
        " mMitarbeiter.MitarbeiterId" & _
        " FROM" & _
        " mBenutzer INNER JOIN mMitarbeiter ON mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId" & _
        " LEFT OUTER JOIN mStatus ON mBenutzer.StatusId = mStatus.StatusId" & _
        " WHERE"
        ' The name filter is a prefix match, such as Mü matching Müller, and is added only when
        ' search text exists. The firm condition always follows, so the WHERE clause is never left
        ' empty.
        If txtBenutzerName.Text.Trim.Length > 0 Then
            strSelect = strSelect & " mBenutzer.BenutzerName like @BenutzerNameSuche + '%' AND"
        End If
        strSelect = strSelect & " mBenutzer.FirmaId = " & gFirma
        ' intSortExpression is the grid column index set in DataGridBenutzer_MouseDown. For
        ' example, Status (3) with DESC gives ORDER BY mStatus.StatusName DESC,
        ' mBenutzer.BenutzerName.
        Select Case intSortExpression
            Case 1
                strSelect = strSelect & " ORDER BY  mBenutzer.BenutzerName " & strSortDirection & _
                ", mMitarbeiter.Kurzzeichen"
            Case 2
                strSelect = strSelect & " ORDER BY mMitarbeiter.Kurzzeichen " & strSortDirection & _
                 ", mBenutzer.BenutzerName"
            Case 3
                strSelect = strSelect & " ORDER BY mStatus.StatusName " & strSortDirection & _
                 ", mBenutzer.BenutzerName"
            Case Else
                    strSelect = strSelect & " ORDER BY  mBenutzer.BenutzerName " & ", mMitarbeiter.Kurzzeichen"
        End Select
        Return strSelect
    End Function

    Private Sub FormatDataGrid()
        Dim varGrid As DataGridView
        varGrid = Me.DataGridBenutzer

        ' Before the first bind the grid has no columns, so nothing is formatted.
        If DataGridBenutzer.ColumnCount > 0 Then
            ' The indexes follow the SELECT order of SqlStringBenutzer: the id columns 0, 4 and 5
            ' are hidden, and columns 1 to 3 get their widths from intSpalten.
            varGrid.Columns(0).Visible = False
            varGrid.Columns(1).HeaderText = "Benutzer"
            varGrid.Columns(1).Width = intSpalten(1)

            varGrid.Columns(2).HeaderText = "Kurzzeichen"
            varGrid.Columns(2).Width = intSpalten(2)

            varGrid.Columns(3).HeaderText = "Status"
            varGrid.Columns(3).Width = intSpalten(3)
            varGrid.Columns(4).Visible = False
            varGrid.Columns(5).Visible = False
        End If
        varGrid = Nothing
    End Sub

    Private Sub DataGridBenutzer_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intNummer As Integer
        Dim intAnzahl As Integer
        Dim strSuche As String
        Dim bindingMngr As BindingManagerBase

        ' The binding manager's row count is the bound limit for the current row index.
        ' CurrentCellAddress.Y is -1 when there is no current cell.
        bindingMngr = Me.DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, Me.DataGridBenutzer.DataMember)
        intAnzahl = bindingMngr.Count
        intNummer = Me.DataGridBenutzer.CurrentCellAddress.Y
        If (intNummer >= 0) And intNummer < intAnzahl Then
            ' The value of column 1, the user name, is the key DatenLesen searches by.
            strSuche = DataGridBenutzer.Item(1, intNummer).Value
            Call DatenLesen(strSuche)
        End If
        ' The edit tab is shown even when no valid row was selected; the fields then keep their
        ' previous contents.
        TabControl1.SelectedTab = TabPage2
        ToolStripStatusLabel2.Text = ""
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1
    End Sub

    Private Sub DataGridBenutzer_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intNummer As Integer
        Dim intAnzahl As Integer
        Dim strSuche As String
        Dim bindingMngr As BindingManagerBase
        ' Only reacts while bolChange is True, so rebinding during Load or PopulateDataGrid does
        ' not load a record.
        If bolChange = True Then
            bindingMngr = Me.DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember)
            intAnzahl = bindingMngr.Count
            intNummer = Me.DataGridBenutzer.CurrentCellAddress.Y
            If (intNummer >= 0) And intNummer < intAnzahl Then
                strSuche = DataGridBenutzer.Item(1, intNummer).Value
                Call DatenLesen(strSuche)
            End If
        End If
    End Sub

    Private Sub DataGridBenutzer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim dgv As DataGridView.HitTestInfo = DataGridBenutzer.HitTest(e.X, e.Y)

        ' MouseDown fires before the grid applies its own header sort, so SortOrder still holds
        ' the state before this click: None and Descending lead to ASC, Ascending to DESC. The
        ' stored sort takes effect in the SQL the next time PopulateDataGrid runs.
        If dgv.Type = DataGridViewHitTestType.ColumnHeader Then
            intSortExpression = dgv.ColumnIndex
            If DataGridBenutzer.SortOrder = SortOrder.None Then
                strSortDirection = "ASC"
            ElseIf DataGridBenutzer.SortOrder = SortOrder.Ascending Then
                strSortDirection = "DESC"
            Else
                strSortDirection = "ASC"
            End If
        End If
    End Sub

    Private Sub DataGridBenutzer_Scroll(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intNummer As Integer
        Dim intAnzahl As Integer
        Dim strSuche As String
        Dim bindingMngr As BindingManagerBase
        ' Loads the current row only while at least one row is selected.
        If DataGridBenutzer.SelectedRows.Count > 0 Then
            bindingMngr = Me.DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember)
            intAnzahl = bindingMngr.Count
            intNummer = Me.DataGridBenutzer.CurrentCellAddress.Y
            If (intNummer >= 0) And intNummer < intAnzahl Then
                strSuche = DataGridBenutzer.Item(1, intNummer).Value
                Call DatenLesen(strSuche)
            End If
        End If
    End Sub

    Private Sub DataGridBenutzer_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bolChange = True Then
            ' The handler is declared with EventArgs, so the column is reached by casting the
            ' arguments to DataGridViewColumnEventArgs.
            Dim col As DataGridViewColumn = DirectCast(e, DataGridViewColumnEventArgs).Column
            If col.Index > 0 Then
                ' This stores the width of the column that was resized. Column 0 is never stored.
                intSpalten(col.Index) = col.Width
            End If
        End If
    End Sub

    Private Sub DatenLesen(ByVal strSuche As String)
        ' bolChange stays False while the fields are filled, so handlers that check it ignore
        ' these updates; it is set True again at the end.
        bolChange = False
        ' A ' becomes %, which LIKE treats as a wildcard, so the name can match any text at that
        ' position. Without wildcards LIKE matches the whole name. When several rows match, the
        ' last row read is the one left in the fields.
        ' Brackets, _ and % in the name itself are taken literally.
        strSuche = Replace(Replace(Replace(strSuche, "[", "[[]"), "_", "[_]"), "%", "[%]")
        strSuche = Replace(strSuche, "'", "%")
        ' Uses a separate connection from SqlConnection1 and adds the same firm condition as the
        ' grid query, so only users of the current firm are loaded.
        Dim sqlStr As String = "SELECT mBenutzer.BenutzerId, mBenutzer.BenutzerName, mMitarbeiter.Kurzzeichen, mStatus.StatusName, mStatus.StatusId, mMitarbeiter.MitarbeiterId,mBenutzer.Passwort FROM mBenutzer INNER JOIN mMitarbeiter ON mBenutzer.MitarbeiterId = mMitarbeiter.MitarbeiterId Left Outer JOIN mStatus ON mBenutzer.StatusId = mStatus.StatusId WHERE mBenutzer.BenutzerName LIKE @BenutzerName" & " AND mBenutzer.FirmaId =" & gFirma

        If myDatabase = "MSSQL" Then
            Dim sqlconnectionL As New SqlClient.SqlConnection
            Dim commandL As System.Data.SqlClient.SqlCommand
            Dim readerL As System.Data.SqlClient.SqlDataReader
            sqlconnectionL.ConnectionString = myConnectionString

            sqlconnectionL.Open()
            commandL = New System.Data.SqlClient.SqlCommand
            commandL.Connection = sqlconnectionL
            commandL.CommandText = sqlStr
            commandL.Parameters.AddWithValue("@BenutzerName", strSuche)
            readerL = commandL.ExecuteReader

            Try
                Do While readerL.Read()

                    If (readerL.IsDBNull(0)) Then
                        ' NULL columns give 0 or an empty string. StatusName is NULL for users
                        ' without a status because of the LEFT JOIN.
                        intBenutzerId = 0
                    Else
                        intBenutzerId = readerL.GetInt32(0)
                    End If

                    If (readerL.IsDBNull(1)) Then
                        txtBenutzer.Text = ""
                    Else
                        txtBenutzer.Text = readerL.GetString(1)
                    End If

                    If (readerL.IsDBNull(2)) Then
                        cmbKurzz.Value = ""
                    Else
                        cmbKurzz.Value = readerL.GetString(2)
                    End If

                    If (readerL.IsDBNull(3)) Then
                        cmbStatus.Value = ""
                    Else
                        cmbStatus.Value = readerL.GetString(3)
                    End If

                    ' Both password fields get a fixed placeholder instead of the stored value.
                    ' DatenSpeichern writes a new password only when the field no longer holds
                    ' this placeholder.
                    txtPasswort.Text = "xxx@56"
                    txtPasswortW.Text = "xxx@56"
                Loop
                readerL.Close()
                ' The names are taken after the loop, so when no row matches they hold whatever
                ' txtBenutzer held before.
                strBenutzerAlt = txtBenutzer.Text
                strBenutzerMut = strBenutzerAlt

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
            End Try
            sqlconnectionL.Close()
            sqlconnectionL.Dispose()
        End If
        bolChange = True
        ' When myDatabase is not MSSQL, only the flag and this title change.
        Me.Text = "Benutzer bearbeiten - " & strBenutzerMut
    End Sub

    ''' <summary>
    ''' Returns True when the record was written. It returns False when DatenUeberpruefung rejects
    ''' the input or the SQL fails. A failed duplicate check leaves through Exit Function, which
    ''' returns the function's default value, False.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        Dim strCrypto As New HashEncryption.HashEncryption
        Dim strPasswort As String
        Dim bolOK As Boolean

        bolOK = True
        ' The ids are resolved from the combo texts before validation, so DatenUeberpruefung and
        ' the SQL both see the ids.
        intMitarbeiterId = MitarbeiterIdLesen(cmbKurzz.Text.Trim)
        intStatusId = StatusIdLesen(cmbStatus.Text)
        txtBenutzer.Text = fncText(txtBenutzer.Text)
        txtBenutzer.Text = txtBenutzer.Text.Trim
        If DatenUeberpruefung() = True Then
            ' BitConverter.ToString gives the bytes as hex pairs joined by hyphens; for bytes 1A
            ' and 2B the result is "1A-2B". The hash is computed in both branches, but an update
            ' writes it only when the password was changed.
            strPasswort = BitConverter.ToString(strCrypto.Convert2ByteArray(txtPasswort.Text.Trim))
            ' An update needs a loaded record (intBenutzerId > 0) outside mode "Neu". When neither
            ' condition here nor mode "Neu" holds, nothing is written, and only the title changes.
            If strMode <> "Neu" And intBenutzerId > 0 Then
                If myDatabase = "MSSQL" Then
                    Dim connection As New SqlClient.SqlConnection
                    Dim command As New SqlClient.SqlCommand
                    Dim strSQLUpdate As String

                    connection.ConnectionString = myConnectionString
                    connection.Open()
                    ' Both checks get the record's own id here and 0 for a new record. The
                    ' connection opened above is closed before leaving.
                    If TestObBenutzerVorhanden(txtBenutzer.Text.Trim, intBenutzerId) = False OrElse TestObKurzzVorhanden(intMitarbeiterId, intBenutzerId) = False Then
                        connection.Close()
                        connection.Dispose()
                        Exit Function
                    End If
                    strSQLUpdate = "UPDATE mBenutzer Set MitarbeiterId=" & intMitarbeiterId & ","
                    strSQLUpdate = strSQLUpdate & " FirmaId=" & gFirma & ","
                    strSQLUpdate = strSQLUpdate & " StatusId=" & intStatusId & ","
                    strSQLUpdate = strSQLUpdate & " BenutzerName= @BenutzerName"
                    ' Passwort is set only when the field differs from the placeholder that
                    ' DatenLesen puts in. The parameter @Passwort is added in both cases.
                    If txtPasswort.Text <> "xxx@56" Then
                        strSQLUpdate = strSQLUpdate & ", Passwort = @Passwort"
                    End If
                    strSQLUpdate = strSQLUpdate & " Where BenutzerId = " & intBenutzerId
                    Try
                        command.Connection = connection
                        command.CommandText = strSQLUpdate
                        command.Parameters.AddWithValue("@BenutzerName", txtBenutzer.Text)
                        command.Parameters.AddWithValue("@Passwort", strPasswort)
                        command.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        bolOK = False
                    End Try

                    connection.Close()
                    connection.Dispose()
                    Seite1Sperren()
                ElseIf myDatabase = "Pervasive" Then
                End If
            ElseIf strMode = "Neu" Then
                If myDatabase = "MSSQL" Then
                    Dim connection2 As New SqlClient.SqlConnection

                    Dim command2 As New SqlClient.SqlCommand
                    Dim command3 As New SqlClient.SqlCommand
                    Dim strSQLInsert As String
                    connection2.ConnectionString = myConnectionString
                    connection2.Open()
                    If TestObBenutzerVorhanden(txtBenutzer.Text.Trim, 0) = False OrElse TestObKurzzVorhanden(intMitarbeiterId, 0) = False Then
                        connection2.Close()
                        connection2.Dispose()
                        Exit Function
                    End If
                    strSQLInsert = "Insert Into mBenutzer (MitarbeiterId,FirmaId,StatusId,StatusIdTaxJ,BenutzerName,Passwort,StatusFlag)"
                    strSQLInsert = strSQLInsert & " Values (@MitarbeiterId, @FirmaId, @StatusId, @StatusIdTaxJ, @BenutzerName, @Passwort, @StatusFlag) "

                    Try
                        command2.Connection = connection2
                        command2.CommandText = strSQLInsert
                        command2.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 0, "MitarbeiterId").Value = intMitarbeiterId
                        command2.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                        command2.Parameters.Add("@StatusId", SqlDbType.Int, 0, "StatusId").Value = intStatusId
                        ' StatusIdTaxJ and StatusFlag are always set to these fixed values for a
                        ' new user.
                        command2.Parameters.Add("@StatusIdTaxJ", SqlDbType.Int, 0, "StatusIdTaxJ").Value = 9
                        command2.Parameters.Add("@BenutzerName", SqlDbType.VarChar, 50, "BenutzerName").Value = txtBenutzer.Text
                        command2.Parameters.Add("@Passwort", SqlDbType.VarChar, 100, "Passwort").Value = strPasswort
                        command2.Parameters.Add("@StatusFlag", SqlDbType.Int, 0, "StatusFlag").Value = 0
                        command2.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "NORRATIA")
                        bolOK = False
                    End Try

                    connection2.Close()
                    connection2.Dispose()
                    ' The insert returns no id, so the new BenutzerId is looked up by name and
                    ' later saves of this record take the update path.
                    intBenutzerId = BenutzerIdLesen(txtBenutzer.Text)

                    Seite1Sperren()
                ElseIf myDatabase = "Pervasive" Then
                End If
            End If
            ' The title takes the saved name from the edit field.
            Me.Text = "Benutzer bearbeiten - " & txtBenutzer.Text
        Else
            bolOK = False
        End If
        Return bolOK
    End Function
End Class
