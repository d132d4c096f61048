' Lets the user browse and maintain the banks of the current company (gFirma), kept per company in
' dBank and as master rows in mBank that are matched by BankCode. The list tab holds a
' DataGridView built in code and filled by PopulateDataGridBanken from the query of
' SqlStringBanken. The First, Previous, Next and Last buttons run that same query, so they follow
' the grid's filter and its SQL sort, which header clicks choose. Selecting or opening a row calls
' DatenLesen, which fills the detail tab while bolChange is False; a later user change makes
' on_change and Seite1Geaendert switch to Edit mode, and btnNeu1's caption "Speichern" then marks
' pending work that FunkStop settles and DatenSpeichern writes. Window bounds and column widths
' are kept in the registry between runs.
Option Explicit On
Imports Microsoft.Win32
Imports System.Data.SqlClient

Public Class frmBanken

    ''' <summary>
    ''' Row index in the grid of the bank whose BankCode stands in lblBankCode, counted by
    ''' PopulateDataGridBanken in the current sort order. TabControl1_Click uses it to reselect that
    ''' bank after a reload. When no row matches, the count ends equal to the number of rows, and
    ''' the caller's bound check then selects nothing.
    ''' </summary>
    Dim intZeilenNr As Integer
    ''' <summary>
    ''' Widths of grid columns 0 to 6. They are loaded from the registry, kept current by
    ''' DataGridBanken_ColumnWidthChanged, applied by FormatDataGridBanken and saved again on
    ''' closing.
    ''' </summary>
    Dim intSpalten(7) As Integer
    ''' <summary>
    ''' Form-wide SQL text, written by SqlStringBanken, PopulateDataGridBanken and the postcode
    ''' lookups. DatenSpeichern, DatenLesen and the navigation and delete handlers declare a local
    ''' of the same name, which hides this field inside them.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' BankId of the record on the detail tab. DatenLesen sets it and FelderNeu resets it to 0.
    ''' DatenSpeichern updates a record only when this is above 0 in Edit mode. The navigation
    ''' handlers declare locals of the same name, so they change this field only through DatenLesen.
    ''' </summary>
    Dim intBankId As Integer
    ''' <summary>
    ''' Edit state of the detail tab: "" while viewing, "Edit" after the first change to a loaded
    ''' record, "Neu" for a new entry. Seite1Geaendert switches only from "" to "Edit", so typing
    ''' into a new entry never turns it into an edit.
    ''' </summary>
    Dim strMode As String
    Dim strIBAN As String
    ''' <summary>
    ''' BankCode of the record last read by DatenLesen, or of the record shown when a new entry was
    ''' started. btnClose1 reloads this bank when an edit or a new entry is cancelled.
    ''' </summary>
    Dim intBankCodeAlt As Integer
    Dim strBankNummerAlt As String
    ''' <summary>
    ''' BankCode that DatenSpeichern uses for the duplicate check and the UPDATE or INSERT, and that
    ''' btnDelete1 uses for the delete.
    ''' </summary>
    Dim intBankCode As Integer
    ''' <summary>
    ''' Decides where btnDelete1 takes the BankCode: "Seite1" means the grid's current row, any
    ''' other value means lblBankCode. btnDel sets "Seite1" only for the length of its call.
    ''' </summary>
    Dim strTabWoher As String
    ''' <summary>
    ''' Gate for the event handlers. While it is False, field changes do not start Edit mode, cell
    ''' changes do not load details and width changes are not stored. Methods that fill controls in
    ''' code set it False first and restore it afterwards.
    ''' </summary>
    Dim bolChange As Boolean
    Dim bolChangeSave As Boolean
    ''' <summary>
    ''' Row count of the grid, stored by btnOK_Click.
    ''' </summary>
    Dim gIntAnzahl As Integer = 0
    ''' <summary>
    ''' Grid column index picked as sort key by a header click. SqlStringBanken maps 1 to 6 onto the
    ''' selected columns, and any other value, including 0 for the hidden BankId, onto BankCode.
    ''' </summary>
    Dim intSortExpression As Short
    ''' <summary>
    ''' Either "ASC" or "DESC"; it is appended unchanged to the ORDER BY clause.
    ''' </summary>
    Dim strSortDirection As String
    Dim intCol As Short = 0
    ''' <summary>
    ''' True once the grid has been placed on TabPage1, formatted and wired to its handlers. This
    ''' keeps that setup to a single run and keeps the resize handlers from laying out a grid that
    ''' is not yet on the page.
    ''' </summary>
    Dim bolFormatDataGridBanken As Boolean


    ''' <summary>
    ''' The grid is created in code, not in the designer. PopulateDataGridBanken adds it to TabPage1
    ''' and attaches its event handlers on its first call.
    ''' </summary>
    Dim DataGridBanken As New DataGridView

    ''' <summary>
    ''' Restores window bounds and column widths from HKCU Software\IXRERA\Banken. It then loads
    ''' the list while bolChange is False, so grid events neither read details nor start edit mode
    ''' while the list fills.
    ''' </summary>
    Private Sub frmBanken_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim RKey As RegistryKey
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer

        'Fensterposition und Grösse von Registry holen
        If funcRegistry("CurrentUser", "Banken", "Left", "IXRERA") Then
            RKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Banken", True)
            ' From here on, any run-time error in the reads jumps to Defaultbereich, so a partly
            ' read set is replaced by the complete defaults.
            On Error GoTo Defaultbereich
            intLeft = RKey.GetValue("Left")
            intTop = RKey.GetValue("Top")
            intWidth = RKey.GetValue("Width")
            intHeight = RKey.GetValue("Height")
            intSpalten(0) = RKey.GetValue("Spalte0w")
            intSpalten(1) = RKey.GetValue("Spalte1w")
            intSpalten(2) = RKey.GetValue("Spalte2w")
            intSpalten(3) = RKey.GetValue("Spalte3w")
            intSpalten(4) = RKey.GetValue("Spalte4w")
            intSpalten(5) = RKey.GetValue("Spalte5w")
            intSpalten(6) = RKey.GetValue("Spalte6w")
            RKey.Close()
            RKey = Nothing
            ' Error trapping is switched off before the jump, so errors later in the method do not
            ' land in the default block.
            On Error GoTo 0
            GoTo weiter
        End If
' Reached when funcRegistry returns False or after a read error. RKey is closed here only if it
' was opened.
Defaultbereich:
        If Not RKey Is Nothing Then RKey.Close()
        ' Defaults are an 850 by 600 window in the top-left corner. Column 0 gets width 0 because
        ' it holds the hidden BankId.
        intLeft = 0
        intTop = 0
        intWidth = 850
        intHeight = 600
        intSpalten(0) = 0
        intSpalten(1) = 60
        intSpalten(2) = 60
        intSpalten(3) = 200
        intSpalten(4) = 90
        intSpalten(5) = 90
        intSpalten(6) = 90
weiter:
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        Me.WindowState = FormWindowState.Normal
        ' The three status labels share the window width. At 850, each gets 850 / 3 - 10 = 273.33,
        ' stored as 273.
        ToolStripStatusLabel1.Width = (Me.Width / 3) - 10
        ToolStripStatusLabel2.Width = (Me.Width / 3) - 10
        ToolStripStatusLabel3.Width = (Me.Width / 3) - 10
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""
        bolChange = False
        bolFormatDataGridBanken = False
        PopulateDataGridBanken()
        strMode = ""
        ' "Seite2" means a delete started from the detail tab takes its BankCode from lblBankCode.
        strTabWoher = "Seite2"
        ' Puts the detail buttons into view mode and clears strMode before the user can act.
        Seite1Sperren()
        txtSucheBankenNr.Focus()
        bolChange = True

    End Sub

    Private Sub frmBanken_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Position abspeichern
        If Not FunkStop() Then
            ' Widths are read from the grid itself, so the saved values match the screen whatever
            ' intSpalten holds. Column 0 is hidden but is stored like the others.
            intSpalten(0) = DataGridBanken.Columns(0).Width
            intSpalten(1) = DataGridBanken.Columns(1).Width
            intSpalten(2) = DataGridBanken.Columns(2).Width
            intSpalten(3) = DataGridBanken.Columns(3).Width
            intSpalten(4) = DataGridBanken.Columns(4).Width
            intSpalten(5) = DataGridBanken.Columns(5).Width
            intSpalten(6) = DataGridBanken.Columns(6).Width
            ' The key is opened for writing. Position and size are stored as they are at the
            ' moment of closing.
            Dim RKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Banken", True)
            RKey.SetValue("Top", Me.Top)
            RKey.SetValue("Left", Me.Left)
            RKey.SetValue("Width", Me.Width)
            RKey.SetValue("Height", Me.Height)
            RKey.SetValue("Spalte0w", intSpalten(0))
            RKey.SetValue("Spalte1w", intSpalten(1))
            RKey.SetValue("Spalte2w", intSpalten(2))
            RKey.SetValue("Spalte3w", intSpalten(3))
            RKey.SetValue("Spalte4w", intSpalten(4))
            RKey.SetValue("Spalte5w", intSpalten(5))
            RKey.SetValue("Spalte6w", intSpalten(6))
            RKey.Close()
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the grid with the banks of the current company. The SqlStringBanken query runs twice:
    ''' first through a reader that finds the row of the bank in lblBankCode and stores it in
    ''' intZeilenNr, then through an adapter Fill into a new DataTable that becomes the grid's
    ''' DataSource. Column formatting is applied again after each load, and the middle status label
    ''' shows the row count. Nothing is loaded unless myDatabase is "MSSQL".
    ''' </summary>
    Private Sub PopulateDataGridBanken()
        Dim iRows As Integer
        Dim bolTemp As Boolean
        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        ' One-time setup. The grid is sized relative to lblBankenNr, added to the tab page,
        ' formatted and wired to its events.
        If Not bolFormatDataGridBanken Then
            TabPage1.Select()
            TabPage1.Controls.Add(DataGridBanken)
            ' With the label at (8, 10) and a tab page of 800 by 500, the grid gets 784 by 450 at
            ' (8, 40), which leaves room for the search row above. GitterFormatieren repeats the
            ' same sums on resize.
            DataGridBanken.Width = TabPage1.Width - 2 * lblBankenNr.Location.X
            DataGridBanken.Height = TabPage1.Height - 2 * lblBankenNr.Location.Y - 30
            DataGridBanken.Location = New Point(lblBankenNr.Location.X, lblBankenNr.Location.Y + 30)
            DataGridFormatieren(DataGridBanken)
            ' Handlers are attached only inside this one-time block, so each event reaches its
            ' handler once, however often the grid is reloaded.
            AddHandler DataGridBanken.DoubleClick, AddressOf DataGridBanken_DoubleClick
            AddHandler DataGridBanken.MouseDown, AddressOf DataGridBanken_MouseDown
            AddHandler DataGridBanken.CurrentCellChanged, AddressOf DataGridBanken_CurrentCellChanged
            AddHandler DataGridBanken.ColumnWidthChanged, AddressOf DataGridBanken_ColumnWidthChanged
            AddHandler DataGridBanken.Scroll, AddressOf DataGridBanken_Scroll
            DataGridBanken.Show()
            ' The list starts sorted by BankCode ascending, because 0 falls to the default case in
            ' SqlStringBanken.
            intSortExpression = 0
            strSortDirection = "ASC"
            bolFormatDataGridBanken = True
        End If

        ' The search box text passes through fncText before SqlStringBanken reads it for the
        ' filter.
        txtSucheBankenNr.Text = fncText(txtSucheBankenNr.Text)

        If myDatabase = "MSSQL" Then

            Dim sqlConnection As New SqlClient.SqlConnection
            Dim ResultDataAdapter As SqlClient.SqlDataAdapter
            Dim sqlInsCommand As SqlClient.SqlCommand

            sqlConnection.ConnectionString = myConnectionString
            sqlConnection.Open()

            ' SqlStringBanken also stores the text in the SqlString field. The reader below and
            ' the adapter both use it.
            SqlString = SqlStringBanken()

            ' The position is looked up only when a bank is shown on the detail tab. The loop
            ' counts rows until the BankCode matches. With codes listed as 1, 4, 9 and label 9,
            ' intZeilenNr becomes 2; with label 7 it becomes 3, the row count.
            If lblBankCode.Text.Trim.Length > 0 Then
                Dim sqlCommand As New SqlClient.SqlCommand
                Dim reader As SqlClient.SqlDataReader
                Try
                    sqlCommand.Connection = sqlConnection
                    sqlCommand.CommandText = SqlString
                    reader = sqlCommand.ExecuteReader()
                    intZeilenNr = 0
                    Do While reader.Read
                        ' If the label is not a whole number, the conversion throws. The Catch
                        ' below reports it, and intZeilenNr keeps the count reached so far.
                        If reader.GetInt32(1) = CType(lblBankCode.Text.Trim, Integer) Then
                            Exit Do
                        End If
                        intZeilenNr = intZeilenNr + 1
                    Loop
                    reader.Close()
                Catch er1 As Exception
                    MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If

            ResultDataAdapter = New SqlClient.SqlDataAdapter
            ' The adapter comes from CreateSqlDataAdapter, but its select text is replaced by the
            ' bank query, so Fill reads the seven dBank columns.
            ResultDataAdapter = CreateSqlDataAdapter(sqlConnection)
            ResultDataAdapter.SelectCommand.CommandText = SqlString
            ResultDataAdapter.SelectCommand.ExecuteReader()
            ' Because the connection is closed here, Fill opens it itself and closes it again, as
            ' a data adapter does when its connection is closed.
            ResultDataAdapter.SelectCommand.Connection.Close()

            ' A new table is made on each call, so a reload replaces the grid's rows instead of
            ' adding to them. The invariant culture makes comparisons in the table independent of
            ' the user's settings.
            Dim ResultDataTable As New DataTable
            ResultDataTable.Locale = Globalization.CultureInfo.InvariantCulture
            Try
                ' Fill returns the number of rows added. If it throws, iRows stays 0 and the
                ' status reports that nothing was found.
                iRows = ResultDataAdapter.Fill(ResultDataTable)
                DataGridBanken.DataSource = ResultDataTable
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            Finally
                sqlConnection.Close()
                ' FormatDataGridBanken runs even when Fill fails, and bolChange is put back to the
                ' value it had before the call.
                bolTemp = bolChange
                FormatDataGridBanken()
                bolChange = bolTemp
            End Try
            ' No rows gives the "none found" text, more than one row the plural form, and exactly
            ' one row the singular.
            If iRows = 0 Then
                Me.ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf iRows > 1 Then
                Me.ToolStripStatusLabel2.Text = iRows & " Einträge gefunden"
            Else
                Me.ToolStripStatusLabel2.Text = iRows & " Eintrag gefunden"
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Scrolling loads the details of the current row, so the detail tab follows the grid. Unlike
    ''' CurrentCellChanged, this handler does not check bolChange; it only needs a selected row.
    ''' </summary>
    Private Sub DataGridBanken_Scroll(ByVal sender As Object, ByVal e As EventArgs)
        Dim xRows As Integer
        Dim strBankId As String
        Dim intRow As Integer

        If DataGridBanken.SelectedRows.Count > 0 Then
            ' The row count comes from the binding context. The current row index must lie inside
            ' it before column 0, the hidden BankId, is read.
            xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
            intRow = DataGridBanken.CurrentCellAddress.Y
            If intRow >= 0 And intRow < xRows Then
                strBankId = DataGridBanken.Item(0, intRow).Value
                DatenLesen(fncInteger(strBankId))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the list query shared by the grid and the four navigation buttons, so First,
    ''' Previous, Next and Last move through the banks in the filter and order the grid shows. The
    ''' selected columns come in the order that grid columns 0 to 6 expect: BankId, BankCode,
    ''' BankNummer, Bank, ESR, Konto, BankFlag.
    ''' </summary>
    Private Function SqlStringBanken() As String
        SqlString = "SELECT BankId, BankCode, BankNummer, Bank, ESR, Konto, BankFlag FROM dBank"
        SqlString &= " where FirmaId = " & gFirma
        ' A non-empty search box narrows the list to the single BankCode typed there.
        If txtSucheBankenNr.Text.Trim.Length > 0 Then
            SqlString &= " AND BankCode = " & fncInteger(txtSucheBankenNr.Text)
        End If
        ' A header click on column 3 followed by a second click gives intSortExpression 3 and
        ' "DESC", so the clause is "ORDER BY Bank DESC". Case 1 and Case Else produce the same
        ' clause.
        Select Case intSortExpression
            Case 1
                SqlString &= " ORDER BY BankCode " & strSortDirection
            Case 2
                SqlString &= " ORDER BY BankNummer " & strSortDirection
            Case 3
                SqlString &= " ORDER BY Bank " & strSortDirection
            Case 4
                SqlString &= " ORDER BY ESR " & strSortDirection
            Case 5
                SqlString &= " ORDER BY Konto " & strSortDirection
            Case 6
                SqlString &= " ORDER BY BankFlag " & strSortDirection
            Case Else
                SqlString &= " ORDER BY BankCode " & strSortDirection
        End Select
        Return SqlString
    End Function

    ''' <summary>
    ''' Returns an adapter for mBank with select, insert, update and delete commands on BankID and
    ''' BankCode, all on the given connection. PopulateDataGridBanken uses only its SelectCommand,
    ''' and replaces that command's text first.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlClient.SqlDataAdapter
        ' create a new adapter
        CreateSqlDataAdapter = New SqlClient.SqlDataAdapter
        ' AddWithKey makes Fill copy the primary key information into the DataTable as well.
        CreateSqlDataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
        ' Set SelectCommand 
        CreateSqlDataAdapter.SelectCommand = _
            New SqlClient.SqlCommand( _
            "SELECT BankID, BankCode FROM mBank", connection)
        ' Set InsertCommand
        CreateSqlDataAdapter.InsertCommand = _
            New SqlClient.SqlCommand( _
            "INSERT INTO mBank " & _
            "(BankID, BankCode) " & _
            "VALUES (@BankID, @BankCode)", connection)
        ' Set UpdateCommand 
        CreateSqlDataAdapter.UpdateCommand = _
            New SqlClient.SqlCommand( _
            "UPDATE mBank SET " & _
            "BankID = @BankID, " & _
            "BankCode = @BankCode " & _
            "WHERE BankID = @oldBankID", connection)
        ' Set DeleteCommand
        CreateSqlDataAdapter.DeleteCommand = _
        New SqlClient.SqlCommand( _
        "DELETE FROM mBank " & _
        "WHERE BankID = @BankID", connection)
        ' Assign Parameters
        CreateSqlDataAdapter.InsertCommand.Parameters.Add( _
            "@BankID", SqlDbType.Int, 0, "BankID")
        ' The fourth argument names the DataRow column that supplies the value when the adapter
        ' writes rows back. Size 0 is enough for the fixed-size Int type.
        CreateSqlDataAdapter.InsertCommand.Parameters.Add( _
            "@BankCode", SqlDbType.Int, 0, "BankCode")
        CreateSqlDataAdapter.UpdateCommand.Parameters.Add( _
            "@BankID", SqlDbType.Int, 0, "BankID")
        CreateSqlDataAdapter.UpdateCommand.Parameters.Add( _
            "@BankCode", SqlDbType.Int, 0, "BankCode")
        ' The update finds its row by the BankID as first read (the Original row version), so a
        ' changed BankID still reaches the right row.
        CreateSqlDataAdapter.UpdateCommand.Parameters.Add( _
           "@oldBankID", SqlDbType.Int, 0, "BankID").SourceVersion = DataRowVersion.Original
        ' A deleted row keeps only its Original version, so the delete parameter reads that
        ' version.
        CreateSqlDataAdapter.DeleteCommand.Parameters.Add( _
            "@BankID", SqlDbType.Int, 0, "BankID").SourceVersion = DataRowVersion.Original
    End Function

    ''' <summary>
    ''' Sets captions and stored widths on the seven columns. Nothing happens while the grid has no
    ''' columns.
    ''' </summary>
    Private Sub FormatDataGridBanken()
        Dim x As Short
        Dim bolTemp As Boolean

        bolTemp = bolChange
        ' Each width assignment raises ColumnWidthChanged, which copies all seven current widths
        ' into intSpalten. Without this gate, setting column 1 would overwrite the stored widths
        ' of columns 2 to 6 with the old on-screen values before those widths were applied.
        bolChange = False

        With DataGridBanken
            If DataGridBanken.ColumnCount > 0 Then
                ' Column 0 holds the BankId that the handlers read for lookups; it stays hidden.
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Bank-Nr."
                .Columns(1).Width = intSpalten(1)
                .Columns(2).HeaderText = "Fibu-Konto"
                .Columns(2).Width = intSpalten(2)
                .Columns(3).HeaderText = "Bankbezeichnung"
                .Columns(3).Width = intSpalten(3)
                .Columns(4).HeaderText = "ESR"
                .Columns(4).Width = intSpalten(4)
                .Columns(5).HeaderText = "Konto"
                .Columns(5).Width = intSpalten(5)
                .Columns(6).HeaderText = "Standard"
                .Columns(6).Width = intSpalten(6)

                ' Built-in sorting is switched off. DataGridBanken_MouseDown handles header clicks
                ' and sorts in SQL instead.
                For x = 0 To 6
                    .Columns(x).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End If
        End With
        bolChange = bolTemp
    End Sub

    ''' <summary>
    ''' Settles a pending edit before the user leaves it. It acts only while btnNeu1 reads
    ''' "Speichern", which is the flag for an open edit or new entry. It returns True when the user
    ''' chooses Cancel or when saving after Yes fails, and the detail tab is then shown again. No and
    ''' a successful Yes return False.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim bolStop As Boolean = False

        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen der Bank speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    If DatenSpeichern() Then
                        strMode = ""
                        Seite1Sperren()
                    Else
                        bolStop = True
                        TabControl1.SelectedTab = TabPage2
                    End If
                Case MsgBoxResult.No
                    Seite1Sperren()
                    strMode = ""
                Case MsgBoxResult.Cancel
                    bolStop = True
                    TabControl1.SelectedTab = TabPage2
            End Select
        End If
        FunkStop = bolStop
    End Function

    ''' <summary>
    ''' Validates the detail fields, then writes them. In Edit mode it updates the dBank row and the
    ''' mBank rows with the same BankCode. In Neu mode it inserts into mBank, reads the new BankCode
    ''' back and inserts the dBank row. Both paths first check for a duplicate BankCode and may move
    ''' the standard flag from another bank after asking. Only the MSSQL branch writes anything.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean

        ' bolOk starts True and any failed step clears it. The early Exit Function paths leave the
        ' function result at its Boolean default, False.
        Dim bolOk As Boolean = True
        Dim strOk As String
        Dim SqlString As String
        Dim Konto As String
        Dim intBankCode0 As Integer
        ' Now is converted to ISO 8601 text, which SQL Server reads the same under every language
        ' setting. It goes into the UPDATE statements as a quoted literal.
        Dim myTime As String = System.DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        Dim bolStandard As Boolean

        ' bolStandard becomes True only when the user agrees to replace an existing standard bank;
        ' intBankCode0 then holds that bank's code.
        bolStandard = False
        If DatenUeberpruefung() Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            intBankCode0 = 0
            ' The edit path also needs a loaded record, that is a BankId above 0.
            If strMode = "Edit" And intBankId > 0 Then
                intBankCode = fncInteger(lblBankCode.Text)
                'Vergessene Datensätze kontrollieren
                SqlString = "SELECT BankId, BankCode from dBank where BankCode = " & intBankCode
                SqlString &= " AND FirmaId = " & gFirma
                SqlString &= " AND BankId <> " & intBankId
                If myDatabase = "MSSQL" Then

                    Dim sqlConnection0 As New SqlClient.SqlConnection
                    Dim sqlDeleteCommand0 As New SqlClient.SqlCommand
                    Dim sqlCommand0 As New SqlClient.SqlCommand
                    sqlConnection0.ConnectionString = myConnectionString
                    sqlConnection0.Open()
                    sqlCommand0.Connection = sqlConnection0
                    sqlCommand0.CommandText = SqlString
                    If sqlCommand0.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bank-Nr. bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                        sqlCommand0.Dispose()
                        sqlConnection0.Close()
                        bolOk = False
                        DatenSpeichern = False
                        Exit Function
                    End If
                    sqlCommand0.Dispose()
                    ' When the standard box is ticked, each other row of this company that is
                    ' flagged as standard gets its own prompt.
                    If cbDefault.Checked Then
                        SqlString = "SELECT BankId, BankCode, BankNummer from dBank where BankFlag = 1"
                        SqlString &= " AND FirmaId = " & gFirma
                        SqlString &= " AND BankId <> " & intBankId
                        sqlCommand0.Connection = sqlConnection0
                        sqlCommand0.CommandText = SqlString
                        Dim reader0 As SqlClient.SqlDataReader = sqlCommand0.ExecuteReader
                        If reader0.HasRows Then
                            While reader0.Read
                                Konto = CType(reader0.GetInt32(1), String) & " '" & reader0.GetString(2) & "'"
                                strOk = "Zur Zeit ist die Bank-Nr. " & Konto & " als Standard gesetzt!" & vbCr
                                strOk = strOk & "Soll die Bank-Nr. '" & lblBankCode.Text & " '" & txtBankNummer.Text & "' als neue Standard-Bank verwendet werden?"
                                ' Yes keeps the tick and remembers that bank's code. No clears the
                                ' box, so this record is saved without the standard flag.
                                If MsgBox(strOk, MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                                    bolStandard = True
                                    intBankCode0 = reader0.GetInt32(1)
                                Else
                                    cbDefault.Checked = False
                                End If
                            End While
                        End If
                        sqlCommand0.Dispose()
                        reader0.Close()
                    End If

                    SqlString = "UPDATE dBank Set BankCode = " & intBankCode & ","
                    SqlString &= " BankNummer = @BankNummer,"
                    SqlString &= " Datei = '',"
                    SqlString &= " Bank = @Bank,"
                    SqlString &= " IBAN = @IBAN,"
                    SqlString &= " ESR = @ESR,"
                    SqlString &= " ESR1 = @ESR1,"
                    SqlString &= " Konto = @Konto,"
                    SqlString &= " BankPLZ = @BankPLZ,"
                    SqlString &= " BankOrt = @BankOrt,"
                    SqlString &= " KundenName = @KundenName,"
                    SqlString &= " KundenStrasse = @KundenStrasse,"
                    SqlString &= " KundenPLZ = @KundenPLZ,"
                    SqlString &= " KundenOrt = @KundenOrt,"
                    ' If the box is ticked and no other standard row exists, intBankCode0 stays 0
                    ' and BankFlag becomes 1. If the user answered No, the box was cleared above
                    ' and BankFlag becomes 0.
                    If cbDefault.Checked Then
                        If bolStandard Or intBankCode0 = 0 Then
                            SqlString &= " BankFlag = 1,"
                        Else
                            SqlString &= " BankFlag = 0,"
                        End If
                    Else
                        SqlString &= " BankFlag = 0,"
                    End If
                    ' UpdatedBy and UpdatedDate come from gUserId and the ISO time text. The text
                    ' fields entered by the user are passed as parameters below.
                    SqlString &= " UpdatedBy = " & gUserId & ","
                    SqlString &= " UpdatedDate = '" & myTime & "'"
                    SqlString &= " Where BankId = " & intBankId

                    Try
                        sqlDeleteCommand0.Connection = sqlConnection0
                        sqlDeleteCommand0.CommandText = SqlString
                        ' Each text passes through fncText before it is sent, except IBAN, which
                        ' is sent unchanged. The VarChar sizes set the length of each parameter.
                        sqlDeleteCommand0.Parameters.Add("@BankNummer", SqlDbType.VarChar, 20).Value = fncText(txtBankNummer.Text)
                        sqlDeleteCommand0.Parameters.Add("@Bank", SqlDbType.VarChar, 50).Value = fncText(txtBank.Text)
                        sqlDeleteCommand0.Parameters.Add("@IBAN", SqlDbType.VarChar, 42).Value = txtIBAN.Text
                        sqlDeleteCommand0.Parameters.Add("@ESR", SqlDbType.VarChar, 20).Value = fncText(txtESR.Text)
                        sqlDeleteCommand0.Parameters.Add("@ESR1", SqlDbType.VarChar, 20).Value = fncText(txtESR1.Text)
                        sqlDeleteCommand0.Parameters.Add("@Konto", SqlDbType.VarChar, 20).Value = fncText(txtKonto.Text)
                        sqlDeleteCommand0.Parameters.Add("@BankPLZ", SqlDbType.VarChar, 10).Value = fncText(txtBankPLZ.Text)
                        sqlDeleteCommand0.Parameters.Add("@BankOrt", SqlDbType.VarChar, 40).Value = fncText(txtBankOrt.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenName", SqlDbType.VarChar, 50).Value = fncText(txtKundenName.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenStrasse", SqlDbType.VarChar, 30).Value = fncText(txtKundenStrasse.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenPLZ", SqlDbType.VarChar, 10).Value = fncText(txtKundenPLZ.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenOrt", SqlDbType.VarChar, 40).Value = fncText(txtKundenOrt.Text)
                        sqlDeleteCommand0.ExecuteNonQuery()
                        sqlDeleteCommand0.Dispose()
                    Catch er1 As Exception
                        MsgBox("Fehler beim Speichern in dBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        bolOk = False
                        ' If the dBank update fails, the connection is closed and the method
                        ' leaves before touching mBank.
                        sqlConnection0.Close()
                        Exit Function
                    End Try

                    ' Banken-Stammdaten in mBank
                    SqlString = "UPDATE mBank Set BankNummer = @BankNummer0,"
                    SqlString &= " Bank = @Bank0,"
                    SqlString &= " IBAN = @IBAN0,"
                    SqlString &= " ESR = @ESR0,"
                    SqlString &= " Konto = @Konto0"
                    SqlString &= " Where BankCode = " & intBankCode
                    Try
                        sqlDeleteCommand0.Connection = sqlConnection0
                        sqlDeleteCommand0.CommandText = SqlString
                        ' The command still holds the parameters added for the dBank update, so
                        ' these carry the suffix 0 to keep their names distinct.
                        sqlDeleteCommand0.Parameters.Add("@BankNummer0", SqlDbType.VarChar, 20).Value = fncText(txtBankNummer.Text)
                        sqlDeleteCommand0.Parameters.Add("@Bank0", SqlDbType.VarChar, 50).Value = fncText(txtBank.Text)
                        sqlDeleteCommand0.Parameters.Add("@IBAN0", SqlDbType.VarChar, 42).Value = txtIBAN.Text
                        sqlDeleteCommand0.Parameters.Add("@ESR0", SqlDbType.VarChar, 20).Value = fncText(txtESR.Text)
                        sqlDeleteCommand0.Parameters.Add("@Konto0", SqlDbType.VarChar, 20).Value = fncText(txtKonto.Text)
                        sqlDeleteCommand0.ExecuteNonQuery()
                    Catch er1 As Exception
                        ' A failure here is reported and the result becomes False, but the dBank
                        ' update already made stays in place.
                        MsgBox("Fehler beim Speichern in mBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        bolOk = False
                    End Try
                    sqlDeleteCommand0.Dispose()
                    ' The previous standard loses its flag only after this record has been
                    ' written. A failure here is reported but does not change the result.
                    If bolStandard Then
                        SqlString = "UPDATE dBank Set "
                        SqlString &= " BankFlag = 0,"
                        SqlString &= " UpdatedBy = " & gUserId & ","
                        SqlString &= " UpdatedDate = '" & myTime & "'"
                        ' The previous standard is found by the BankCode recorded during the
                        ' prompt.
                        SqlString &= " Where BankCode = " & intBankCode0
                        Try
                            sqlDeleteCommand0.Connection = sqlConnection0
                            sqlDeleteCommand0.CommandText = SqlString
                            sqlDeleteCommand0.ExecuteNonQuery()
                            sqlDeleteCommand0.Dispose()
                        Catch er1 As Exception
                            MsgBox("Fehler beim Wechseln der Standardbank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        End Try
                    End If

                    sqlConnection0.Close()
                    sqlConnection0.Dispose()
                    ' After a save the detail tab goes back to view mode.
                    Seite1Sperren()
                    strMode = ""
                End If

            ElseIf strMode = "Neu" Then
                intBankCode = fncInteger(lblBankCode.Text)
                'Vergessene Datensätze kontrollieren
                SqlString = "SELECT BankCode from mBank where BankCode = " & intBankCode
                If myDatabase = "MSSQL" Then
                    Dim sqlConnection0 As New SqlClient.SqlConnection
                    Dim sqlDeleteCommand0 As New SqlClient.SqlCommand
                    Dim sqlCommand0 As New SqlClient.SqlCommand
                    sqlConnection0.ConnectionString = myConnectionString
                    sqlConnection0.Open()
                    sqlCommand0.Connection = sqlConnection0
                    sqlCommand0.CommandText = SqlString
                    If sqlCommand0.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Bank-Nr. in einer Firma bereits vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                        sqlCommand0.Dispose()
                        sqlConnection0.Close()
                        bolOk = False
                        DatenSpeichern = False
                        Exit Function
                    End If
                    Dim reader0 As SqlClient.SqlDataReader
                    ' Same standard prompt as in the edit path. intBankId is 0 here, so the
                    ' exclusion leaves out no row with a BankId above 0.
                    If cbDefault.Checked Then
                        SqlString = "SELECT BankId, BankCode, BankNummer from dBank where BankFlag = 1"
                        SqlString &= " AND FirmaId = " & gFirma
                        SqlString &= " AND BankId <> " & intBankId
                        sqlCommand0.Connection = sqlConnection0
                        sqlCommand0.CommandText = SqlString
                        reader0 = sqlCommand0.ExecuteReader
                        If reader0.HasRows Then
                            While reader0.Read
                                Konto = CType(reader0.GetInt32(1), String) & " '" & reader0.GetString(2) & "'"
                                strOk = "Zur Zeit ist die Bank-Nr. " & Konto & " als Standard gesetzt!" & vbCr
                                strOk = strOk & "Soll die neue Bank '" & txtBankNummer.Text & "' als neue Standard-Bank verwendet werden?"
                                If MsgBox(strOk, MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                                    bolStandard = True
                                    intBankCode0 = reader0.GetInt32(1)
                                Else
                                    cbDefault.Checked = False
                                End If
                            End While
                        End If
                        sqlCommand0.Dispose()
                        reader0.Close()
                    End If

                    ' Banken-Stammdaten in mBank
                    SqlString = "Insert Into mBank (BankNummer, Bank, IBAN, ESR, Konto, Datei)"
                    SqlString &= " Values (@BankNummer0, @Bank0, @IBAN0, @ESR0, @Konto0, @Datei0) "
                    Try
                        sqlDeleteCommand0.Connection = sqlConnection0
                        sqlDeleteCommand0.CommandText = SqlString
                        sqlDeleteCommand0.Parameters.Add("@BankNummer0", SqlDbType.VarChar, 20, "BankNummer").Value = fncText(txtBankNummer.Text)
                        sqlDeleteCommand0.Parameters.Add("@Bank0", SqlDbType.VarChar, 50, "Bank").Value = fncText(txtBank.Text)
                        sqlDeleteCommand0.Parameters.Add("@IBAN0", SqlDbType.VarChar, 42, "IBAN").Value = txtIBAN.Text
                        sqlDeleteCommand0.Parameters.Add("@ESR0", SqlDbType.VarChar, 20, "ESR").Value = fncText(txtESR.Text)
                        sqlDeleteCommand0.Parameters.Add("@Konto0", SqlDbType.VarChar, 20, "Konto").Value = fncText(txtKonto.Text)
                        sqlDeleteCommand0.Parameters.Add("@Datei0", SqlDbType.VarChar, 50, "Datei").Value = ""
                        sqlDeleteCommand0.ExecuteNonQuery()
                        sqlDeleteCommand0.Dispose()

                    Catch er1 As Exception
                        MsgBox("Fehler beim Speichern in mBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        bolOk = False
                        sqlDeleteCommand0.Dispose()
                        sqlConnection0.Close()
                        ' A failed mBank insert stops the method before any dBank row is written.
                        Exit Function
                    End Try
                    'Bank-Nr lesen
                    SqlString = "Select BankCode from mBank where BankNummer = @BankNummerSuche AND Bank = @BankSuche AND ESR = @ESRSuche AND Konto = @KontoSuche ORDER BY BankCode"
                    ' The new BankCode is found again by matching BankNummer, Bank, ESR and Konto.
                    ' When several rows match, the last one read, the highest and so the newest
                    ' BankCode, wins. When none matches, intBankCode keeps its earlier value.
                    Try
                        sqlDeleteCommand0.Connection = sqlConnection0
                        sqlDeleteCommand0.CommandText = SqlString
                        sqlDeleteCommand0.Parameters.Add("@BankNummerSuche", SqlDbType.VarChar, 20).Value = fncText(txtBankNummer.Text)
                        sqlDeleteCommand0.Parameters.Add("@BankSuche", SqlDbType.VarChar, 50).Value = fncText(txtBank.Text)
                        sqlDeleteCommand0.Parameters.Add("@ESRSuche", SqlDbType.VarChar, 20).Value = fncText(txtESR.Text)
                        sqlDeleteCommand0.Parameters.Add("@KontoSuche", SqlDbType.VarChar, 20).Value = fncText(txtKonto.Text)
                        Dim reader1 As SqlClient.SqlDataReader = sqlDeleteCommand0.ExecuteReader()
                        While reader1.Read
                            If reader1.IsDBNull(0) Then
                                intBankCode = 0
                            Else
                                intBankCode = reader1.GetInt32(0)
                            End If
                        End While
                        reader1.Close()
                        sqlDeleteCommand0.Dispose()
                    Catch er1 As Exception
                        MsgBox("Fehler beim Lesen der Bank-Nr. aus mBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        bolOk = False
                        sqlDeleteCommand0.Dispose()
                        sqlConnection0.Close()
                        Exit Function
                    End Try
                    ' The code read back is shown at once and is used for the dBank insert.
                    lblBankCode.Text = intBankCode
                    ' Bank-Code in dBank einfügen
                    SqlString = "Insert Into dBank (FirmaId,BankCode, BankNummer, Datei, Bank, IBAN, ESR, ESR1, Konto, BankPLZ, BankOrt, KundenName, KundenStrasse, KundenPLZ, KundenOrt, BankFlag, UpdatedBy, UpdatedDate)"
                    SqlString &= " Values (@FirmaId, @BankCode, @BankNummer, @Datei, @Bank, @IBAN, @ESR, @ESR1, @Konto, @BankPLZ, @BankOrt, @KundenName, @KundenStrasse, @KundenPLZ, @KundenOrt, @BankFlag, @UpdatedBy, @UpdatedDate) "
                    Try
                        sqlDeleteCommand0.Connection = sqlConnection0
                        sqlDeleteCommand0.CommandText = SqlString
                        sqlDeleteCommand0.Parameters.Add("@FirmaId", SqlDbType.Int, 4, "FirmaId").Value = gFirma
                        sqlDeleteCommand0.Parameters.Add("@BankCode", SqlDbType.Int, 4, "BankCode").Value = intBankCode
                        sqlDeleteCommand0.Parameters.Add("@BankNummer", SqlDbType.VarChar, 20, "BankNummer").Value = fncText(txtBankNummer.Text)
                        sqlDeleteCommand0.Parameters.Add("@Datei", SqlDbType.VarChar, 50, "Datei").Value = ""
                        sqlDeleteCommand0.Parameters.Add("@Bank", SqlDbType.VarChar, 50, "Bank").Value = fncText(txtBank.Text)
                        sqlDeleteCommand0.Parameters.Add("@IBAN", SqlDbType.VarChar, 42, "IBAN").Value = txtIBAN.Text
                        sqlDeleteCommand0.Parameters.Add("@ESR", SqlDbType.VarChar, 20, "ESR").Value = fncText(txtESR.Text)
                        sqlDeleteCommand0.Parameters.Add("@ESR1", SqlDbType.VarChar, 20, "ESR1").Value = fncText(txtESR1.Text)
                        sqlDeleteCommand0.Parameters.Add("@Konto", SqlDbType.VarChar, 20, "Konto").Value = fncText(txtKonto.Text)
                        sqlDeleteCommand0.Parameters.Add("@BankPLZ", SqlDbType.VarChar, 10, "BankPLZ").Value = fncText(txtBankPLZ.Text)
                        sqlDeleteCommand0.Parameters.Add("@BankOrt", SqlDbType.VarChar, 40, "BankOrt").Value = fncText(txtBankOrt.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenName", SqlDbType.VarChar, 50, "KundenName").Value = fncText(txtKundenName.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenStrasse", SqlDbType.VarChar, 30, "KundenStrasse").Value = fncText(txtKundenStrasse.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenPLZ", SqlDbType.VarChar, 10, "KundenPLZ").Value = fncText(txtKundenPLZ.Text)
                        sqlDeleteCommand0.Parameters.Add("@KundenOrt", SqlDbType.VarChar, 40, "KundenOrt").Value = fncText(txtKundenOrt.Text)
                        ' Same flag rule as in the edit path, sent as the text "1" or "0".
                        If cbDefault.Checked Then
                            If bolStandard Or intBankCode0 = 0 Then
                                sqlDeleteCommand0.Parameters.Add("@BankFlag", SqlDbType.VarChar, 1, "BankFlag").Value = "1"
                            Else
                                sqlDeleteCommand0.Parameters.Add("@BankFlag", SqlDbType.VarChar, 1, "BankFlag").Value = "0"
                            End If
                        Else
                            sqlDeleteCommand0.Parameters.Add("@BankFlag", SqlDbType.VarChar, 1, "BankFlag").Value = "0"
                        End If
                        sqlDeleteCommand0.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        ' The parameter's DateTime type has the ISO text converted to a date.
                        sqlDeleteCommand0.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = myTime
                        sqlDeleteCommand0.ExecuteNonQuery()
                        ' When this form is shown with ShowDialog, setting DialogResult also
                        ' closes it and tells the caller that a bank was added.
                        Me.DialogResult = DialogResult.OK
                    Catch er1 As Exception
                        MsgBox("Fehler beim Speichern in dBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        bolOk = False
                    End Try
                    sqlDeleteCommand0.Dispose()
                    ' The previous standard is cleared here as in the edit path.
                    If bolStandard Then
                        SqlString = "UPDATE dBank Set "
                        SqlString &= " BankFlag = 0,"
                        SqlString &= " UpdatedBy = " & gUserId & ","
                        SqlString &= " UpdatedDate = '" & myTime & "'"
                        SqlString &= " Where BankCode = " & intBankCode0
                        Try
                            sqlDeleteCommand0.Connection = sqlConnection0
                            sqlDeleteCommand0.CommandText = SqlString
                            sqlDeleteCommand0.ExecuteNonQuery()
                            sqlDeleteCommand0.Dispose()
                        Catch er1 As Exception
                            MsgBox("Fehler beim Wechseln der Standardbank: " & er1.Message, MsgBoxStyle.Exclamation, "SIEMI")
                        End Try
                    End If
                    sqlConnection0.Close()
                    sqlConnection0.Dispose()

                    Seite1Sperren()
                    strMode = ""

                End If
            End If
            ' The caption shows the label and the BankCode; for a new bank this is the code just
            ' read back.
            Me.Text = "Banken bearbeiten" & " - " & Me.lblBankenNr.Text & " " & Me.lblBankCode.Text

        Else
            ' If validation fails, the method returns False without any database access.
            bolOk = False
        End If

        System.Windows.Forms.Cursor.Current = Cursors.Default
        DatenSpeichern = bolOk
    End Function

    ''' <summary>
    ''' Checks BankNummer, Konto and Bank for blank text in that order, and shows a message only for
    ''' the first blank one. With BankNummer filled and both Konto and Bank empty, only the Konto
    ''' message appears.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolOk As Boolean = True

        If txtBankNummer.Text.Trim.Length = 0 Then
            MsgBox("Bitte Bank Postkonto erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolOk = False
        ElseIf txtKonto.Text.Trim.Length = 0 Then
            MsgBox("Bitte Fibukonto erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolOk = False
        ElseIf txtBank.Text.Trim.Length = 0 Then
            MsgBox("Bitte Bank erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolOk = False
        End If
        DatenUeberpruefung = bolOk
    End Function

    ''' <summary>
    ''' Empties every detail field and sets BankId to 0, so the tab shows no record. bolChange is
    ''' False while the fields are cleared, so the ValueChanged events this raises do not start Edit
    ''' mode.
    ''' </summary>
    Private Sub FelderNeu()

        bolChange = False
        lblBankCode.Text = ""
        txtBankNummer.Text = ""
        txtBank.Text = ""
        txtIBAN.Text = ""
        txtESR.Text = ""
        txtESR1.Text = ""
        txtKonto.Text = ""
        txtBankPLZ.Text = ""
        txtBankOrt.Text = ""
        txtKundenName.Text = ""
        txtKundenStrasse.Text = ""
        txtKundenPLZ.Text = ""
        txtKundenOrt.Text = ""
        cbDefault.Checked = False
        intBankId = 0
        bolChange = True
        Me.Text = "Banken bearbeiten"

    End Sub

    ' ******* Seite 1  *******

    Private Sub Seite1Geaendert()

        ' Enters Edit mode on the first change to a loaded record, but only from view mode and
        ' only while bolChange is True. The "Speichern" caption is the marker that FunkStop and
        ' btnNeu1_Click check. Navigation and delete stay disabled until the edit is saved or
        ' cancelled.
        If strMode = "" And bolChange Then
            strMode = "Edit"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False 'buttons deaktivieren
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the detail tab to view mode: captions reset, navigation and delete enabled, strMode
    ''' cleared. It does not touch the field contents; callers reload or clear them themselves.
    ''' </summary>
    Private Sub Seite1Sperren()

        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        btnDelete1.Enabled = True
        btnPrev1.Enabled = True 'buttons aktivieren
        btnNext1.Enabled = True
        btnFirst1.Enabled = True
        btnLast1.Enabled = True
        strMode = ""

    End Sub

    ''' <summary>
    ''' Handles clicks on the tab headers. Going to the list first settles a pending edit through
    ''' FunkStop, then reloads the grid and reselects the bank that was shown. Going to the details
    ''' clears the fields and loads the grid's current bank, or the first one when no row is
    ''' current.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        Try
            If TabControl1.SelectedIndex = 0 Then
                ' If FunkStop returns True, the user cancelled or the save failed, and the detail
                ' tab is selected again.
                If Not FunkStop() Then
                    System.Windows.Forms.Cursor.Current = Cursors.AppStarting
                    ' On the list tab, Escape maps to btnClose and Enter maps to btnOK.
                    Me.CancelButton = btnClose
                    Me.AcceptButton = btnOK

                    ' Reset before the reload. PopulateDataGridBanken recounts it only when
                    ' lblBankCode holds a code.
                    intZeilenNr = 0

                    PopulateDataGridBanken()

                    Dim xRows As Integer
                    Dim intRow As Integer
                    xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
                    ' With intZeilenNr 2 and 5 rows, column 1 of the third row becomes current. An
                    ' unmatched code gives 5, which is not below 5, so nothing is selected.
                    If intZeilenNr < xRows Then
                        DataGridBanken.CurrentCell = DataGridBanken.Rows(intZeilenNr).Cells(1)
                        DataGridBanken.Rows(intZeilenNr).Selected = True
                    End If

                Else
                    TabControl1.SelectedTab = TabPage2
                End If

            ElseIf TabControl1.SelectedIndex = 1 Then
                System.Windows.Forms.Cursor.Current = Cursors.AppStarting
                ' On the detail tab, Escape maps to btnClose1 and Enter maps to btnNeu1.
                Me.CancelButton = btnClose1
                Me.AcceptButton = btnNeu1

                Dim xRows As Integer
                Dim strBank As String
                Dim intRow As Integer


                ' The fields are cleared first, so an empty grid leaves an empty detail tab.
                FelderNeu()

                xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
                If xRows > 0 Then
                    intRow = DataGridBanken.CurrentCellAddress.Y
                    If intRow >= 0 And intRow < xRows Then
                        strBank = DataGridBanken.Item(0, intRow).Value
                        DatenLesen(fncInteger(strBank))
                    ElseIf xRows > 0 Then
                        strBank = DataGridBanken.Item(0, 0).Value
                        DatenLesen(fncInteger(strBank))
                    End If
                End If
                ToolStripStatusLabel2.Text = ""
                ' Whatever mode was active before, the detail tab opens in view mode.
                Seite1Sperren()

            End If
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Loads one dBank row of the current company by BankId into the detail fields. bolChange is
    ''' False meanwhile, so the filling does not count as an edit. NULL columns become empty text,
    ''' "0" or an unticked box. Afterwards the shown BankCode becomes the point btnClose1 returns
    ''' to, and the IBAN warning is refreshed. Only the MSSQL branch reads anything.
    ''' </summary>
    Public Sub DatenLesen(ByVal intSuche As Integer)

        Dim SqlString As String
        bolChange = False

        ' BankId 0 means there is nothing to load, for example when btnLast1 finds an empty list.
        ' The message is shown and the fields stay as they are.
        If intSuche = 0 Then
            MsgBox("Bank nicht gefunden!", MsgBoxStyle.Exclamation, "SIEMI")
            bolChange = True
            Exit Sub
        End If

        SqlString = "SELECT BankId, BankCode, BankNummer, Bank, ESR, ESR1, Konto, BankPLZ, BankOrt, KundenName, KundenStrasse, "
        SqlString &= " KundenPLZ, KundenOrt, BankFlag, IBAN FROM dBank"
        SqlString &= " where FirmaId = " & gFirma
        SqlString &= " AND BankId = " & intSuche

        If myDatabase = "MSSQL" Then

            Dim sqlConnection0 As New SqlClient.SqlConnection
            Dim ResultDataAdapter As New SqlClient.SqlDataAdapter

            sqlConnection0.ConnectionString = myConnectionString
            sqlConnection0.Open()

            Dim sqlCommand1 As New SqlClient.SqlCommand
            sqlCommand1.Connection = sqlConnection0
            sqlCommand1.CommandText = SqlString
            Dim reader As SqlClient.SqlDataReader = sqlCommand1.ExecuteReader()
            Try
                ' If no row is found, the fields keep their current content. If several rows are
                ' found, the last one read wins.
                Do While reader.Read
                    If reader.IsDBNull(0) Then
                        intBankId = 0
                    Else
                        intBankId = reader.GetInt32(0)
                    End If
                    If reader.IsDBNull(1) Then
                        lblBankCode.Text = "0"
                    Else
                        lblBankCode.Text = reader.GetInt32(1)
                    End If
                    If reader.IsDBNull(2) Then
                        txtBankNummer.Text = ""
                    Else
                        txtBankNummer.Text = reader.GetString(2)
                    End If
                    If reader.IsDBNull(3) Then
                        txtBank.Text = ""
                    Else
                        txtBank.Text = reader.GetString(3)
                    End If
                    If reader.IsDBNull(4) Then
                        txtESR.Text = ""
                    Else
                        txtESR.Text = reader.GetString(4)
                    End If
                    If reader.IsDBNull(5) Then
                        txtESR1.Text = ""
                    Else
                        txtESR1.Text = reader.GetString(5)
                    End If
                    If reader.IsDBNull(6) Then
                        txtKonto.Text = ""
                    Else
                        txtKonto.Text = reader.GetString(6)
                    End If
                    If reader.IsDBNull(7) Then
                        txtBankPLZ.Text = ""
                    Else
                        txtBankPLZ.Text = reader.GetString(7)
                    End If
                    If reader.IsDBNull(8) Then
                        txtBankOrt.Text = ""
                    Else
                        txtBankOrt.Text = reader.GetString(8)
                    End If
                    If reader.IsDBNull(9) Then
                        txtKundenName.Text = ""
                    Else
                        txtKundenName.Text = reader.GetString(9)
                    End If
                    If reader.IsDBNull(10) Then
                        txtKundenStrasse.Text = ""
                    Else
                        txtKundenStrasse.Text = reader.GetString(10)
                    End If
                    If reader.IsDBNull(11) Then
                        txtKundenPLZ.Text = ""
                    Else
                        txtKundenPLZ.Text = reader.GetString(11)
                    End If
                    If reader.IsDBNull(12) Then
                        txtKundenOrt.Text = ""
                    Else
                        txtKundenOrt.Text = reader.GetString(12)
                    End If
                    If reader.IsDBNull(13) Then
                        cbDefault.Checked = False
                    Else
                        ' BankFlag is read as text, and only "1" ticks the box.
                        If reader.GetString(13) = "1" Then
                            cbDefault.Checked = True
                        Else
                            cbDefault.Checked = False
                        End If
                    End If
                    If reader.IsDBNull(14) Then
                        txtIBAN.Text = ""
                    Else
                        txtIBAN.Text = reader.GetString(14)
                    End If
                Loop
                reader.Close()

                ' These values are what btnClose1 returns to: the code and number as read, before
                ' any edit.
                intBankCodeAlt = fncInteger(lblBankCode.Text.Trim)
                strBankNummerAlt = txtBankNummer.Text
            Catch er1 As Exception
                MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            sqlConnection0.Close()
            sqlConnection0.Dispose()

        End If
        Me.Text = "Banken bearbeiten" & " - " & Me.lblBankenNr.Text & " " & Me.lblBankCode.Text

        ' The IBAN warning is updated for the loaded value, because txtIBAN_Leave runs only when
        ' the user leaves the box.
        IBANPruefen()
        bolChange = True
    End Sub

    ' ******* Seite 2  *******

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Closing goes through frmBanken_Closing, which can still stop it.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the current bank on the detail tab. Setting SelectedTab in code does not raise
    ''' TabControl1_Click, so this handler assigns the Escape and Enter buttons itself.
    ''' </summary>
    Private Sub DataGridBanken_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)


        Dim xRows As Integer
        Dim strBank As String
        Dim intRow As Integer

        intRow = DataGridBanken.CurrentCellAddress.Y
        xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
        If intRow >= 0 And intRow < xRows Then
            strBank = DataGridBanken.Item(0, intRow).Value
            DatenLesen(fncInteger(strBank))
        End If
        TabControl1.SelectedTab = TabPage2
        ToolStripStatusLabel2.Text = ""
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1


    End Sub

    ''' <summary>
    ''' Keeps the details in step with the grid's current row. The bolChange check means that
    ''' loading and formatting the grid read no details.
    ''' </summary>
    Private Sub DataGridBanken_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim xRows As Integer
        Dim strBankId As String
        Dim intRow As Integer

        If bolChange Then
            intRow = DataGridBanken.CurrentCellAddress.Y
            xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
            If intRow >= 0 And intRow < xRows Then
                strBankId = DataGridBanken.Item(0, intRow).Value
                DatenLesen(fncInteger(strBankId))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies all seven widths on any change, so reloads and frmBanken_Closing use the widths the
    ''' user set. The copy is skipped while bolChange is False.
    ''' </summary>
    Private Sub DataGridBanken_ColumnWidthChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim j As Short
        If bolChange Then
            For j = 0 To 6
                intSpalten(j) = DataGridBanken.Columns(j).Width
            Next
        End If
    End Sub

    ''' <summary>
    ''' A header click chooses the SQL sort: clicking the sorted column again flips the direction,
    ''' and clicking another column sorts by it ascending. With the list sorted by Bank ascending,
    ''' clicking Bank gives descending; clicking Konto next gives Konto ascending.
    ''' </summary>
    Private Sub DataGridBanken_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)

        Dim dgHitTest As DataGridView.HitTestInfo
        dgHitTest = DataGridBanken.HitTest(e.X, e.Y)
        If (dgHitTest.Type = DataGridViewHitTestType.ColumnHeader) Then
            If (intSortExpression = dgHitTest.ColumnIndex) Then
                If strSortDirection = "DESC" Then
                    strSortDirection = "ASC"
                Else
                    strSortDirection = "DESC"
                End If
            Else
                intSortExpression = dgHitTest.ColumnIndex
                strSortDirection = "ASC"
            End If
        End If
        ' The grid is reloaded on every mouse press, on a header or anywhere else.
        PopulateDataGridBanken()
    End Sub

    ''' <summary>
    ''' Loads the first bank of the list query, in grid order. Nothing happens when the list is
    ''' empty or when FunkStop keeps a pending edit open.
    ''' </summary>
    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
        Dim bolFound As Boolean
        Dim SqlString As String
        ' A local that hides the field; the field changes only through DatenLesen.
        Dim intBankId As Integer

        If Not FunkStop() Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            SqlString = SqlStringBanken()
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = SqlString
                Dim reader As SqlClient.SqlDataReader = sqlCommand1.ExecuteReader()
                bolFound = False
                Do While Not bolFound And reader.Read
                    intBankId = reader.GetInt32(0)
                    bolFound = True
                    Exit Do
                Loop
                reader.Close()
                If bolFound Then
                    DatenLesen(intBankId)
                End If
            Catch er1 As Exception
                MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConnection1.Close()
            sqlConnection1.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Steps back one row in grid order, after FunkStop settles any pending edit.
    ''' </summary>
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click

        Dim SqlString As String
        Dim bolFound As Boolean
        Dim intBankId As Integer
        Dim intBankCode As Integer

        If Not FunkStop() Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            SqlString = SqlStringBanken()
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                bolFound = False
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = SqlString
                Dim reader As SqlClient.SqlDataReader = sqlCommand1.ExecuteReader()
                ' The start value is BankIdLesen's result for the shown code. When the shown bank
                ' is the first row, the loop stops at once and this value is what gets loaded.
                intBankId = BankIdLesen(fncInteger(lblBankCode.Text.Trim))
                ' Walks forward and keeps the BankId of the row before the match. With codes 1, 4,
                ' 9 and 9 shown, rows 1 and 4 pass, 9 matches, and the bank with code 4 is loaded.
                ' If the shown code is not in the list, nothing is loaded.
                Do While Not bolFound And reader.Read
                    If reader.GetInt32(1) = fncInteger(lblBankCode.Text.Trim) Then
                        bolFound = True
                        Exit Do
                    End If
                    intBankCode = reader.GetInt32(1)
                    intBankId = reader.GetInt32(0)
                Loop
                reader.Close()
                If bolFound Then
                    DatenLesen(intBankId)
                End If
            Catch er1 As Exception
                MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConnection1.Close()
            sqlConnection1.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Steps forward one row in grid order, after FunkStop settles any pending edit.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click

        Dim SqlString As String
        Dim bolFound As Boolean
        Dim intBankId As Integer
        Dim intBankCode As Integer

        If Not FunkStop() Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            SqlString = SqlStringBanken()
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = SqlString
                Dim reader As SqlClient.SqlDataReader = sqlCommand1.ExecuteReader()
                bolFound = False
                intBankCode = fncInteger(lblBankCode.Text.Trim)
                intBankId = BankIdLesen(intBankCode)
                ' On the matching row, one more Read fetches the following row. With codes 1, 4,
                ' 9, showing 4 loads 9; showing 9 finds no next row, bolFound stays False and the
                ' shown bank stays.
                Do While Not bolFound And reader.Read
                    If reader.GetInt32(1) = intBankCode Then
                        If reader.Read Then
                            intBankCode = reader.GetInt32(1)
                            intBankId = reader.GetInt32(0)
                            bolFound = True
                        End If
                        Exit Do
                    End If
                Loop
                reader.Close()
                If bolFound Then
                    DatenLesen(intBankId)
                End If

            Catch er1 As Exception
                MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConnection1.Close()
            sqlConnection1.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Reads every row and keeps the last BankId. With an empty list the value stays 0, and
    ''' DatenLesen reports that no bank was found.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        Dim SqlString As String
        Dim intBankId As Integer
        If Not FunkStop() Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlCommand1 As New SqlClient.SqlCommand
            SqlString = SqlStringBanken()
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            Try
                sqlCommand1.Connection = sqlConnection1
                sqlCommand1.CommandText = SqlString
                Dim reader As SqlClient.SqlDataReader = sqlCommand1.ExecuteReader()
                Do While reader.Read
                    intBankId = reader.GetInt32(0)
                Loop
                reader.Close()
                DatenLesen(intBankId)
            Catch er1 As Exception
                MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConnection1.Close()
            sqlConnection1.Dispose()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Behaviour depends on the caption. "Abbrechen" discards the edit or new entry and reloads the
    ''' bank recorded in intBankCodeAlt; any other caption closes the form.
    ''' </summary>
    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click

        If btnClose1.Text = "Abbrechen" Then
            Seite1Sperren()
            FelderNeu()
            ' The saved code goes through BankIdLesen, and DatenLesen loads the result.
            intBankId = BankIdLesen(intBankCodeAlt)
            DatenLesen(intBankId)

        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Doubles as save and new. With the caption "Speichern" it saves; otherwise it starts a new
    ''' entry and disables navigation and delete until the entry is saved or cancelled.
    ''' </summary>
    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click

        If btnNeu1.Text = "Speichern" Then
            If DatenSpeichern() Then
                strMode = ""
            End If

        Else
            ' The shown bank is remembered so that Abbrechen can return to it.
            intBankCodeAlt = fncInteger(lblBankCode.Text.Trim)
            intBankId = 0
            FelderNeu()
            ' With strMode "Neu", typing does not switch to Edit mode, because Seite1Geaendert
            ' acts only in view mode.
            strMode = "Neu"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False 'buttons deaktivieren
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            txtBankNummer.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Deletes a bank of the current company after several checks: the code must be known, be 4 or
    ''' higher, be confirmed by the user, and no mRechnung row may refer to it. It then removes the
    ''' dBank and mBank rows and shows the bank with the next lower code. Only the MSSQL branch
    ''' deletes anything.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click

        Dim xRows As Integer
        Dim strBitte As String
        Dim strBankCode As String
        Dim SqlString As String
        Dim bolFound As Boolean

        Dim bolOk As Boolean = True
        ' From the list tab, the code comes from column 1 of the current row, or of the first row
        ' when no row is current.
        If strTabWoher = "Seite1" Then
            Dim intRow As Integer
            xRows = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
            intRow = DataGridBanken.CurrentCellAddress.Y
            If intRow >= 0 And intRow < xRows Then
                strBankCode = DataGridBanken.Item(1, intRow).Value
            ElseIf xRows > 0 Then
                strBankCode = DataGridBanken.Item(1, 0).Value
            Else
                strBankCode = ""
            End If
        Else
            strBankCode = lblBankCode.Text.Trim
        End If
        ' A missing code becomes "0", so the check below reports it.
        If strBankCode.Trim.Length = 0 Then
            strBankCode = "0"
        End If
        If fncInteger(strBankCode) = 0 Then
            MsgBox("Bank nicht gefunden!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        intBankCode = fncInteger(strBankCode)
        ' Codes 1 to 3 are protected; codes of 4 and above may be deleted.
        If intBankCode < 4 Then
            MsgBox("Die ersten drei Banken können nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        strBitte = ""

        If MsgBox("Wollen Sie die Bank-Nr. '" & strBankCode & "' definitiv löschen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
            System.Windows.Forms.Cursor.Current = Cursors.AppStarting

            If myDatabase = "MSSQL" Then

                Dim sqlConnection1 As New SqlClient.SqlConnection
                Dim ResultDataAdapter As New SqlClient.SqlDataAdapter
                Dim sqlInsCommand As SqlClient.SqlCommand

                Dim sqlCommand As New SqlClient.SqlCommand
                Dim sqlDeleteCommand As New SqlClient.SqlCommand
                sqlConnection1.ConnectionString = myConnectionString
                sqlConnection1.Open()

                ' Finds the bank to show after the delete: the highest code below the deleted one
                ' in this company. With codes 1, 3, 5, 8, deleting 8 gives 5.
                SqlString = "SELECT BankCode FROM dBank "
                SqlString &= " WHERE BankCode < " & intBankCode
                SqlString &= " AND FirmaId = " & gFirma
                SqlString &= " ORDER BY BankCode Desc"
                Try
                    sqlCommand.Connection = sqlConnection1
                    sqlCommand.CommandText = SqlString
                    Dim reader2 As SqlClient.SqlDataReader = sqlCommand.ExecuteReader()
                    bolFound = False
                    Do While Not bolFound And reader2.Read
                        If Not reader2.IsDBNull(0) Then
                            bolFound = True
                            strBitte = CType(reader2.GetInt32(0), String)
                            Exit Do
                        End If
                    Loop
                    reader2.Close()
                    sqlCommand.Dispose()
                Catch er1 As Exception
                    strBitte = ""
                End Try
                bolOk = True

                ' ExecuteScalar returns the FakturenId of the first mRechnung row whose BankId
                ' belongs to a dBank row with this code. A value above 0 blocks the delete.
                SqlString = "SELECT mRechnung.FakturenId, dBank.BankCode FROM mRechnung "
                SqlString &= "Left outer Join dBank on mRechnung.BankId = dBank.BankId where dBank.BankCode = " & intBankCode
                Try
                    sqlCommand.Connection = sqlConnection1
                    sqlCommand.CommandText = SqlString
                    If sqlCommand.ExecuteScalar > 0 Then
                        MsgBox("Bank wird noch verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                        bolOk = False
                    End If
                Catch er1 As Exception
                    strBitte = ""
                End Try

                If bolOk Then
                    ' dBank is deleted first, limited to this company. If that fails, nothing else
                    ' is deleted.
                    SqlString = "DELETE FROM dBank Where BankCode = " & intBankCode
                    SqlString &= " AND FirmaId = " & gFirma
                    Try
                        sqlDeleteCommand.Connection = sqlConnection1
                        sqlDeleteCommand.CommandText = SqlString
                        sqlDeleteCommand.ExecuteNonQuery()
                        sqlDeleteCommand.Dispose()
                    Catch er1 As Exception
                        MsgBox("Fehler beim Löschen der dBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        sqlConnection1.Close()
                        sqlConnection1.Dispose()
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Exit Sub
                    End Try
                    ' The mBank delete matches on BankCode alone.
                    SqlString = "DELETE FROM mBank Where BankCode = " & intBankCode
                    Try
                        sqlDeleteCommand.Connection = sqlConnection1
                        sqlDeleteCommand.CommandText = SqlString
                        sqlDeleteCommand.ExecuteNonQuery()
                        sqlDeleteCommand.Dispose()
                    Catch er1 As Exception
                        MsgBox("Fehler beim Löschen der mBank: " & er1.Message, MsgBoxStyle.Critical, "SIEMI")
                        sqlConnection1.Close()
                        sqlConnection1.Dispose()
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Exit Sub
                    End Try
                    ' Datenrekord laden
                    intBankId = BankIdLesen(fncInteger(strBitte))
                    DatenLesen(intBankId)
                End If

                sqlConnection1.Close()
                sqlConnection1.Dispose()

            ElseIf myDatabase = "Pervasive" Then

            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clears the filter and reloads the full list. Clearing the box while it is not focused does
    ''' not make txtSucheBankenNr_ValueChanged reload, so this handler reloads itself.
    ''' </summary>
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click

        Me.Text = "Banken bearbeiten"

        txtSucheBankenNr.Text = ""

        PopulateDataGridBanken()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The row count and current row index are taken before the double-click logic runs.
        gIntAnzahl = DataGridBanken.BindingContext(DataGridBanken.DataSource, DataGridBanken.DataMember).Count
        gIntRow = DataGridBanken.CurrentCellAddress.Y

        ' When rows exist but none is current (index -1), row 0 is made current, so the
        ' double-click logic has a bank to open.
        If gIntRow < 0 And gIntAnzahl > 0 Then
            DataGridBanken.CurrentCell = DataGridBanken.Rows(0).Cells(1)
        End If
        DataGridBanken_DoubleClick(sender, e)

    End Sub

    ''' <summary>
    ''' Lays out the grid again only after it has been created.
    ''' </summary>
    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Resize
        If bolFormatDataGridBanken Then
            GitterFormatieren()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same sizing as the first setup in PopulateDataGridBanken; both must change together
    ''' if the layout changes.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridBanken.Width = TabPage1.Width - 2 * lblBankenNr.Location.X
        DataGridBanken.Height = TabPage1.Height - 2 * lblBankenNr.Location.Y - 30
        DataGridBanken.Location = New Point(lblBankenNr.Location.X, lblBankenNr.Location.Y + 30)
    End Sub

    ''' <summary>
    ''' From the list tab, switches to the details and starts a new entry through btnNeu1_Click,
    ''' which does so while its caption is not "Speichern".
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click

        TabControl1.SelectedTab = TabPage2

        btnNeu1_Click(sender, e)

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        Dim i As Integer
        i = DataGridBanken.CurrentCellAddress.Y
        ' "Seite1" makes btnDelete1 take the code from the grid. It is set back right after, so
        ' later deletes from the detail tab use the label.
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"
        ' The grid is reloaded whatever the outcome, then the row above the old position is
        ' selected. Deleting from row 4 selects row 3; deleting from row 0 selects nothing.
        PopulateDataGridBanken()
        If i - 1 >= 0 Then
            DataGridBanken.CurrentCell = DataGridBanken.Rows(i - 1).Cells(1)
            DataGridBanken.Rows(i - 1).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' When both town and postcode are filled and the pair exists in dPost, nothing changes.
    ''' Otherwise PLZ fills the town from the postcode.
    ''' </summary>
    Private Sub txtBankPLZ_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtBankPLZ.Leave
        If myDatabase = "MSSQL" Then
            If txtBankOrt.Text.Trim <> "" And txtBankPLZ.Text.Trim <> "" Then
                SqlString = "SELECT * from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                SqlString &= " AND Ort = @Ort"
                Dim sqlConnection As New SqlClient.SqlConnection
                Dim ResultDataAdapter As New SqlClient.SqlDataAdapter
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Dim sqlCommand As New SqlClient.SqlCommand
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtBankPLZ.Text.Trim)
                sqlCommand.Parameters.AddWithValue("@Ort", txtBankOrt.Text.Trim)
                ' SELECT * with ExecuteScalar returns the first column of the first matching row,
                ' and a value above 0 counts as a match.
                If sqlCommand.ExecuteScalar > 0 Then
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                    Exit Sub
                End If
                sqlConnection.Close()
                sqlConnection.Dispose()
                PLZ()
            Else
                PLZ()
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Looks up the postcode in dPost and writes the first non-NULL Ort into the bank town,
    ''' replacing what was there. The counter i makes later rows be read but ignored. Nothing
    ''' happens for an empty postcode or when no row matches.
    ''' </summary>
    Private Sub PLZ()
        Dim sqlConnection As SqlClient.SqlConnection
        Dim sqlCommand As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim i As Integer

        If myDatabase = "MSSQL" Then
            If txtBankPLZ.Text.Trim <> "" Then
                sqlConnection = New SqlClient.SqlConnection
                sqlCommand = New SqlClient.SqlCommand
                SqlString = "SELECT Ort from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtBankPLZ.Text.Trim)
                Try
                    reader = sqlCommand.ExecuteReader()
                    Do While reader.Read
                        If Not reader.IsDBNull(0) Then
                            If i = 0 Then
                                txtBankOrt.Text = reader.GetString(0)
                                i = i + 1
                            End If
                        End If
                    Loop
                    reader.Close()
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                Catch er1 As Exception
                    MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Mirror of txtBankPLZ_Leave. A known pair stays as it is; otherwise Ort fills the postcode
    ''' from the town.
    ''' </summary>
    Private Sub txtBankOrt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtBankOrt.Leave
        If myDatabase = "MSSQL" Then
            If txtBankOrt.Text.Trim <> "" And txtBankPLZ.Text.Trim <> "" Then
                SqlString = "SELECT * from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                SqlString &= " AND Ort = @Ort"
                Dim sqlConnection As New SqlClient.SqlConnection
                Dim ResultDataAdapter As New SqlClient.SqlDataAdapter
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Dim sqlCommand As New SqlClient.SqlCommand
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtBankPLZ.Text.Trim)
                sqlCommand.Parameters.AddWithValue("@Ort", txtBankOrt.Text.Trim)
                If sqlCommand.ExecuteScalar > 0 Then
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                    Exit Sub
                End If
                sqlConnection.Close()
                sqlConnection.Dispose()
                Ort()
            Else
                Ort()
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Looks up the town in dPost and writes the first non-NULL PLZ into the bank postcode,
    ''' replacing what was there. Later rows are read but ignored. Nothing happens for an empty town
    ''' or when no row matches.
    ''' </summary>
    Private Sub Ort()
        Dim sqlConnection As SqlClient.SqlConnection
        Dim sqlCommand As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim i As Integer

        If myDatabase = "MSSQL" Then
            If txtBankOrt.Text.Trim <> "" Then
                sqlConnection = New SqlClient.SqlConnection
                sqlCommand = New SqlClient.SqlCommand
                SqlString = "SELECT PLZ from dPost "
                SqlString &= "WHERE Ort = @Ort"
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@Ort", txtBankOrt.Text.Trim)
                Try
                    reader = sqlCommand.ExecuteReader()
                    Do While reader.Read
                        If Not reader.IsDBNull(0) Then
                            If i = 0 Then
                                txtBankPLZ.Text = reader.GetString(0)
                                i = i + 1
                            End If
                        End If
                    Loop
                    reader.Close()
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                Catch er1 As Exception
                    MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub


    ''' <summary>
    ''' Same check as for the bank address, applied to the customer postcode and town. An unmatched
    ''' pair lets PLZ_Kunden fill the customer town.
    ''' </summary>
    Private Sub txtKundenPLZ_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtKundenPLZ.Leave
        If myDatabase = "MSSQL" Then
            If txtKundenOrt.Text.Trim <> "" And txtKundenPLZ.Text.Trim <> "" Then
                SqlString = "SELECT * from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                SqlString &= " AND Ort = @Ort"
                Dim sqlConnection As New SqlClient.SqlConnection
                Dim ResultDataAdapter As New SqlClient.SqlDataAdapter
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Dim sqlCommand As New SqlClient.SqlCommand
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtKundenPLZ.Text.Trim)
                sqlCommand.Parameters.AddWithValue("@Ort", txtKundenOrt.Text.Trim)
                If sqlCommand.ExecuteScalar > 0 Then
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                    Exit Sub
                End If
                sqlConnection.Close()
                sqlConnection.Dispose()
                PLZ_Kunden()
            Else
                PLZ_Kunden()
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Fills the customer town with the first non-NULL Ort found for the customer postcode. Nothing
    ''' happens for an empty postcode or when no row matches.
    ''' </summary>
    Private Sub PLZ_Kunden()
        Dim sqlConnection As SqlClient.SqlConnection
        Dim sqlCommand As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim i As Integer

        If myDatabase = "MSSQL" Then
            If txtKundenPLZ.Text.Trim <> "" Then
                sqlConnection = New SqlClient.SqlConnection
                sqlCommand = New SqlClient.SqlCommand
                SqlString = "SELECT Ort from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtKundenPLZ.Text.Trim)
                Try
                    reader = sqlCommand.ExecuteReader()
                    Do While reader.Read
                        If Not reader.IsDBNull(0) Then
                            If i = 0 Then
                                txtKundenOrt.Text = reader.GetString(0)
                                i = i + 1
                            End If
                        End If
                    Loop
                    reader.Close()
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                Catch er1 As Exception
                    MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Mirror of txtKundenPLZ_Leave. An unmatched pair lets Ort_Kunden fill the customer postcode
    ''' from the town.
    ''' </summary>
    Private Sub txtKundenOrt_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtKundenOrt.Leave
        If myDatabase = "MSSQL" Then
            If txtKundenOrt.Text.Trim <> "" And txtKundenPLZ.Text.Trim <> "" Then
                SqlString = "SELECT * from dPost "
                SqlString &= "WHERE PLZ = @PLZ"
                SqlString &= " AND Ort = @Ort"
                Dim sqlConnection As New SqlClient.SqlConnection
                Dim ResultDataAdapter As New SqlClient.SqlDataAdapter
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                Dim sqlCommand As New SqlClient.SqlCommand
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@PLZ", txtKundenPLZ.Text.Trim)
                sqlCommand.Parameters.AddWithValue("@Ort", txtKundenOrt.Text.Trim)
                If sqlCommand.ExecuteScalar > 0 Then
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                    Exit Sub
                End If
                sqlConnection.Close()
                sqlConnection.Dispose()
                Ort_Kunden()
            Else
                Ort_Kunden()
            End If

        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Fills the customer postcode with the first non-NULL PLZ found for the customer town. Nothing
    ''' happens for an empty town or when no row matches.
    ''' </summary>
    Private Sub Ort_Kunden()
        Dim sqlConnection As SqlClient.SqlConnection
        Dim sqlCommand As SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim i As Integer

        If myDatabase = "MSSQL" Then
            If txtKundenOrt.Text.Trim <> "" Then
                sqlConnection = New SqlClient.SqlConnection
                sqlCommand = New SqlClient.SqlCommand
                SqlString = "SELECT PLZ from dPost "
                SqlString &= "WHERE Ort = @Ort"
                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()
                sqlCommand.Connection = sqlConnection
                sqlCommand.CommandText = SqlString
                sqlCommand.Parameters.AddWithValue("@Ort", txtKundenOrt.Text.Trim)
                Try
                    reader = sqlCommand.ExecuteReader()
                    Do While reader.Read
                        If Not reader.IsDBNull(0) Then
                            If i = 0 Then
                                txtKundenPLZ.Text = reader.GetString(0)
                                i = i + 1
                            End If
                        End If
                    Loop
                    reader.Close()
                    sqlConnection.Close()
                    sqlConnection.Dispose()
                Catch er1 As Exception
                    MsgBox(er1.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try
            End If
        ElseIf myDatabase = "Pervasive" Then

        End If
    End Sub

    ''' <summary>
    ''' Reloads only while the box has focus, so values set in code while another control has focus
    ''' do not trigger a reload.
    ''' </summary>
    Private Sub txtSucheBankenNr_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtSucheBankenNr.ValueChanged
        If Me.txtSucheBankenNr.Focused Then
            Me.Text = "Banken bearbeiten"
            PopulateDataGridBanken()
        End If
    End Sub

    Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBankNummer.ValueChanged, txtBank.ValueChanged, _
         txtIBAN.ValueChanged, txtESR.ValueChanged, txtESR1.ValueChanged, txtKonto.ValueChanged, _
         txtBankPLZ.ValueChanged, txtBankOrt.ValueChanged, _
            txtKundenName.ValueChanged, txtKundenStrasse.ValueChanged, _
            txtKundenPLZ.ValueChanged, txtKundenOrt.ValueChanged, cbDefault.CheckedChanged

        ' Any change to a detail field, or to the standard box, while bolChange is True goes to
        ' Seite1Geaendert, which may start Edit mode.
        If bolChange Then
            Seite1Geaendert()
        End If

    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As EventArgs) Handles txtSucheBankenNr.AfterEnterEditMode, txtBankNummer.AfterEnterEditMode, _
         txtBank.AfterEnterEditMode, txtIBAN.AfterEnterEditMode, txtESR.AfterEnterEditMode, txtESR1.AfterEnterEditMode, _
         txtKonto.AfterEnterEditMode, txtBankPLZ.AfterEnterEditMode, txtBankOrt.AfterEnterEditMode, _
         txtKundenName.AfterEnterEditMode, txtKundenStrasse.AfterEnterEditMode, txtKundenPLZ.AfterEnterEditMode, txtKundenOrt.AfterEnterEditMode
        ' The call on sender is late-bound, so every listed control must offer selectall. It marks
        ' the whole text so typing replaces it.
        sender.selectall()
    End Sub

    Private Sub txtIBAN_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtIBAN.Leave
        ' The IBAN is checked again each time the user leaves the box.
        IBANPruefen()
    End Sub

    Private Sub IBANPruefen()

        ' An empty IBAN hides the warning. Any other value sets the warning text, which shows only
        ' when PruefenIBAN returns False.
        If txtIBAN.Text.Trim.Length = 0 Then
            lblIBAN.Text = ""
            lblIBAN.Visible = False
        Else
            lblIBAN.Text = "Fehler in IBAN-Nr.! (UU** **** **** **** **** **** **** **** **)"
            If PruefenIBAN(txtIBAN.Value) Then
                lblIBAN.Visible = False
            Else
                lblIBAN.Visible = True
            End If
        End If
    End Sub

    Private Sub frmBanken_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ' Lays out the grid again on a window resize once it exists, just as TabControl1_Resize
        ' does.
        If bolFormatDataGridBanken Then
            GitterFormatieren()
        End If
    End Sub
End Class
