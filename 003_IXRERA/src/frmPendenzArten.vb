' Maintains the mPendenzArten table on two tab pages. The list page has an Infragistics grid
' filtered by a name prefix. The detail page shows one record and lets the user create, change,
' delete and step through records. DatenLesen carries grid rows to the detail page by name, and
' the grid is re-queried whenever the list page is shown again. strMode, the captions of btnNeu1
' and btnClose1, and bolChange together hold the detail page's edit state, which FunkStop checks
' before the list page is shown or the form closes. Window bounds and sixteen column widths
' persist in the current user's registry.
Imports Microsoft.Win32

Public Class frmPendenzArten
    ''' <summary>
    ''' Grid row index of the record last opened on the detail page. TabControl1_Click selects and
    ''' scrolls to it again when the list page is shown, provided the re-queried grid still has that
    ''' many rows.
    ''' </summary>
    Dim intZeilenNr As Integer
    ''' <summary>
    ''' Sixteen grid column widths, index 0 to 15, in the order of the sixteen columns of
    ''' SqlStringPendenzArten. Load fills them from the registry or from defaults,
    ''' FormatDataGridPendenzArten applies them, and they are read back from the grid before each
    ''' re-query and on closing.
    ''' </summary>
    Dim intSpalten(15) As Integer
    ''' <summary>
    ''' Receives the list query built by SqlStringPendenzArten. DatenSpeichern, DatenLesen, the
    ''' navigation handlers and the delete handler declare local variables of the same name that
    ''' shadow this field.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' ID of the record on the detail page. 0 means no stored record, which makes DatenSpeichern
    ''' insert rather than update even in "Edit" mode.
    ''' </summary>
    Dim intPendenzArtenId As Integer
    ''' <summary>
    ''' Edit state of the detail page: "" while viewing, "Edit" after a field of a shown record
    ''' changed, "Neu" while a new record is entered. btnNeu1 and btnClose1 switch captions together
    ''' with it.
    ''' </summary>
    Dim strMode As String
    ''' <summary>
    ''' Name that btnClose1 reloads on "Abbrechen". It is set after a record is read and when a new
    ''' entry is started.
    ''' </summary>
    Dim strPendenzArtenNameAlt As String
    ''' <summary>
    ''' Holds "Seite1" only while btnDel_Click runs, so that btnDelete1_Click takes the name from
    ''' the grid's active row. Otherwise it holds "Seite2" and the name comes from txtPendenzArt.
    ''' </summary>
    Dim strTabWoher As String
    ''' <summary>
    ''' While False, field change events do not switch the detail page into edit mode. Code clears
    ''' it before filling fields itself and sets it again afterwards.
    ''' </summary>
    Dim bolChange As Boolean
    ''' <summary>
    ''' Index of the grid column last sorted, as recorded by AfterSortChange.
    ''' FormatDataGridPendenzArten puts the sort indicator back on this column after each re-query.
    ''' </summary>
    Dim intSortExpression As Int16
    ''' <summary>
    ''' "1" means ascending. Any other value, "2" by default, means descending.
    ''' </summary>
    Dim strSortDirection As String
    ''' <summary>
    ''' Set once the grid has been placed on TabPage1 and its handlers attached, so later re-queries
    ''' skip that setup.
    ''' </summary>
    Dim bolFormatDataGrid As Boolean
    ''' <summary>
    ''' Grid created in code. The first PopulateDataGridPendenzArten call adds it to TabPage1 and
    ''' attaches its handlers.
    ''' </summary>
    Dim DataGridPendenzArten As New Infragistics.Win.UltraWinGrid.UltraGrid


    ''' <summary>
    ''' Restores bounds and column widths, fills the grid and the priority list, then leaves the
    ''' detail page in viewing mode with focus in the search box.
    ''' </summary>
    Private Sub frmPendenzArten_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Left As Integer
        Dim Top As Integer
        Dim Width As Integer
        Dim Height As Integer

        ' Stored values are read only when funcRegistry returns True for this key and value name.
        ' Otherwise control falls through to the defaults at abc.
        If funcRegistry("CurrentUser", "PendenzArten", "Left", "IXRERA") Then
            Dim regkey As RegistryKey
            ' OpenSubKey returns Nothing when the key is absent. The first GetValue on Nothing
            ' then raises an error, and On Error sends control to the defaults.
            regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\PendenzArten", True)
            On Error GoTo abc
            ' A missing value comes back as Nothing, which VB converts to 0. An absent width entry
            ' therefore gives a zero-width column, not the default width.
            Left = regkey.GetValue("Left")
            Top = regkey.GetValue("Top")
            Width = regkey.GetValue("Width")
            Height = regkey.GetValue("Height")
            intSpalten(0) = regkey.GetValue("Spalte0w")
            intSpalten(1) = regkey.GetValue("Spalte1w")
            intSpalten(2) = regkey.GetValue("Spalte2w")
            intSpalten(3) = regkey.GetValue("Spalte3w")
            intSpalten(4) = regkey.GetValue("Spalte4w")
            intSpalten(5) = regkey.GetValue("Spalte5w")
            intSpalten(6) = regkey.GetValue("Spalte6w")
            intSpalten(7) = regkey.GetValue("Spalte7w")
            intSpalten(8) = regkey.GetValue("Spalte8w")
            intSpalten(9) = regkey.GetValue("Spalte9w")
            intSpalten(10) = regkey.GetValue("Spalte10w")
            intSpalten(11) = regkey.GetValue("Spalte11w")
            intSpalten(12) = regkey.GetValue("Spalte12w")
            intSpalten(13) = regkey.GetValue("Spalte13w")
            intSpalten(14) = regkey.GetValue("Spalte14w")
            intSpalten(15) = regkey.GetValue("Spalte15w")
            regkey.Close()
            regkey = Nothing
            ' Skips the defaults after a successful read. Without this jump, every value just read
            ' would be overwritten.
            GoTo abcd
        End If
' Defaults for a first start or unreadable settings: a 1250 by 600 window at the top left and
' column widths of 100 or 150. The ID column gets width 0 because FormatDataGridPendenzArten hides
' it anyway.
abc:
        Left = 0
        Top = 0
        Width = 1250
        Height = 600
        intSpalten(0) = 0       'Labelgrösse ID
        intSpalten(1) = 150     'Labelgrösse Pendenzart
        intSpalten(2) = 150     'Labelgrösse Eingang Unterlagen kompl.
        intSpalten(3) = 150     'Labelgrösse Erfassung abgeschlossen
        intSpalten(4) = 100     'Labelgrösse Pendenz erledigt
        intSpalten(5) = 100     'Labelgrösse Prioritaet
        intSpalten(6) = 100     'Labelgrösse Eingang Unterlagen bis 
        intSpalten(7) = 150     'Labelgrösse Erfasst bis 
        intSpalten(8) = 100     'Labelgrösse Wiederholung
        intSpalten(9) = 100     'Labelgrösse Fall-Nr.
        intSpalten(10) = 100     'Labelgrösse Jahr
        intSpalten(11) = 100     'Labelgrösse Ausblenden nach
        intSpalten(12) = 100     'Labelgrösse Einblenden vor
        intSpalten(13) = 100     'Labelgrösse Stand
        intSpalten(14) = 100     'Labelgrösse Frist intern
        intSpalten(15) = 100     'Labelgrösse Dauer
abcd:

        Me.Left = Left
        Me.Top = Top
        Me.Width = Width
        Me.Height = Height
        ' Forces a normal window so the stored bounds apply as they are, not to a minimized or
        ' maximized state.
        Me.WindowState = FormWindowState.Normal

        'Statuszeile initialisieren
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' bolChange stays False while the grid and priority list are filled and the page is reset,
        ' so no field event during loading starts edit mode. It is switched on at the very end.
        bolChange = False
        intZeilenNr = 0
        bolFormatDataGrid = False
        PopulateDataGridPendenzArten()
        PopulatePrioritaet()
        strMode = ""
        ' Any value other than "Seite1" makes btnDelete1_Click take the name from the detail
        ' page's text box.
        strTabWoher = "Seite2"
        Seite1Sperren()
        txtSucheArt.Focus()
        bolChange = True

    End Sub

    Private Sub frmPendenzArten_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' FunkStop returns True when the user cancels the save prompt or the save fails. Closing
        ' is then aborted and no layout is written.
        If FunkStop() Then
            e.Cancel = True
            Exit Sub
        End If

        ' Widths come from the grid itself, so columns the user resized are stored. This relies on
        ' band 0 holding the sixteen columns of the list query, which holds once the grid has been
        ' bound.
        For i As Integer = 0 To 15
            intSpalten(i) = DataGridPendenzArten.DisplayLayout.Bands(0).Columns(i).Width
        Next i

        Dim regkey As RegistryKey
        ' Opened writable. Each value is written under the same name that Load reads back.
        regkey = Registry.CurrentUser.OpenSubKey("Software\IXRERA\PendenzArten", True)
        regkey.SetValue("Top", Me.Top)
        regkey.SetValue("Left", Me.Left)
        regkey.SetValue("Width", Me.Width)
        regkey.SetValue("Height", Me.Height)
        regkey.SetValue("Spalte0w", intSpalten(0))
        regkey.SetValue("Spalte1w", intSpalten(1))
        regkey.SetValue("Spalte2w", intSpalten(2))
        regkey.SetValue("Spalte3w", intSpalten(3))
        regkey.SetValue("Spalte4w", intSpalten(4))
        regkey.SetValue("Spalte5w", intSpalten(5))
        regkey.SetValue("Spalte6w", intSpalten(6))
        regkey.SetValue("Spalte7w", intSpalten(7))
        regkey.SetValue("Spalte8w", intSpalten(8))
        regkey.SetValue("Spalte9w", intSpalten(9))
        regkey.SetValue("Spalte10w", intSpalten(10))
        regkey.SetValue("Spalte11w", intSpalten(11))
        regkey.SetValue("Spalte12w", intSpalten(12))
        regkey.SetValue("Spalte13w", intSpalten(13))
        regkey.SetValue("Spalte14w", intSpalten(14))
        regkey.SetValue("Spalte15w", intSpalten(15))
        regkey.Close()

    End Sub

    ''' <summary>
    ''' Re-queries mPendenzArten with the current search text and rebinds the grid. The first call
    ''' also places and wires the grid. Later calls first copy the current widths into intSpalten,
    ''' so user resizing survives the new binding.
    ''' </summary>
    Private Sub PopulateDataGridPendenzArten()
        Cursor.Current = Cursors.AppStarting

        'Grid formatieren
        If Not bolFormatDataGrid Then
            TabPage1.Select()
            TabPage1.Controls.Add(DataGridPendenzArten)
            ' The grid fills the tab page with a margin equal to lblArt's position and starts 30
            ' pixels below lblArt. Example: a 1200-wide tab with lblArt at X 12 gives a 1176-wide
            ' grid. GitterFormatieren and the form's Resize handler repeat this formula, so all
            ' three must change together.
            DataGridPendenzArten.Width = TabPage1.Width - 2 * lblArt.Location.X
            DataGridPendenzArten.Height = TabPage1.Height - 2 * lblArt.Location.Y - 30
            DataGridPendenzArten.Location = New System.Drawing.Point(lblArt.Location.X, lblArt.Location.Y + 30)
            UltraGridFormatieren(DataGridPendenzArten, True)
            ' Handlers are attached in this one-time branch only. Attaching them on every re-query
            ' would run each handler several times per event.
            AddHandler DataGridPendenzArten.DoubleClick, AddressOf DataGridPendenzArten_DoubleClick
            AddHandler DataGridPendenzArten.AfterSelectChange, AddressOf DataGridPendenzArten_AfterSelectChange
            AddHandler DataGridPendenzArten.AfterSortChange, AddressOf DataGridPendenzArten_AfterSortChange
            DataGridPendenzArten.Show()
            ' On the first call intSortExpression is still 0, so the grid starts with column 1,
            ' the name, marked descending. An index above 10 is reset the same way.
            If intSortExpression = 0 Or intSortExpression > 10 Then
                intSortExpression = 1
                strSortDirection = "2"
            End If
            bolFormatDataGrid = True
        Else
            ' Widths are taken before rebinding, so FormatDataGridPendenzArten reapplies the
            ' user's current widths rather than the startup values.
            For i As Integer = 0 To 15
                intSpalten(i) = DataGridPendenzArten.DisplayLayout.Bands(0).Columns(i).Width
            Next i
        End If

        ' If fncText returns a different string, this assignment can raise
        ' txtSucheArt_ValueChanged, which calls this method again.
        txtSucheArt.Text = fncText(txtSucheArt.Text)
        If myDatabase = "MSSQL" Then
            Dim objConnection As SqlClient.SqlConnection
            Dim objDataAdapter As SqlClient.SqlDataAdapter
            objConnection = New SqlClient.SqlConnection()
            objConnection.ConnectionString = myConnectionString
            objConnection.Open()
            SqlString = SqlStringPendenzArten()
            objDataAdapter = New SqlClient.SqlDataAdapter()
            ' The adapter from CreateSqlDataAdapter has MissingSchemaAction.AddWithKey, so Fill
            ' also takes key information into objTable. Its select text is replaced by the search
            ' query on the next line.
            objDataAdapter = CreateSqlDataAdapter(objConnection)
            objDataAdapter.SelectCommand.CommandText = SqlString
            ' @Suche is added even when the query has no WHERE clause. SQL Server accepts an
            ' unused parameter, so an empty search lists every row.
            objDataAdapter.SelectCommand.Parameters.AddWithValue("@Suche", txtSucheArt.Text)
            Dim objDataReader As SqlClient.SqlDataReader = objDataAdapter.SelectCommand.ExecuteReader()
            ' Fill opens a closed connection itself and closes it again, so the query below still
            ' runs after this Close.
            objDataAdapter.SelectCommand.Connection.Close()
            Dim objTable As DataTable = New DataTable
            objTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' The grid is bound after Fill (Mono's grid takes no columns that Fill adds to a bound
            ' table); its band columns come from the table schema that Fill creates.
            Dim intDatensatz As Integer = objDataAdapter.Fill(objTable)
            DataGridPendenzArten.DataSource = objTable
            ' Fill's row count selects the status text: 0 gives the "none found" message, 1 the
            ' singular, and more than 1 the plural with the number.
            If intDatensatz = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intDatensatz > 1 Then
                ToolStripStatusLabel2.Text = intDatensatz & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intDatensatz & " Eintrag gefunden"
            End If
            objConnection.Close()
            ' Formatting follows binding because captions and widths go onto the band columns that
            ' binding has just created.
            FormatDataGridPendenzArten()
        ElseIf myDatabase = "Pervasive" Then
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds an adapter with select, insert, update and delete commands whose parameters map to
    ''' table columns. The update and delete key parameters use the original row values. This form
    ''' uses only its SelectCommand, whose text PopulateDataGridPendenzArten replaces. No Update
    ''' call is made here.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlClient.SqlConnection) As SqlClient.SqlDataAdapter
        'Build SqlDataAdapter with a SqlConnection

        Dim result As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter()
        ' AddWithKey makes Fill add the primary key to the table schema as well as the columns.
        result.MissingSchemaAction = MissingSchemaAction.AddWithKey
        result.SelectCommand = New SqlClient.SqlCommand( _
           "SELECT PendenzArtenId FROM mPendenzArten", connection)
        result.InsertCommand = New SqlClient.SqlCommand( _
           "INSERT INTO mPendenzArten (PendenzArtenId, Art) VALUES (@PendenzArtenId, @Art)", connection)
        result.UpdateCommand = New SqlClient.SqlCommand( _
          "UPDATE mPendenzArten SET PendenzArtenId = @PendenzArtenId, Art = @Art WHERE ID = @oldPendenzArtenId", connection)
        result.DeleteCommand = New SqlClient.SqlCommand( _
            "DELETE FROM mPendenzArten WHERE PendenzArtenId = @PendenzArtenId", connection)
        result.InsertCommand.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId")
        result.InsertCommand.Parameters.Add("@Art", SqlDbType.VarChar, 30, "Art")
        result.UpdateCommand.Parameters.Add("@PendenzArtenId", _
          SqlDbType.Int, 0, "PendenzArtenId")
        result.UpdateCommand.Parameters.Add("@Art", _
            SqlDbType.VarChar, 30, "Art")
        ' The Original row version makes the WHERE value the key the row had when loaded, even if
        ' PendenzArtenId has since changed in the DataTable.
        result.UpdateCommand.Parameters.Add("@oldPendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId").SourceVersion = DataRowVersion.Original
        result.DeleteCommand.Parameters.Add("@PendenzArtenId", SqlDbType.Int, 0, "PendenzArtenId").SourceVersion = DataRowVersion.Original

        Return result
    End Function

    ''' <summary>
    ''' The column order here is relied on elsewhere. FormatDataGridPendenzArten addresses columns 0
    ''' to 15 by position, intSpalten stores widths in that order, and the navigation handlers read
    ''' ordinal 0 as the ID and ordinal 1 as the name.
    ''' </summary>
    Private Function SqlStringPendenzArten() As String
        ' Returns string containing SQL SELECT statement

        SqlString = "SELECT PendenzArtenId, Art, DatumEingang, DatumErfassung, DatumErledigt, Prioritaet, Monat1, Monat2, Wiederholung, FallNr, Jahr, AusblendenNachTage, TageVorherAnzeigen, ProzentErledigt, FristIntern, Dauer " & _
                  " FROM mPendenzArten"
        ' Whitespace-only search text counts as empty and lists every row. Otherwise the parameter
        ' gives a prefix match: "Ab" finds every name starting with "Ab". There is no ORDER BY, so
        ' the navigation handlers walk rows in the order the server returns them.
        If txtSucheArt.Text.Trim.Length > 0 Then
            SqlString &= " Where Art like @Suche + '%'"
        End If

        Return SqlString

    End Function
    ''' <summary>
    ''' Applies captions, alignments and the stored widths to the sixteen grid columns, then
    ''' restores the sort indicator from intSortExpression and strSortDirection.
    ''' </summary>
    Private Sub FormatDataGridPendenzArten()
        'Grid formatieren
        Dim bolChangeAlt As Boolean
        ' The caller's bolChange is saved and cleared, so field events raised while the layout
        ' changes do not start edit mode. The value is restored at the end rather than simply set
        ' to True.
        bolChangeAlt = bolChange
        bolChange = False
        With DataGridPendenzArten
            ' Captions and widths are applied only when the query returned rows. An empty result
            ' keeps the grid's default headers.
            If DataGridPendenzArten.Rows.Count > 0 Then
                .DisplayLayout.Bands(0).Columns(0).Header.Caption = "ID"                                ' PendenzArtenId
                .DisplayLayout.Bands(0).Columns(0).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(0).Width = intSpalten(0)
                ' The width is still set before hiding, so intSpalten(0) round-trips through the
                ' registry unchanged.
                .DisplayLayout.Bands(0).Columns(0).Hidden = True                                        ' PendenzArtenId
                .DisplayLayout.Bands(0).Columns(1).Header.Caption = "Pendenz-Art"                       ' Art
                .DisplayLayout.Bands(0).Columns(1).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                .DisplayLayout.Bands(0).Columns(1).Width = intSpalten(1)
                .DisplayLayout.Bands(0).Columns(2).Header.Caption = "Eingang Unterlagen kompl."         ' Flag DatumEingang
                .DisplayLayout.Bands(0).Columns(2).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(2).Width = intSpalten(2)
                .DisplayLayout.Bands(0).Columns(3).Header.Caption = "Erfassung abgeschlossen"           ' Flag DatumErfassung
                .DisplayLayout.Bands(0).Columns(3).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(3).Width = intSpalten(3)
                .DisplayLayout.Bands(0).Columns(4).Header.Caption = "Pendenz erledigt"                  ' Flag DatumErledigt
                .DisplayLayout.Bands(0).Columns(4).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(4).Width = intSpalten(4)
                .DisplayLayout.Bands(0).Columns(5).Header.Caption = "Prioritaet"                        ' Flag Prioritaet
                .DisplayLayout.Bands(0).Columns(5).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(5).Width = intSpalten(5)
                .DisplayLayout.Bands(0).Columns(6).Header.Caption = "Eingang Unterlagen bis"           ' Monat1
                .DisplayLayout.Bands(0).Columns(6).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(6).Width = intSpalten(6)
                .DisplayLayout.Bands(0).Columns(7).Header.Caption = "Erfasst bis"                       ' Monat2
                .DisplayLayout.Bands(0).Columns(7).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(7).Width = intSpalten(7)
                .DisplayLayout.Bands(0).Columns(8).Header.Caption = "Wiederholung"                      ' Flag Wiederholung
                .DisplayLayout.Bands(0).Columns(8).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(8).Width = intSpalten(8)
                .DisplayLayout.Bands(0).Columns(9).Header.Caption = "Fall-Nr."                          ' Flag FallNr 
                .DisplayLayout.Bands(0).Columns(9).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(9).Width = intSpalten(9)
                .DisplayLayout.Bands(0).Columns(10).Header.Caption = "Jahr"                             ' Flag Jahr
                .DisplayLayout.Bands(0).Columns(10).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(10).Width = intSpalten(10)
                .DisplayLayout.Bands(0).Columns(11).Header.Caption = "Ausblenden nach"                  ' Flag AusblendenNachTage
                .DisplayLayout.Bands(0).Columns(11).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(11).Width = intSpalten(11)
                .DisplayLayout.Bands(0).Columns(12).Header.Caption = "Einblenden vor"                   ' Flag TageVorherAnzeigen 
                .DisplayLayout.Bands(0).Columns(12).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(12).Width = intSpalten(12)
                .DisplayLayout.Bands(0).Columns(13).Header.Caption = "Stand"                        ' Flag ProzentErledigt 
                .DisplayLayout.Bands(0).Columns(13).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(13).Width = intSpalten(13)
                .DisplayLayout.Bands(0).Columns(14).Header.Caption = "Frist intern"                         ' Flag FristIntern
                .DisplayLayout.Bands(0).Columns(14).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(14).Width = intSpalten(14)
                .DisplayLayout.Bands(0).Columns(15).Header.Caption = "Dauer"                             ' Flag Dauer
                .DisplayLayout.Bands(0).Columns(15).Header.Appearance.TextHAlign = Infragistics.Win.HAlign.Center
                .DisplayLayout.Bands(0).Columns(15).Width = intSpalten(15)
            End If
        End With

        ' A negative index is clamped to 0, the ID column, before it selects a column.
        If intSortExpression < 0 Then intSortExpression = 0
        ' Example: after the first load, intSortExpression 1 and strSortDirection "2" mark the
        ' name column descending.
        If strSortDirection = "1" Then
            DataGridPendenzArten.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending
        Else
            DataGridPendenzArten.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending
        End If

        bolChange = bolChangeAlt
    End Sub

    ''' <summary>
    ''' Guards leaving the detail page while a change is pending, which the caption "Speichern" on
    ''' btnNeu1 signals. It returns True when the caller must stay, after a failed save or Cancel,
    ''' and then shows TabPage2 again. Otherwise it returns False, the value set first.
    ''' </summary>
    Private Function FunkStop() As Boolean

        FunkStop = False
        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen der Pendenzart speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    If Not DatenSpeichern() Then
                        FunkStop = True
                        TabControl1.SelectedTab = TabPage2
                        Exit Function
                    Else
                        strMode = ""
                        Seite1Sperren()
                    End If
                ' No keeps the edited values in the fields and only returns the page to viewing
                ' mode. They are neither written nor reloaded.
                Case MsgBoxResult.No
                    Seite1Sperren()
                    strMode = ""
                    Exit Function
                Case MsgBoxResult.Cancel
                    FunkStop = True
                    TabControl1.SelectedTab = TabPage2
                    Exit Function
            End Select
        End If
    End Function
    ''' <summary>
    ''' Saves the detail page as an update ("Edit" with a known ID) or an insert ("Neu", or "Edit"
    ''' without an ID). Returns False when validation, the duplicate name check or the database
    ''' write fails.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        Dim bol As Boolean
        Dim SqlString1 As String
        Dim SqlString As String

        ' The same time stamp is used for the update and the insert.
        Dim UpdatedDate As DateTime = DateTime.Now

        bol = True
        ' Only a non-blank name passes. Otherwise bol becomes False in the Else branch and nothing
        ' is written.
        If DatenUeberpruefung() Then
            Cursor.Current = Cursors.AppStarting

            ' The update path needs both "Edit" mode and a stored ID. "Neu", or "Edit" with ID 0,
            ' goes to the insert branch below.
            If strMode = "Edit" And intPendenzArtenId > 0 Then
                SqlString1 = "SELECT PendenzArtenId, Art from mPendenzArten where Art = @Art"
                ' The record itself is excluded, so saving without renaming reports no conflict.
                SqlString1 &= " AND PendenzArtenId <> " & intPendenzArtenId
                If myDatabase = "MSSQL" Then
                    Dim objConnection As New SqlClient.SqlConnection
                    Dim objCommand As New SqlClient.SqlCommand
                    Dim objCommand1 As New SqlClient.SqlCommand
                    objConnection.ConnectionString = myConnectionString
                    objConnection.Open()
                    objCommand1.Connection = objConnection
                    objCommand1.CommandText = SqlString1
                    objCommand1.Parameters.AddWithValue("@Art", txtPendenzArt.Text.Trim())
                    ' ExecuteScalar returns the first matching ID, or Nothing when no other row
                    ' has this name. Nothing does not compare as greater than 0, so only a row
                    ' with a positive ID blocks the save.
                    If objCommand1.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Pendenzart bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                        objCommand1.Dispose()
                        objConnection.Close()
                        bol = False
                        ' Leaves at once. The fields keep the entered values, so the user can
                        ' rename and save again.
                        Return False
                    End If
                    objCommand1.Dispose()
                    ' Flags are written as the literals '1' or '0'. Name, priority and time stamp
                    ' go in as parameters. The four numbers come from the editors' Text and
                    ' UpdatedBy from gUserId, spliced into the string.
                    SqlString = "UPDATE mPendenzArten Set Art = @Art,"
                    If cbDatumEingang.Checked Then
                        SqlString &= " DatumEingang = '1',"
                    Else
                        SqlString &= " DatumEingang = '0',"
                    End If
                    If cbDatumErfassung.Checked Then
                        SqlString &= " DatumErfassung = '1',"
                    Else
                        SqlString &= " DatumErfassung = '0',"
                    End If
                    If cbDatumErledigt.Checked Then
                        SqlString &= " DatumErledigt = '1',"
                    Else
                        SqlString &= " DatumErledigt = '0',"
                    End If
                    If cbPrioritaet.Checked Then
                        SqlString &= " Prioritaet = '1',"
                    Else
                        SqlString &= " Prioritaet = '0',"
                    End If
                    SqlString &= " PrioritaetDef = @PrioritaetDef,"
                    If cbWiederholung.Checked Then
                        SqlString &= " Wiederholung = '1',"
                    Else
                        SqlString &= " Wiederholung = '0',"
                    End If
                    SqlString &= " WiederholungDef = " & uneMonate.Text & ","
                    SqlString &= " WiederholungAddJahre = " & uneJahre.Text & ","
                    If cbMonat1.Checked Then
                        SqlString &= " Monat1 = '1',"
                    Else
                        SqlString &= " Monat1 = '0',"
                    End If
                    If cbMonat2.Checked Then
                        SqlString &= " Monat2 = '1',"
                    Else
                        SqlString &= " Monat2 = '0',"
                    End If
                    If cbFAllNr.Checked Then
                        SqlString &= " FallNr = '1',"
                    Else
                        SqlString &= " FallNr = '0',"
                    End If
                    If cbJahr.Checked Then
                        SqlString &= " Jahr = '1',"
                    Else
                        SqlString &= " Jahr = '0',"
                    End If
                    If cbAusJahre.Checked Then
                        SqlString &= " AusblendenNachTage = '1',"
                    Else
                        SqlString &= " AusblendenNachTage = '0',"
                    End If
                    SqlString &= " TageAusblenden = " & uneTage.Text & ","
                    If cbTageVorherAnzeigen.Checked Then
                        SqlString &= " TageVorherAnzeigen = '1',"
                    Else
                        SqlString &= " TageVorherAnzeigen = '0',"
                    End If
                    SqlString &= " AnzeigeTageVorher = " & uneAnzeigeTageVorher.Text & ","
                    If cbProzentErledigt.Checked Then
                        SqlString &= " ProzentErledigt = '1',"
                    Else
                        SqlString &= " ProzentErledigt = '0',"
                    End If
                    If cbFristIntern.Checked Then
                        SqlString &= " FristIntern = '1',"
                    Else
                        SqlString &= " FristIntern = '0',"
                    End If
                    If cbDauer.Checked Then
                        SqlString &= " Dauer = '1',"
                    Else
                        SqlString &= " Dauer = '0',"
                    End If
                    SqlString &= " UpdatedBy = " & gUserId & ","
                    SqlString &= " UpdatedDate = @UpdatedDate,"
                    ' Every update sets Status back to '0', as the insert does.
                    SqlString &= " Status = '0'"
                    ' The row is found by the ID read in DatenLesen, not by name, so a renamed
                    ' record updates the same row.
                    SqlString &= " Where PendenzArtenId= " & intPendenzArtenId
                    Try
                        objCommand.Connection = objConnection
                        objCommand.CommandText = SqlString
                        objCommand.Parameters.AddWithValue("@Art", fncText(txtPendenzArt.Text.Trim))
                        objCommand.Parameters.AddWithValue("@PrioritaetDef", cmbPrioritaet.Text)
                        objCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = UpdatedDate
                        objCommand.ExecuteNonQuery()
                        objCommand.Dispose()
                    Catch objException As Exception
                        MsgBox("Fehler beim Speichern in mPendenzArten: " & objException.Message, MsgBoxStyle.Critical, "SIEMI")
                        bol = False
                        objConnection.Close()
                        objConnection.Dispose()
                        Cursor.Current = Cursors.Default
                        ' Exit Function returns False because the function's result has not yet
                        ' been assigned. The cursor is reset here because the final lines are
                        ' skipped.
                        Exit Function
                    End Try
                    objConnection.Close()
                    objConnection.Dispose()
                    ' After a successful update the page returns to viewing mode.
                    Seite1Sperren()
                    strMode = ""
                End If
            ElseIf strMode = "Neu" Or strMode = "Edit" Then
                ' Any existing row with the same name blocks the insert.
                SqlString1 = "SELECT PendenzArtenId from mPendenzArten where Art = @Art"
                If myDatabase = "MSSQL" Then
                    Dim objConnection As New SqlClient.SqlConnection
                    Dim objCommand As New SqlClient.SqlCommand
                    Dim objCommand1 As New SqlClient.SqlCommand
                    objConnection.ConnectionString = myConnectionString
                    objConnection.Open()
                    objCommand1.Connection = objConnection
                    objCommand1.CommandText = SqlString1
                    objCommand1.Parameters.AddWithValue("@Art", txtPendenzArt.Text.Trim())
                    If objCommand1.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Pendenzart bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                        objCommand1.Dispose()
                        objConnection.Close()
                        bol = False
                        Return False
                    End If
                    ' The 23 columns listed here pair with the 23 parameters added below, so both
                    ' lists must change together. PendenzArtenId is not supplied, which is why it
                    ' is looked up by name after the insert.
                    SqlString = "Insert Into mPendenzArten (Art, DatumEingang, DatumErfassung, DatumErledigt, Prioritaet, PrioritaetDef, Wiederholung, WiederholungDef, WiederholungAddJahre, Monat1, Monat2, FallNr, Jahr, AusblendenNachTage, TageAusblenden, TageVorherAnzeigen , AnzeigeTageVorher, ProzentErledigt, FristIntern, Dauer, UpdatedBy, UpdatedDate, Status)"
                    SqlString &= " Values (@Art,@DatumEingang, @DatumErfassung, @DatumErledigt, @Prioritaet, @PrioritaetDef, @Wiederholung, @WiederholungDef, @WiederholungAddJahre, @Monat1, @Monat2, @FAllNr, @Jahr, @AusblendenNachTage, @TageAusblenden, @TageVorherAnzeigen, @AnzeigeTageVorher, @ProzentErledigt, @FristIntern, @Dauer, @UpdatedBy, @UpdatedDate, @Status) "
                    Try
                        objCommand.Connection = objConnection
                        objCommand.CommandText = SqlString
                        objCommand.Parameters.Add("@Art", SqlDbType.VarChar, 30, "Art").Value = fncText(txtPendenzArt.Text)
                        ' Bit parameters take the Checked Boolean directly, unlike the '1'/'0'
                        ' literals in the update.
                        objCommand.Parameters.Add("@DatumEingang", SqlDbType.Bit, 1, "DatumEingang").Value = cbDatumEingang.Checked
                        objCommand.Parameters.Add("@DatumErfassung", SqlDbType.Bit, 1, "DatumErfassung").Value = cbDatumErfassung.Checked
                        objCommand.Parameters.Add("@DatumErledigt", SqlDbType.Bit, 1, "DatumErledigt").Value = cbDatumErledigt.Checked
                        objCommand.Parameters.Add("@Prioritaet", SqlDbType.Bit, 1, "Prioritaet").Value = cbPrioritaet.Checked
                        ' The 3-character size fits the longest entries PopulatePrioritaet offers,
                        ' "001" to "999".
                        objCommand.Parameters.Add("@PrioritaetDef", SqlDbType.VarChar, 3, "PrioritaetDef").Value = cmbPrioritaet.Text
                        objCommand.Parameters.Add("@Wiederholung", SqlDbType.Bit, 1, "Wiederholung").Value = cbWiederholung.Checked
                        ' Numeric editors supply their Value here, not their Text as in the
                        ' update.
                        objCommand.Parameters.Add("@WiederholungDef", SqlDbType.Int, 8, "WiederholungDef").Value = uneMonate.Value
                        objCommand.Parameters.Add("@WiederholungAddJahre", SqlDbType.Int, 8, "WiederholungAddJahre").Value = uneJahre.Value
                        objCommand.Parameters.Add("@Monat1", SqlDbType.Bit, 1, "Monat1").Value = cbMonat1.Checked
                        objCommand.Parameters.Add("@Monat2", SqlDbType.Bit, 1, "Monat2").Value = cbMonat2.Checked
                        objCommand.Parameters.Add("@FallNr", SqlDbType.Bit, 1, "FallNr").Value = cbFAllNr.Checked
                        objCommand.Parameters.Add("@Jahr", SqlDbType.Bit, 1, "Jahr").Value = cbJahr.Checked
                        objCommand.Parameters.Add("@AusblendenNachTage", SqlDbType.Bit, 1, "AusblendenNachTage").Value = cbAusJahre.Checked
                        objCommand.Parameters.Add("@TageAusblenden", SqlDbType.Int, 8, "TageAusblenden").Value = uneTage.Value
                        objCommand.Parameters.Add("@TageVorherAnzeigen", SqlDbType.Bit, 1, "TageVorherAnzeigen").Value = cbTageVorherAnzeigen.Checked
                        objCommand.Parameters.Add("@AnzeigeTageVorher", SqlDbType.Int, 8, "AnzeigeTageVorher").Value = uneAnzeigeTageVorher.Value
                        objCommand.Parameters.Add("@ProzentErledigt", SqlDbType.Bit, 1, "ProzentErledigt").Value = cbProzentErledigt.Checked
                        objCommand.Parameters.Add("@FristIntern", SqlDbType.Bit, 1, "FristIntern").Value = cbFristIntern.Checked
                        objCommand.Parameters.Add("@Dauer", SqlDbType.Bit, 1, "Dauer").Value = cbDauer.Checked
                        objCommand.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        objCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = UpdatedDate
                        ' The string "0" is converted to the Int type when the command runs.
                        objCommand.Parameters.Add("@Status", SqlDbType.Int, 8, "Status").Value = "0"
                        objCommand.ExecuteNonQuery()
                        ' If the form was opened with ShowDialog, setting DialogResult closes it
                        ' after the insert. A form shown without ShowDialog stays open.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Catch objException As Exception
                        MsgBox("Fehler beim Speichern in mPendenzArten: " & objException.Message, MsgBoxStyle.Critical, "SIEMI")
                        bol = False
                    End Try
                    objCommand.Dispose()
                    objConnection.Close()
                    objConnection.Dispose()
                    If bol Then
                        ' The new ID is read back by name. A later field change then sets "Edit"
                        ' with a known ID and takes the update branch instead of inserting a
                        ' second row.
                        intPendenzArtenId = PendenzArtenIdLesen(txtPendenzArt.Text)
                        Seite1Sperren()
                    End If
                End If
            End If
            ' The title shows the entered name, also after an insert that raised an error.
            Me.Text = "Pendenzart bearbeiten - " & txtPendenzArt.Text
        Else
            bol = False
        End If
        Cursor.Current = Cursors.Default
        DatenSpeichern = bol
    End Function
    ''' <summary>
    ''' The only rule checked is a non-blank name. The message is shown here, so callers act only on
    ''' the result.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        DatenUeberpruefung = True
        If txtPendenzArt.Text.Trim.Length = 0 Then
            MsgBox("Bitte Pendenzart erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
            DatenUeberpruefung = False
        End If
    End Function

    ''' <summary>
    ''' Clears every detail field and the ID. bolChange is off meanwhile so the clearing is not
    ''' taken as a user edit, and it is True on return whatever it was before.
    ''' </summary>
    Private Sub FelderNeu()
        bolChange = False
        intPendenzArtenId = 0
        txtPendenzArt.Text = ""
        cbDatumEingang.Checked = False
        cbDatumErfassung.Checked = False
        cbDatumErledigt.Checked = False
        cbPrioritaet.Checked = False
        ' -1 leaves no priority selected, so cmbPrioritaet.Text is empty and a save writes an
        ' empty PrioritaetDef.
        cmbPrioritaet.SelectedIndex = -1
        cbMonat1.Checked = False
        cbMonat2.Checked = False
        cbWiederholung.Checked = False
        uneJahre.Value = 0
        uneMonate.Value = 0
        cbFAllNr.Checked = False
        cbJahr.Checked = False
        cbAusJahre.Checked = False
        uneTage.Value = 0
        cbTageVorherAnzeigen.Checked = False
        uneAnzeigeTageVorher.Value = 0
        cbProzentErledigt.Checked = False
        cbFristIntern.Checked = False
        cbDauer.Checked = False
        bolChange = True
        Me.Text = "Pendenzart bearbeiten"
    End Sub
    ''' <summary>
    ''' Called by every field change event. It acts only in viewing mode with bolChange on, so "Neu"
    ''' mode and code-driven fills leave the state alone. A shown record turns into "Edit", and
    ''' navigation and delete stay locked until the user saves or cancels.
    ''' </summary>
    Private Sub Seite1Geaendert()
        If strMode = "" And bolChange Then
            strMode = "Edit"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Returns the detail page to viewing mode: captions "Neu" and "Schliessen", navigation and
    ''' delete enabled, strMode empty.
    ''' </summary>
    Private Sub Seite1Sperren()
        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        btnDelete1.Enabled = True
        btnPrev1.Enabled = True
        btnNext1.Enabled = True
        btnFirst1.Enabled = True
        btnLast1.Enabled = True
        strMode = ""
    End Sub

    ''' <summary>
    ''' Runs only when a tab is clicked. Setting SelectedTab in code does not raise it, so handlers
    ''' that switch tabs in code load their data themselves.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Dim strPendenzart As String
        Dim i As Integer
        Dim intZeile As Integer = 0
        Try
            If TabControl1.SelectedIndex = 0 Then
                ' Index 0 is the list page. FunkStop may keep the user on the detail page.
                ' Otherwise the grid is re-queried so saved changes appear.
                If FunkStop() Then
                    TabControl1.SelectedTab = TabPage2
                    Exit Sub
                Else
                    Cursor.Current = Cursors.AppStarting
                    ' Escape and Enter are rebound per page. On the list page Enter opens the
                    ' selected row through btnOK and Escape closes the form.
                    Me.CancelButton = btnClose
                    Me.AcceptButton = btnOK
                    PopulateDataGridPendenzArten()
                    i = Me.DataGridPendenzArten.BindingContext(DataGridPendenzArten.DataSource, DataGridPendenzArten.DataMember).Count
                    ' Example: intZeilenNr 5 with a filtered grid of 3 rows leaves nothing
                    ' selected.
                    If intZeilenNr < i Then
                        Me.DataGridPendenzArten.Rows(intZeilenNr).Selected = True
                        Me.DataGridPendenzArten.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzArten.Rows(intZeilenNr))
                    End If
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then
                Cursor.Current = Cursors.AppStarting
                ' On the detail page Escape triggers btnClose1 (close or cancel) and Enter
                ' triggers btnNeu1 (new or save).
                Me.CancelButton = btnClose1
                Me.AcceptButton = btnNeu1
                FelderNeu()
                i = Me.DataGridPendenzArten.BindingContext(DataGridPendenzArten.DataSource, DataGridPendenzArten.DataMember).Count
                ' Without a selected row intZeile stays 0, so the first grid row is opened.
                If DataGridPendenzArten.Selected.Rows.Count > 0 Then
                    If Not IsNothing(DataGridPendenzArten.ActiveRow) Then intZeile = DataGridPendenzArten.ActiveRow.Index
                End If
                If intZeile >= 0 And intZeile < i Then
                    ' Column 1 holds the name. The record is read by name, not by ID.
                    strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
                    DatenLesen(strPendenzart)
                    intZeilenNr = intZeile
                ElseIf i > 0 Then
                    strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
                    DatenLesen(strPendenzart)
                    intZeilenNr = 0
                Else
                    ' An empty grid leaves the fields as FelderNeu cleared them.
                    strPendenzart = ""
                    intZeilenNr = 0
                End If
                ToolStripStatusLabel2.Text = ""
                ' The record is loaded in viewing mode, so the buttons are reset explicitly.
                Seite1Sperren()
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Loads the record with exactly this name into the detail fields. A blank name returns at once
    ''' and leaves the fields unchanged. No matching row leaves the fields cleared with ID 0. If
    ''' several rows share the name, the last one read wins.
    ''' </summary>
    Public Sub DatenLesen(ByVal strSuche As String)
        Dim SqlString As String
        If strSuche.Trim.Length = 0 Then Exit Sub
        FelderNeu()
        ' FelderNeu turns bolChange back on, so it is cleared again before the fields are filled.
        ' Otherwise each assignment would switch the page into edit mode.
        bolChange = False
        ' This select has 21 columns in a different order from the list query. The reader ordinals
        ' 0 to 20 below follow this order, not the grid's.
        SqlString = "SELECT PendenzArtenId, Art, DatumEingang, DatumErfassung, DatumErledigt, Prioritaet, PrioritaetDef, Wiederholung, WiederholungDef, WiederholungAddJahre, Monat1, Monat2, FAllNr, Jahr, AusblendenNachTage, TageAusblenden, TageVorherAnzeigen, AnzeigeTageVorher, ProzentErledigt, FristIntern, Dauer from mPendenzArten"
        SqlString &= " Where Art = @Art"
        If myDatabase = "MSSQL" Then
            Dim objConnection As New SqlClient.SqlConnection
            Dim objDataAdapter As New SqlClient.SqlDataAdapter
            objConnection.ConnectionString = myConnectionString
            objConnection.Open()
            Dim objCommand As New SqlClient.SqlCommand
            objCommand.Connection = objConnection
            objCommand.CommandText = SqlString
            objCommand.Parameters.AddWithValue("@Art", strSuche)
            Dim objDataReader As SqlClient.SqlDataReader = objCommand.ExecuteReader()
            Try
                Do While objDataReader.Read()
                    ' A NULL in any column gives the cleared default: 0 for the ID and numbers, an
                    ' empty string for text, unchecked for flags.
                    If objDataReader.IsDBNull(0) Then
                        intPendenzArtenId = 0
                    Else
                        intPendenzArtenId = objDataReader.GetInt32(0)
                    End If
                    If objDataReader.IsDBNull(1) Then
                        txtPendenzArt.Text = ""
                    Else
                        txtPendenzArt.Text = objDataReader.GetString(1)
                    End If
                    If objDataReader.IsDBNull(2) Then
                        cbDatumEingang.Checked = False
                    Else
                        If objDataReader.GetBoolean(2) = "1" Then
                            cbDatumEingang.Checked = True
                        Else
                            cbDatumEingang.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(3) Then
                        cbDatumErfassung.Checked = False
                    Else
                        If objDataReader.GetBoolean(3) = "1" Then
                            cbDatumErfassung.Checked = True
                        Else
                            cbDatumErfassung.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(4) Then
                        cbDatumErledigt.Checked = False
                    Else
                        If objDataReader.GetBoolean(4) = "1" Then
                            cbDatumErledigt.Checked = True
                        Else
                            cbDatumErledigt.Checked = False
                        End If
                    End If

                    If objDataReader.IsDBNull(5) Then
                        cbPrioritaet.Checked = False
                    Else
                        If objDataReader.GetBoolean(5) = "1" Then
                            cbPrioritaet.Checked = True
                        Else
                            cbPrioritaet.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(6) Then
                        cmbPrioritaet.Text = ""
                    Else
                        cmbPrioritaet.Text = objDataReader.GetString(6)
                    End If
                    If objDataReader.IsDBNull(7) Then
                        cbWiederholung.Checked = False
                    Else
                        If objDataReader.GetBoolean(7) = "1" Then
                            cbWiederholung.Checked = True
                        Else
                            cbWiederholung.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(8) Then
                        uneMonate.Value = 0
                    Else
                        ' GetValue hands the stored number over as an object, which the editor
                        ' takes as its Value.
                        uneMonate.Value = objDataReader.GetValue(8)
                    End If
                    If objDataReader.IsDBNull(9) Then
                        uneJahre.Value = 0
                    Else
                        uneJahre.Value = objDataReader.GetValue(9)
                    End If
                    If objDataReader.IsDBNull(10) Then
                        cbMonat1.Checked = False
                    Else
                        If objDataReader.GetBoolean(10) = "1" Then
                            cbMonat1.Checked = True
                        Else
                            cbMonat1.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(11) Then
                        cbMonat2.Checked = False
                    Else
                        If objDataReader.GetBoolean(11) = "1" Then
                            cbMonat2.Checked = True
                        Else
                            cbMonat2.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(12) Then
                        cbFAllNr.Checked = False
                    Else
                        If objDataReader.GetBoolean(12) = "1" Then
                            cbFAllNr.Checked = True
                        Else
                            cbFAllNr.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(13) Then
                        cbJahr.Checked = False
                    Else
                        If objDataReader.GetBoolean(13) = "1" Then
                            cbJahr.Checked = True
                        Else
                            cbJahr.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(14) Then
                        cbAusJahre.Checked = False
                    Else
                        If objDataReader.GetBoolean(14) = "1" Then
                            cbAusJahre.Checked = True
                        Else
                            cbAusJahre.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(15) Then
                        uneTage.Value = 0
                    Else
                        uneTage.Value = objDataReader.GetValue(15)
                    End If
                    If objDataReader.IsDBNull(16) Then
                        cbTageVorherAnzeigen.Checked = False
                    Else
                        If objDataReader.GetBoolean(16) = "1" Then
                            cbTageVorherAnzeigen.Checked = True
                        Else
                            cbTageVorherAnzeigen.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(17) Then
                        uneAnzeigeTageVorher.Value = 0
                    Else
                        uneAnzeigeTageVorher.Value = objDataReader.GetValue(17)
                    End If
                    If objDataReader.IsDBNull(18) Then
                        cbProzentErledigt.Checked = False
                    Else
                        If objDataReader.GetBoolean(18) = "1" Then
                            cbProzentErledigt.Checked = True
                        Else
                            cbProzentErledigt.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(19) Then
                        cbFristIntern.Checked = False
                    Else
                        If objDataReader.GetBoolean(19) = "1" Then
                            cbFristIntern.Checked = True
                        Else
                            cbFristIntern.Checked = False
                        End If
                    End If
                    If objDataReader.IsDBNull(20) Then
                        cbDauer.Checked = False
                    Else
                        If objDataReader.GetBoolean(20) = "1" Then
                            cbDauer.Checked = True
                        Else
                            cbDauer.Checked = False
                        End If
                    End If
                Loop
                objDataReader.Close()
                'Sichern des aktuellen Names für einen späteren "Undo-Vorgang"
                strPendenzArtenNameAlt = fncText(txtPendenzArt.Text.Trim)
            Catch objException As Exception
                MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            objConnection.Close()
            objConnection.Dispose()
        End If
        ' From here on, user edits count as changes again. The title shows the loaded name, or
        ' only the prefix when nothing matched.
        bolChange = True
        Me.Text = "Pendenzart bearbeiten - " & txtPendenzArt.Text
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing runs FunkStop and stores the window bounds and widths.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Opens the grid's active row, or row 0 without a selection, on the detail page. SelectedTab
    ''' changes in code, so TabControl1_Click does not run and the record is loaded here. An empty
    ''' grid still switches pages with the current fields.
    ''' </summary>
    Private Sub DataGridPendenzArten_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strPendenzart As String
        Dim intZeile As Integer = 0
        Dim i As Integer = 0
        i = Me.DataGridPendenzArten.BindingContext(DataGridPendenzArten.DataSource, DataGridPendenzArten.DataMember).Count
        If DataGridPendenzArten.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridPendenzArten.ActiveRow) Then intZeile = DataGridPendenzArten.ActiveRow.Index
        End If
        If intZeile >= 0 And intZeile < i Then
            strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
            DatenLesen(strPendenzart)
            intZeilenNr = intZeile
        End If
        TabControl1.SelectedTab = TabPage2
        ToolStripStatusLabel2.Text = ""
    End Sub
    ''' <summary>
    ''' Keeps the detail page in step with the grid selection by loading the active row's record.
    ''' Seite1Sperren then leaves the page in viewing mode, whatever strMode was before.
    ''' </summary>
    Private Sub DataGridPendenzArten_AfterSelectChange(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strPendenzart As String
        Dim intZeile As Integer = 0
        Dim i As Integer = 0
        i = Me.DataGridPendenzArten.BindingContext(DataGridPendenzArten.DataSource, DataGridPendenzArten.DataMember).Count
        If DataGridPendenzArten.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridPendenzArten.ActiveRow) Then intZeile = DataGridPendenzArten.ActiveRow.Index
        End If
        If intZeile >= 0 And intZeile < i Then
            strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
            DatenLesen(strPendenzart)
            Seite1Sperren()
        End If
    End Sub
    ''' <summary>
    ''' Records the first sorted column and its direction, so FormatDataGridPendenzArten can restore
    ''' the indicator after a re-query. Example: sorting "Jahr" ascending stores 10 and "1". With no
    ''' sorted column the previous values stay.
    ''' </summary>
    Private Sub DataGridPendenzArten_AfterSortChange(ByVal sender As Object, ByVal e As System.EventArgs)
        If DataGridPendenzArten.DisplayLayout.Bands(0).HasSortedColumns Then
            Dim oCol As Infragistics.Win.UltraWinGrid.SortedColumnsCollection = DataGridPendenzArten.DisplayLayout.Bands(0).SortedColumns
            If oCol.Count > 0 Then
                intSortExpression = oCol(0).Index
                If DataGridPendenzArten.DisplayLayout.Bands(0).Columns(intSortExpression).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending Then
                    strSortDirection = "1"
                Else
                    strSortDirection = "2"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the current list query and loads the first row's name. An empty result loads nothing.
    ''' The four navigation handlers use SqlClient whatever myDatabase holds.
    ''' </summary>
    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
        Dim strPendenzart As String
        Dim SqlString As String

        Cursor.Current = Cursors.AppStarting
        Dim objConnection As New SqlClient.SqlConnection
        Dim objCommand As New SqlClient.SqlCommand
        SqlString = SqlStringPendenzArten()
        objConnection.ConnectionString = myConnectionString
        objConnection.Open()

        Try
            objCommand.Connection = objConnection
            objCommand.CommandText = SqlString
            objCommand.Parameters.AddWithValue("@Suche", txtSucheArt.Text)
            Dim objDataReader As SqlClient.SqlDataReader = objCommand.ExecuteReader()
            Dim eof As Boolean = False
            strPendenzart = ""
            ' The body runs at most once. It takes column 1 of the first row, and eof then means a
            ' row was found.
            Do While Not eof And objDataReader.Read()
                strPendenzart = objDataReader.GetString(1)
                eof = True
                Exit Do
            Loop
            objDataReader.Close()
            If eof Then
                DatenLesen(strPendenzart)
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        objConnection.Close()
        objConnection.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks the list query, remembering the previous name until it meets the current one. Example:
    ''' rows A, B, C with C shown loads B. With the first row shown, strPendenzart still holds the
    ''' current name, so that record is reloaded. A name missing from the result loads nothing.
    ''' </summary>
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click
        Dim SqlString As String
        Dim strPendenzart As String
        Cursor.Current = Cursors.AppStarting
        Dim objConnection As New SqlClient.SqlConnection
        Dim objCommand As New SqlClient.SqlCommand
        SqlString = SqlStringPendenzArten()
        objConnection.ConnectionString = myConnectionString
        objConnection.Open()
        Try
            Dim objDataReader As SqlClient.SqlDataReader
            Dim eof As Boolean = False
            objCommand.Connection = objConnection
            objCommand.CommandText = SqlString
            objCommand.Parameters.AddWithValue("@Suche", txtSucheArt.Text)
            objDataReader = objCommand.ExecuteReader()
            strPendenzart = txtPendenzArt.Text.Trim
            Do While Not eof
                If objDataReader.Read() Then
                    If objDataReader.GetString(1).Trim = txtPendenzArt.Text.Trim Then
                        eof = True
                        Exit Do
                    End If
                    strPendenzart = objDataReader.GetString(1)
                Else
                    Exit Do
                End If
            Loop
            objDataReader.Close()
            If eof Then
                DatenLesen(strPendenzart)
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        objConnection.Close()
        objConnection.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the current name in the list query and loads the row after it. Example: rows A, B, C
    ''' with A shown loads B. With C shown the second Read fails and nothing is loaded, the same as
    ''' when the name is absent.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Dim SqlString As String
        Dim strPendenzart As String
        Cursor.Current = Cursors.AppStarting
        Dim objConnection As New SqlClient.SqlConnection
        Dim objCommand As New SqlClient.SqlCommand
        SqlString = SqlStringPendenzArten()
        objConnection.ConnectionString = myConnectionString
        objConnection.Open()
        Try
            objCommand.Connection = objConnection
            objCommand.CommandText = SqlString
            objCommand.Parameters.AddWithValue("@Suche", txtSucheArt.Text)
            Dim objDataReader As SqlClient.SqlDataReader = objCommand.ExecuteReader()
            Dim eof As Boolean = False
            ' Here the current name passes through fncText before the comparison, while
            ' btnPrev1_Click compares the plain trimmed text.
            strPendenzart = fncText(txtPendenzArt.Text.Trim)
            Do While Not eof
                If objDataReader.Read() Then
                    If objDataReader.GetString(1).Trim = strPendenzart Then
                        If objDataReader.Read() = False Then
                            Exit Do
                        End If
                        strPendenzart = objDataReader.GetString(1)
                        eof = True
                        Exit Do
                    End If
                Else
                    Exit Do
                End If
            Loop
            objDataReader.Close()
            If eof Then
                DatenLesen(strPendenzart)
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        objConnection.Close()
        objConnection.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads the whole result and keeps the name of the last row whose ID is not NULL. When no such
    ''' row exists, strPendenzart stays empty and nothing is loaded.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        Dim SqlString As String
        Dim strPendenzart As String

        Cursor.Current = Cursors.AppStarting
        Dim objConnection As New SqlClient.SqlConnection
        Dim objCommand As New SqlClient.SqlCommand
        SqlString = SqlStringPendenzArten()
        objConnection.ConnectionString = myConnectionString
        objConnection.Open()
        Try
            objCommand.Connection = objConnection
            objCommand.CommandText = SqlString
            objCommand.Parameters.AddWithValue("@Suche", txtSucheArt.Text)
            Dim objDataReader As SqlClient.SqlDataReader = objCommand.ExecuteReader()
            strPendenzart = ""
            Do While objDataReader.Read()
                If Not objDataReader.IsDBNull(0) Then
                    strPendenzart = objDataReader.GetString(1)
                End If
            Loop
            objDataReader.Close()
            If strPendenzart.Trim.Length > 0 Then
                DatenLesen(strPendenzart)
            End If
        Catch objException As Exception
            MsgBox(objException.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        objConnection.Close()
        objConnection.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The caption decides the action. "Abbrechen" drops the pending edit by reloading
    ''' strPendenzArtenNameAlt. When that name is blank, as after "Neu" from an empty page,
    ''' DatenLesen returns at once and the fields keep what was typed.
    ''' </summary>
    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click
        If btnClose1.Text = "Abbrechen" Then
            Seite1Sperren()
            DatenLesen(strPendenzArtenNameAlt)
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' One button both starts and saves a record, told apart by its caption. After a failed save it
    ''' returns with the mode and entered values unchanged. A successful save has already reset the
    ''' buttons inside DatenSpeichern.
    ''' </summary>
    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        If btnNeu1.Text = "Speichern" Then
            If DatenSpeichern() Then
                strMode = ""
            Else
                Exit Sub
            End If
        Else
            ' The name shown before is remembered, so "Abbrechen" can bring that record back.
            strPendenzArtenNameAlt = fncText(txtPendenzArt.Text.Trim)
            intPendenzArtenId = 0
            ' bolChange is off during FelderNeu, so the clearing is not taken as an edit.
            ' Seite1Geaendert would ignore it in "Neu" mode anyway.
            FelderNeu()
            strMode = "Neu"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            txtPendenzArt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes by name after confirmation, unless mPendenzenListe still refers to the ID. First it
    ''' finds the name just before this one in alphabetical order, and loads it after the delete.
    ''' The first name has no predecessor, so the fields are cleared instead.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Dim strPendenzart As String
        Dim intPendenzartId As Integer
        Dim SqlString As String
        Dim eof As Boolean
        Dim strPendenzartNext As String
        Dim boladd As Boolean
        boladd = True
        strPendenzartNext = ""
        ' Called from btnDel_Click, the name comes from the grid's active row. Called from the
        ' detail page, it comes from the text box.
        If strTabWoher = "Seite1" Then
            Dim intZeile As Integer = 0
            Dim i As Integer = Me.DataGridPendenzArten.BindingContext(DataGridPendenzArten.DataSource, DataGridPendenzArten.DataMember).Count
            If DataGridPendenzArten.Selected.Rows.Count > 0 Then
                If Not IsNothing(DataGridPendenzArten.ActiveRow) Then intZeile = DataGridPendenzArten.ActiveRow.Index
            End If
            If intZeile >= 0 And intZeile < i Then
                strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
            ElseIf i > 0 Then
                strPendenzart = DataGridPendenzArten.DisplayLayout.Rows(intZeile).Cells(1).Value
            Else
                strPendenzart = ""
            End If
        Else
            strPendenzart = txtPendenzArt.Text.Trim
        End If
        If strPendenzart.Trim.Length = 0 Then
            MsgBox("Bitte eine Pendenzart wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        ' The ID is looked up by name and used only for the usage check in mPendenzenListe.
        intPendenzartId = PendenzArtenIdLesen(strPendenzart)
        If MsgBox("Wollen Sie die Pendenzart '" & strPendenzart & "' wirklich löschen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
            Cursor.Current = Cursors.AppStarting
            If myDatabase = "MSSQL" Then
                Dim objConnection As New SqlClient.SqlConnection
                Dim objDataAdapter As New SqlClient.SqlDataAdapter
                Dim objCommand1 As New SqlClient.SqlCommand
                Dim objCommand As New SqlClient.SqlCommand
                objConnection.ConnectionString = myConnectionString
                objConnection.Open()
                SqlString = "SELECT Art FROM mPendenzArten "
                ' Sorted by name, unlike the unordered list query the grid and the navigation
                ' handlers use.
                SqlString &= " ORDER BY Art"
                Try
                    objCommand1.Connection = objConnection
                    objCommand1.CommandText = SqlString
                    Dim objDataReader As SqlClient.SqlDataReader = objCommand1.ExecuteReader()
                    eof = False
                    If objDataReader.HasRows = True Then
                        ' Example: names A, B, C and deleting B leaves strPendenzartNext at A.
                        ' Deleting A leaves it empty. An unmatched name ends with the last name.
                        ' The loop ends through Exit Do at the match, since eof is never set
                        ' inside it.
                        Do While Not eof And objDataReader.Read()
                            If Not objDataReader.IsDBNull(0) Then
                                If objDataReader.GetString(0) = strPendenzart Then
                                    Exit Do
                                Else
                                    strPendenzartNext = objDataReader.GetString(0)
                                End If
                            End If
                        Loop
                    Else
                        strPendenzartNext = ""
                    End If
                    objDataReader.Close()
                    objCommand1.Dispose()
                Catch objException As Exception
                    strPendenzartNext = ""
                End Try
                boladd = True
                SqlString = "SELECT PendenzArtenId FROM mPendenzenListe "
                SqlString &= " where PendenzArtenId = " & intPendenzartId
                Try
                    objCommand1.Connection = objConnection
                    objCommand1.CommandText = SqlString
                    ' Any row in mPendenzenListe with this ID blocks the delete. ExecuteScalar
                    ' returns Nothing when there is none, which does not count as greater than 0.
                    If objCommand1.ExecuteScalar > 0 Then
                        MsgBox("Pendenzart wird noch in Pendenzenliste verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                        boladd = False
                    End If
                Catch objException As Exception
                    strPendenzartNext = ""
                End Try
                If boladd Then
                    ' Removes every row with this name.
                    SqlString = "DELETE FROM mPendenzArten Where Art= @Art"
                    Try
                        objCommand.Connection = objConnection
                        objCommand.CommandText = SqlString
                        objCommand.Parameters.AddWithValue("@Art", strPendenzart)
                        objCommand.ExecuteNonQuery()
                        objCommand.Dispose()
                    Catch objException As Exception
                        MsgBox("Fehler beim Löschen der Pendenzart: " & objException.Message, MsgBoxStyle.Exclamation, "SIEMI")
                        objConnection.Close()
                        objConnection.Dispose()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End Try
                    ' The predecessor found above is shown after the delete. Without one, the
                    ' detail page is cleared.
                    If strPendenzartNext.Trim.Length > 0 Then
                        DatenLesen(strPendenzartNext)
                    Else
                        FelderNeu()
                    End If
                End If
                objConnection.Close()
                objConnection.Dispose()
            ElseIf myDatabase = "Pervasive" Then
            End If
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clearing the search text may already re-query through txtSucheArt_ValueChanged. The explicit
    ''' call also covers a search box that was empty already.
    ''' </summary>
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        Me.Text = "Pendenzart bearbeiten"
        txtSucheArt.Text = ""
        PopulateDataGridPendenzArten()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' btnOK is the list page's AcceptButton, so Enter acts like a double-click on the active
        ' row.
        DataGridPendenzArten_DoubleClick(sender, e)
    End Sub

    Private Sub TabControl1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Resize
        GitterFormatieren()
    End Sub
    ''' <summary>
    ''' Uses the same layout formula as the first placement in PopulateDataGridPendenzArten, called
    ''' whenever the tab control resizes.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridPendenzArten.Width = TabPage1.Width - 2 * lblArt.Location.X
        DataGridPendenzArten.Height = TabPage1.Height - 2 * lblArt.Location.Y - 30
        DataGridPendenzArten.Location = New System.Drawing.Point(lblArt.Location.X, lblArt.Location.Y + 30)
    End Sub
    ''' <summary>
    ''' Starts a new record from the list page. The tab is changed in code, so TabControl1_Click
    ''' does not run, and btnNeu1_Click clears the fields itself.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        TabControl1.SelectedTab = TabPage2
        btnNeu1_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Deletes the grid's active row, re-queries, then selects the row above. Example: deleting row
    ''' 4 selects row 3. With row 0 or no active row nothing is selected. The row above is selected
    ''' whether or not the delete went through.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim iz As Integer
        If DataGridPendenzArten.Selected.Rows.Count > 0 Then
            If Not IsNothing(DataGridPendenzArten.ActiveRow) Then iz = DataGridPendenzArten.ActiveRow.Index
        End If
        ' strTabWoher is switched around the call so btnDelete1_Click reads the name from the
        ' grid, then set back at once.
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"
        PopulateDataGridPendenzArten()
        If iz - 1 >= 0 Then
            Me.DataGridPendenzArten.Rows(iz - 1).Selected = True
            Me.DataGridPendenzArten.ActiveRowScrollRegion.ScrollRowIntoView(DataGridPendenzArten.Rows(iz - 1))
        End If

    End Sub

    ''' <summary>
    ''' selectAll is late-bound on the sender, so each control listed here must have that method.
    ''' Selecting the content on entry lets typing replace it.
    ''' </summary>
    Private Sub on_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSucheArt.Enter, txtPendenzArt.Enter, uneJahre.Enter, uneMonate.Enter, cmbPrioritaet.Enter, uneTage.Enter, uneAnzeigeTageVorher.Enter
        sender.selectAll()
    End Sub

    Private Sub txtSucheArt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucheArt.ValueChanged
        ' Every change of the search text re-queries and rebinds the grid. The title then drops
        ' the record name.
        PopulateDataGridPendenzArten()
        Me.Text = "Pendenzart bearbeiten"
    End Sub

    ''' <summary>
    ''' Covers the name, the priority, the four numeric editors and three checkboxes.
    ''' on_checkedchanged below treats the remaining checkboxes the same way.
    ''' </summary>
    Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPrioritaet.SelectionChanged, txtPendenzArt.ValueChanged, cbProzentErledigt.CheckedChanged, uneJahre.ValueChanged, uneMonate.ValueChanged, uneTage.ValueChanged, uneAnzeigeTageVorher.ValueChanged, cbFristIntern.CheckedChanged, cbDauer.CheckedChanged
        Seite1Geaendert()
    End Sub

    Private Sub frmPendenzArten_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' The status bar is split 1:4:1 by form width, the middle label 18 pixels narrower.
        ' Example: a 1200-wide form gives 200, 782 and 200.
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6)
        DataGridPendenzArten.Width = TabPage1.Width - 2 * lblArt.Location.X
        DataGridPendenzArten.Height = TabPage1.Height - 2 * lblArt.Location.Y - 30
        DataGridPendenzArten.Location = New System.Drawing.Point(lblArt.Location.X, lblArt.Location.Y + 30)
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucheArt.AfterEnterEditMode, txtPendenzArt.AfterEnterEditMode
        sender.selectall()
    End Sub
    Private Sub on_checkedchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDatumEingang.CheckedChanged, cbDatumErfassung.CheckedChanged, cbDatumErledigt.CheckedChanged, cbPrioritaet.CheckedChanged, cbMonat1.CheckedChanged, cbMonat2.CheckedChanged, cbWiederholung.CheckedChanged, cbFAllNr.CheckedChanged, cbJahr.CheckedChanged, cbAusJahre.CheckedChanged, cbTageVorherAnzeigen.CheckedChanged
        Seite1Geaendert()
    End Sub
    ''' <summary>
    ''' Fills the priority list with a blank entry, the letters A to D and the numbers "001" to
    ''' "999".
    ''' </summary>
    Private Sub PopulatePrioritaet()
        Dim i As Int16

        ' Ausfüllen des Prioritäten-Feldes
        Me.cmbPrioritaet.Items.Clear()
        Me.cmbPrioritaet.Items.Add(" ")
        Me.cmbPrioritaet.Items.Add("A")
        Me.cmbPrioritaet.Items.Add("B")
        Me.cmbPrioritaet.Items.Add("C")
        Me.cmbPrioritaet.Items.Add("D")

        ' Counting from 1001 and dropping the first digit gives three-digit strings with leading
        ' zeros: 1001 gives "001", 1042 gives "042", 1999 gives "999".
        For i = 1001 To 1999
            Me.cmbPrioritaet.Items.Add(Mid(CStr(i), 2, 3))
        Next

    End Sub

End Class
