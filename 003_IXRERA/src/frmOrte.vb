' Maintains the dPost table of postal codes and places (PLZ, Ort, Kanton, Land and two dialling
' prefixes) in a two-tab form. The first tab holds a DataGridView built in code and filtered by
' two search boxes. The second tab shows one record's fields with first/previous/next/last
' navigation, new, save, cancel and delete. PopulateDataGridOrte and the four navigation buttons
' all run the query from SqlStringOrte with the parameters from SucheParameterSetzen, so the grid
' and the detail navigation walk the same rows in the same order. Edit state is kept in strMode
' ("" idle, "Edit", "Neu") together with the captions of btnNeu1 and btnClose1: Seite1Geaendert
' enters editing, Seite1Sperren leaves it, and FunkStop guards tab switches and closing. Window
' bounds and four column widths are loaded from, and saved back to, the current user's registry
' key Software\IXRERA\Orte.
Imports Microsoft.Win32

Public Class frmOrte
    ''' <summary>
    ''' Index of the grid row whose PLZ and Ort equal the detail fields, counted in
    ''' PopulateDataGridOrte and used by TabControl1_Click to reselect that row after a reload.
    ''' </summary>
    Dim intZeilenNr As Integer
    ''' <summary>
    ''' Column widths of the grid, where index 0 is the hidden Id column and 1 to 4 are PLZ, Ort,
    ''' Kanton and Land; they are loaded from the registry in Load and applied in
    ''' FormatDataGridOrte.
    ''' </summary>
    Dim intSpalten(5) As Integer
    ''' <summary>
    ''' Holds the last query built by SqlStringOrte, which PopulateDataGridOrte reuses both for the
    ''' row-index scan and for the fill.
    ''' </summary>
    Dim SqlString As String
    ''' <summary>
    ''' Id of the record shown in the detail fields, where 0 means none; DatenSpeichern uses it to
    ''' choose between update and insert.
    ''' </summary>
    Dim intOrtId As Integer
    Dim strMode As String
    ''' <summary>
    ''' Id of the record to return to when Abbrechen is pressed; it is set by DatenLesen and by
    ''' btnNeu1_Click before the fields are cleared.
    ''' </summary>
    Dim intOrtIdAlt As String
    Dim strOrtAlt As String
    Dim strPLZAlt As String
    ''' <summary>
    ''' "Seite1" only while btnDel_Click delegates to btnDelete1_Click, so that the delete takes its
    ''' row from the grid; otherwise "Seite2", and the delete takes Ort and PLZ from the detail
    ''' fields.
    ''' </summary>
    Dim strTabWoher As String

    ''' <summary>
    ''' False while code itself fills controls or the grid, so that the ValueChanged handlers do not
    ''' switch into edit mode and ColumnWidthChanged does not record widths.
    ''' </summary>
    Dim bolChange As Boolean
    ''' <summary>
    ''' Index of the last clicked header column: 1 orders by PLZ and 2 by Ort, and any other value
    ''' falls back to PLZ order in SqlStringOrte.
    ''' </summary>
    Dim intSortExpression As Short
    Dim strSortDirection As String
    ''' <summary>
    ''' One-time flag, so that the grid is added to TabPage1 and its handlers are attached only on
    ''' the first PopulateDataGridOrte.
    ''' </summary>
    Dim bolFormatDataGridOrte As Boolean
    ''' <summary>
    ''' Created in code, not in the designer, so that it exists but stays unplaced and has no event
    ''' handlers until the first PopulateDataGridOrte.
    ''' </summary>
    Dim DataGridOrte As New DataGridView

#Region "Form"
    Private Sub frmOrte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer
        ' The stored bounds and widths are used only when funcRegistry returns True. Otherwise,
        ' and on any error while reading, the code jumps to L0 and uses the defaults: 0/0 at
        ' 800×600, with widths 200/400/200/200.
        If funcRegistry("CurrentUser", "Orte", "Left", "IXRERA") = True Then
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Orte", True)
                ' Because the target is a label inside the Else branch, one missing or
                ' unconvertible value discards every value already read and applies all the
                ' defaults.
                On Error GoTo L0
                intLeft = .GetValue("Left")
                intTop = .GetValue("Top")
                intWidth = .GetValue("Width")
                intHeight = .GetValue("Height")
                ' The Id column's width stays 0 here; FormatDataGridOrte raises it to the column's
                ' MinimumWidth.
                intSpalten(0) = 0
                intSpalten(1) = .GetValue("Spalte1w")
                intSpalten(2) = .GetValue("Spalte2w")
                intSpalten(3) = .GetValue("Spalte3w")
                intSpalten(4) = .GetValue("Spalte4w")
                .Close()
            End With
        Else
L0:
            intLeft = 0
            intTop = 0
            intWidth = 800
            intHeight = 600

            intSpalten(0) = 0
            intSpalten(1) = 200
            intSpalten(2) = 400
            intSpalten(3) = 200
            intSpalten(4) = 200

        End If

        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight

        Me.WindowState = FormWindowState.Normal

        ' On a station the grid's and the detail tab's new and delete buttons are disabled, and
        ' Seite1Geaendert also refuses to enter edit mode, so nothing can be saved from this form
        ' there.
        If gSIEMIStation = True Then
            btnNeu.Enabled = False
            btnDel.Enabled = False
            btnNeu1.Enabled = False
            btnDelete1.Enabled = False
        End If

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Kept False through the initial fill so that the grid binding and Seite1Sperren cannot
        ' trigger edit mode; it is switched on only as the last step of Load.
        bolChange = False

        'Orte
        bolFormatDataGridOrte = False
        PopulateDataGridOrte()

        strMode = ""
        ' By default deletes read the detail fields; only btnDel_Click switches this to the grid
        ' for the duration of its call.
        strTabWoher = "Seite2"
        Call Seite1Sperren()

        txtSuchePLZ.Focus()
        bolChange = True
    End Sub

    Private Sub frmOrte_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' FunkStop returns False when nothing was pending or the user resolved it, and only then
        ' are the current grid widths and window bounds written back under the same key Load read
        ' from.
        If FunkStop() = False Then
            intSpalten(0) = 0
            ' The widths are taken from the live grid instead of intSpalten, so that resizing any
            ' column is kept, not just the one ColumnWidthChanged tracks.
            intSpalten(1) = DataGridOrte.Columns(1).Width
            intSpalten(2) = DataGridOrte.Columns(2).Width
            intSpalten(3) = DataGridOrte.Columns(3).Width
            intSpalten(4) = DataGridOrte.Columns(4).Width
            With Registry.CurrentUser.OpenSubKey("Software\IXRERA\Orte", True)
                .SetValue("Top", Me.Top)
                .SetValue("Left", Me.Left)
                .SetValue("Width", Me.Width)
                .SetValue("Height", Me.Height)
                .SetValue("Spalte1w", intSpalten(1))
                .SetValue("Spalte2w", intSpalten(2))
                .SetValue("Spalte3w", intSpalten(3))
                .SetValue("Spalte4w", intSpalten(4))
                .Close()
            End With
        Else
            ' Closing is refused when the user chose Cancel or the save failed; FunkStop has
            ' already brought TabPage2 forward so the pending record stays visible.
            e.Cancel = True
        End If
    End Sub
#End Region

#Region "Datagrid Behandlung Ort"
    ''' <summary>
    ''' Reloads the grid from dPost with the current search filter and sort, creating and placing
    ''' the grid on the first call. When txtOrt holds a place, the same query is first read once to
    ''' find that record's row index for TabControl1_Click. The status bar then reports how many
    ''' rows were found.
    ''' </summary>
    Private Sub PopulateDataGridOrte()
        Dim da As SqlClient.SqlDataAdapter
        Dim dt As DataTable

        Cursor.Current = Cursors.AppStarting
        ' Not restored in this method; it turns True again only through DatenLesen (also reached
        ' from CurrentCellChanged when binding selects a row), FelderNeu or the end of Load.
        bolChange = False
        'DatenGrid Formatieren
        If bolFormatDataGridOrte = False Then
            TabPage1.Select()
            TabPage1.Controls.Add(DataGridOrte)
            ' The grid fills the tab page, inset on both sides by the label's left offset and
            ' starting 30 pixels below the label. For example, a page 780 wide with lblOrte at X
            ' 10 gives a grid 760 wide. GitterFormatieren repeats this geometry on resize.
            DataGridOrte.Width = TabPage1.Width - 2 * lblOrte.Location.X
            DataGridOrte.Height = TabPage1.Height - 2 * lblOrte.Location.Y - 30
            DataGridOrte.Location = New Point(lblOrte.Location.X, lblOrte.Location.Y + 30)
            DataGridFormatieren(DataGridOrte)

            ' Attached inside the one-time block because AddHandler on every reload would stack
            ' duplicate handlers, and each event would then run its handler several times.
            AddHandler DataGridOrte.DoubleClick, AddressOf DataGridOrte_DoubleClick
            AddHandler DataGridOrte.MouseDown, AddressOf DataGridOrte_MouseDown
            AddHandler DataGridOrte.CurrentCellChanged, AddressOf DataGridOrte_CurrentCellChanged
            AddHandler DataGridOrte.ColumnWidthChanged, AddressOf DataGridOrte_ColumnWidthChanged
            DataGridOrte.Show()
            bolFormatDataGridOrte = True
            ' Sort expression 0 with ASC means the first load is ordered by PLZ ascending, then by
            ' Ort.
            intSortExpression = 0
            strSortDirection = "ASC"
        End If

        txtSuchePLZ.Text = fncText(txtSuchePLZ.Text)
        txtSucheOrt.Text = fncText(txtSucheOrt.Text)

        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim count As Integer
            cn.ConnectionString = myConnectionString
            cn.Open()

            SqlString = SqlStringOrte()

            ' Example: with the rows ordered 8000 Zürich, 8001 Zürich, 8400 Winterthur and the
            ' detail fields holding 8400/Winterthur, the counter is raised after rows 0 and 1 and
            ' the loop exits at row 2, so intZeilenNr = 2. With no match it ends equal to the row
            ' count.
            If txtOrt.Text.Trim.Length > 0 Then
                ' Zeilennummer bestimmen, welche selektioniert werden soll
                Dim myReader As SqlClient.SqlDataReader
                ' Create Command object 
                Dim myCommand1 As New SqlClient.SqlCommand
                Try
                    myCommand1.Connection = cn
                    myCommand1.CommandText = SqlString
                    SucheParameterSetzen(myCommand1)
                    myReader = myCommand1.ExecuteReader()

                    intZeilenNr = 0
                    While myReader.Read
                        ' Rows with a null PLZ or Ort are skipped for matching but still counted
                        ' below, so the index stays aligned with the grid rows.
                        If myReader.IsDBNull(1) Or myReader.IsDBNull(2) Then
                            'nichts tun
                        Else
                            'wählen ok kann
                            If myReader.GetString(2).ToUpper.Trim = txtOrt.Text.Trim.ToUpper And _
                                myReader.GetString(1).ToUpper.Trim = txtPLZ.Text.Trim.ToUpper Then
                                Exit While
                            End If
                        End If
                        intZeilenNr += 1
                    End While
                    myReader.Close()
                Catch ex As Exception
                    ' A failed scan is only reported; the grid is still filled below, and
                    ' intZeilenNr keeps whatever count it had reached.
                    MsgBox(ex.Message)
                End Try
            End If

            Dim cb1 As New SqlClient.SqlDataAdapter
            ' The adapter's select text is replaced by the same filtered query and parameters used
            ' for the scan above, so the index found there points at the same row in the filled
            ' table.
            da = CreateSqlDataAdapter(cn)
            da.SelectCommand.CommandText = SqlString
            SucheParameterSetzen(da.SelectCommand)
            ' Create DataReader object 
            da.SelectCommand.ExecuteReader()
            da.SelectCommand.Connection.Close()
            ' Create Data set
            dt = New DataTable()
            dt.Locale = System.Globalization.CultureInfo.InvariantCulture
            ' Fill data set
            count = da.Fill(dt)
            DataGridOrte.DataSource = dt
            If count = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf count > 1 Then
                ToolStripStatusLabel2.Text = count & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = count & " Eintrag gefunden"
            End If
            cn.Close()
            ' Must run after DataSource is set, because the columns it formats are the ones
            ' generated by the binding.
            FormatDataGridOrte()
        ElseIf myDatabase = "Pervasive" Then
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Function SqlStringOrte() As String
        SqlString = "SELECT ID, PLZ, Ort, Kanton, Land FROM dPost"

        If txtSucheOrt.Text.Trim.Length > 0 Then
            SqlString &= " Where Ort like @SucheOrt"
            If txtSuchePLZ.Text.Trim.Length > 0 Then
                SqlString &= " AND PLZ like @SuchePLZ"
            End If
        Else
            If txtSuchePLZ.Text.Trim.Length > 0 Then
                SqlString &= " Where PLZ like @SuchePLZ"
            End If
        End If

        ' Bestimmen, nach was sortiert werden soll
        Select Case intSortExpression
            Case 1
                SqlString &= " ORDER BY PLZ " & strSortDirection & ", Ort"
            Case 2
                SqlString &= " ORDER BY Ort " & strSortDirection & ", PLZ"
            Case Else
                SqlString &= " ORDER BY PLZ " & strSortDirection & ", Ort"
        End Select

        Return SqlString
    End Function

    ''' <summary>
    ''' Both parameters are always added, whichever of them the query text refers to. The trailing %
    ''' turns each box into a prefix search: "80" becomes "80%" and matches 8000 and 8001.
    ''' </summary>
    Private Sub SucheParameterSetzen(ByVal cmd As SqlClient.SqlCommand)
        cmd.Parameters.AddWithValue("@SucheOrt", txtSucheOrt.Text & "%")
        cmd.Parameters.AddWithValue("@SuchePLZ", txtSuchePLZ.Text & "%")
    End Sub

    ''' <summary>
    ''' Builds an adapter whose four commands work on dPost over the given connection. In this file
    ''' PopulateDataGridOrte replaces the select text and only calls Fill.
    ''' </summary>
    Public Function CreateSqlDataAdapter(ByVal connection As SqlClient.SqlConnection) As System.Data.SqlClient.SqlDataAdapter
        Dim adapter As New System.Data.SqlClient.SqlDataAdapter

        ' Try/Catch error handling omitted.

        ' Specify the SELECT command.
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        adapter.SelectCommand = New SqlClient.SqlCommand _
            ("SELECT ID, Ort FROM dPost", connection)

        ' Specify the INSERT command.
        adapter.InsertCommand = New SqlClient.SqlCommand _
            ("INSERT INTO dPost " & _
             "(ID, Ort) " & _
             "VALUES (@ID, @Ort)", connection)

        ' Specify the UPDATE command.
        adapter.UpdateCommand = New SqlClient.SqlCommand _
            ("UPDATE dPost SET ID = @ID, Ort = @Ort " & _
             "WHERE ID = @oldID", connection)

        ' Specify the DELETE command.
        adapter.DeleteCommand = New SqlClient.SqlCommand _
            ("DELETE FROM dPost WHERE ID = @ID", _
             connection)

        ' Add parameters for new rows into the Orte table.
        adapter.InsertCommand.Parameters.Add _
            ("@ID", SqlDbType.Int, 0, "ID")

        adapter.InsertCommand.Parameters.Add _
            ("@Ort", SqlDbType.Int, 0, "Ort")

        ' Add parameters for updated values.
        adapter.UpdateCommand.Parameters.Add _
            ("@ID", SqlDbType.Int, 0, "ID")

        adapter.UpdateCommand.Parameters.Add _
            ("@Ort", SqlDbType.Int, 0, "Ort")

        ' Parameter to select the row to update.
        adapter.UpdateCommand.Parameters.Add _
            ("@oldID", SqlDbType.Int, 0, "ID").SourceVersion = _
            DataRowVersion.Original

        ' Add parameters to delete the selected row.
        adapter.DeleteCommand.Parameters.Add _
            ("@ID", SqlDbType.Int, 0, "ID").SourceVersion = _
            DataRowVersion.Original

        Return adapter
    End Function

    ''' <summary>
    ''' Applies the captions and stored widths after each bind. bolChange is saved and cleared
    ''' around the width assignments so that the ColumnWidthChanged events they raise do not copy
    ''' widths back into intSpalten. The ColumnCount check covers a grid that was never bound; once
    ''' bound, the query's five fields supply columns 0 to 4.
    ''' </summary>
    Private Sub FormatDataGridOrte()
        Dim bolChange1 As Boolean = bolChange
        bolChange = False
        With DataGridOrte
            If DataGridOrte.ColumnCount > 0 Then
                .Columns(0).Visible = False
                ' A DataGridViewColumn rejects a width below its MinimumWidth with an exception,
                ' so the stored 0 of the hidden Id column is raised to that minimum.
                .Columns(0).Width = Math.Max(intSpalten(0), .Columns(0).MinimumWidth)

                .Columns(1).HeaderText = "PLZ"
                .Columns(1).Width = intSpalten(1)
                .Columns(2).HeaderText = "Ort"
                .Columns(2).Width = intSpalten(2)
                .Columns(3).HeaderText = "Kanton"
                .Columns(3).Width = intSpalten(3)
                .Columns(4).HeaderText = "Land"
                .Columns(4).Width = intSpalten(4)
            End If
        End With
        bolChange = bolChange1
    End Sub
#End Region

#Region "Orte Bearbeiten"
    ''' <summary>
    ''' Asks only while changes are pending, that is while btnNeu1 reads "Speichern". Returns True
    ''' when the user cancels or the save fails, which tells the caller to abort closing or
    ''' switching tabs.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim bolStopError As Boolean = False

        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen der Orte speichern?", MsgBoxStyle.YesNoCancel, "SIEMI Sicherheitsabfrage")
                Case MsgBoxResult.Yes
                    If DatenSpeichern() = True Then
                        strMode = ""
                        Call Seite1Sperren()
                    Else
                        'nicht speichern, fehler bim Speichern aufgetreten
                        bolStopError = True
                        ' Showing the detail tab keeps the unsaved or rejected record in view,
                        ' which is also where the caller's refused tab switch or close leaves the
                        ' user.
                        TabControl1.SelectedTab = TabPage2
                    End If
                Case MsgBoxResult.No
                    ' Answering No only unlocks the buttons; the typed values stay in the fields
                    ' until the next DatenLesen or FelderNeu replaces them.
                    Call Seite1Sperren()
                    strMode = ""
                Case MsgBoxResult.Cancel
                    bolStopError = True
                    TabControl1.SelectedTab = TabPage2
            End Select
        End If
        Return bolStopError
    End Function

    ''' <summary>
    ''' Saves the detail fields as an update (strMode "Edit" with an Id) or an insert (strMode
    ''' "Neu", or "Edit" without an Id), refusing a second row with the same Ort and PLZ. Returns
    ''' False when validation, the duplicate check or the write fails.
    ''' </summary>
    Function DatenSpeichern() As Boolean
        Dim bolGueltig As Boolean = True
        Dim strSQL As String
        Dim strSQL1 As String
        Dim DatumZeitNow As String = Date.Now
        If DatenUeberpruefung() = True Then
            Cursor.Current = Cursors.AppStarting
            ' Update path: the duplicate check excludes the record's own Id, so saving a record
            ' whose Ort and PLZ are unchanged is not refused as a duplicate of itself.
            If strMode = "Edit" And intOrtId > 0 Then
                strSQL1 = "SELECT Id, Ort, PLZ from dPost where Ort = @Ort"

                strSQL1 = strSQL1 & " AND PLZ = @PLZ"

                strSQL1 = strSQL1 & " AND Id <> @Id"

                If myDatabase = "MSSQL" Then
                    Dim cnSpeichern As New SqlClient.SqlConnection
                    Dim cbSpeichern As New SqlClient.SqlCommand
                    Dim cbUeberpruefung As New SqlClient.SqlCommand
                    cnSpeichern.ConnectionString = myConnectionString
                    cnSpeichern.Open()
                    cbUeberpruefung.Connection = cnSpeichern
                    cbUeberpruefung.CommandText = strSQL1
                    cbUeberpruefung.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                    cbUeberpruefung.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                    cbUeberpruefung.Parameters.AddWithValue("@Id", intOrtId)
                    ' ExecuteScalar returns the first column of the first row, which is the Id of
                    ' a conflicting record. With no conflict it returns Nothing, which this
                    ' late-bound comparison treats as zero.
                    If cbUeberpruefung.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Ort bereits vorhanden!", MsgBoxStyle.Critical)
                        ' On refusal the form stays in edit mode with the typed values, so the
                        ' user can correct Ort or PLZ and save again.
                        cbUeberpruefung.Dispose()
                        cnSpeichern.Close()
                        bolGueltig = False
                        Return False
                    End If
                    cbUeberpruefung.Dispose()

                    strSQL = "UPDATE dPost Set Ort = @Ort,"
                    strSQL = strSQL & " PLZ = @PLZ,"
                    strSQL = strSQL & " Kanton = @Kanton,"
                    strSQL = strSQL & " Land = @Land,"
                    strSQL = strSQL & " TelVorwahl = @TelVorwahl,"
                    strSQL = strSQL & " LandesVorwahl = @LandesVorwahl,"
                    strSQL = strSQL & " UpdatedBy = @UpdatedBy,"
                    strSQL = strSQL & " UpdatedDate = @UpdatedDate"
                    strSQL = strSQL & " Where Id= @Id"
                    Try
                        cbSpeichern.Connection = cnSpeichern
                        cbSpeichern.CommandText = strSQL
                        ' SqlParameter sends at most the declared Size of a VarChar value, so
                        ' longer input is cut: a Kanton of "ZHX" is stored as "ZH".
                        cbSpeichern.Parameters.Add("@Ort", SqlDbType.VarChar, 40).Value = fncText(txtOrt.Text.Trim)
                        cbSpeichern.Parameters.Add("@PLZ", SqlDbType.VarChar, 10).Value = fncText(txtPLZ.Text)
                        cbSpeichern.Parameters.Add("@Kanton", SqlDbType.VarChar, 2).Value = fncText(txtKanton.Text)
                        cbSpeichern.Parameters.Add("@Land", SqlDbType.VarChar, 3).Value = fncText(txtLand.Text)
                        cbSpeichern.Parameters.Add("@TelVorwahl", SqlDbType.VarChar, 8).Value = fncText(txtVorwahl.Text)
                        cbSpeichern.Parameters.Add("@LandesVorwahl", SqlDbType.VarChar, 8).Value = fncText(txtLVorwahl.Text)
                        cbSpeichern.Parameters.Add("@UpdatedBy", SqlDbType.Int).Value = gUserId
                        cbSpeichern.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = DatumZeitNow
                        cbSpeichern.Parameters.Add("@Id", SqlDbType.Int).Value = intOrtId
                        cbSpeichern.ExecuteNonQuery()
                        cbSpeichern.Dispose()
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern in dPost: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bolGueltig = False
                        cnSpeichern.Close()
                        cnSpeichern.Dispose()
                        Return False
                    End Try
                    cnSpeichern.Close()
                    cnSpeichern.Dispose()
                    ' Only after a successful update does the detail tab leave edit mode; an error
                    ' returns before this line and keeps Speichern and Abbrechen active.
                    Call Seite1Sperren()
                    strMode = ""
                End If
            ElseIf strMode = "Neu" Or strMode = "Edit" Then
                strSQL1 = "SELECT Id, Ort, PLZ from dPost where Ort = @Ort"
                strSQL1 = strSQL1 & " AND PLZ = @PLZ"

                If myDatabase = "MSSQL" Then
                    Dim cnSpeichern As New SqlClient.SqlConnection
                    Dim cbSpeichern As New SqlClient.SqlCommand
                    Dim cbUeberpruefung As New SqlClient.SqlCommand
                    cnSpeichern.ConnectionString = myConnectionString
                    cnSpeichern.Open()
                    cbUeberpruefung.Connection = cnSpeichern
                    cbUeberpruefung.CommandText = strSQL1
                    cbUeberpruefung.Parameters.AddWithValue("@Ort", txtOrt.Text.Trim)
                    cbUeberpruefung.Parameters.AddWithValue("@PLZ", txtPLZ.Text.Trim)
                    ' No Id is excluded here because the new row does not exist yet, so any row
                    ' with the same Ort and PLZ blocks the insert.
                    If cbUeberpruefung.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("PLZ/Ort bereits vorhanden!", MsgBoxStyle.Critical)
                        cbUeberpruefung.Dispose()
                        cnSpeichern.Close()
                        bolGueltig = False
                        Return False
                    End If

                    strSQL = "Insert Into dPost (Ort, PLZ, Kanton, Land, TelVorwahl, LandesVorwahl, UpdatedBy, UpdatedDate)"
                    strSQL = strSQL & " Values (@Ort,@PLZ, @Kanton, @Land, @TelVorwahl, @LandesVorwahl, @UpdatedBy, @UpdatedDate) "
                    Try
                        cbSpeichern.Connection = cnSpeichern
                        cbSpeichern.CommandText = strSQL
                        cbSpeichern.Parameters.Add("@Ort", SqlDbType.VarChar, 40, "Ort").Value = fncText(txtOrt.Text)
                        cbSpeichern.Parameters.Add("@PLZ", SqlDbType.VarChar, 10, "PLZ").Value = fncText(txtPLZ.Text)
                        cbSpeichern.Parameters.Add("@Kanton", SqlDbType.VarChar, 2, "Kanton").Value = fncText(txtKanton.Text)
                        cbSpeichern.Parameters.Add("@Land", SqlDbType.VarChar, 3, "Land").Value = fncText(txtLand.Text)
                        cbSpeichern.Parameters.Add("@TelVorwahl", SqlDbType.VarChar, 8, "TelVorwahl").Value = fncText(txtVorwahl.Text)
                        cbSpeichern.Parameters.Add("@LandesVorwahl", SqlDbType.VarChar, 8, "LandesVorwahl").Value = fncText(txtLVorwahl.Text)
                        cbSpeichern.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        cbSpeichern.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = DatumZeitNow
                        cbSpeichern.ExecuteNonQuery()
                        ' For a form opened with ShowDialog, setting DialogResult ends the dialog
                        ' after this handler returns and reports OK to the caller.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern in dPost: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bolGueltig = False
                    End Try
                    cbSpeichern.Dispose()
                    cnSpeichern.Close()
                    cnSpeichern.Dispose()

                    If bolGueltig = True Then
                        ' The insert does not return the generated Id, so it is read back by the
                        ' Ort and PLZ just saved, a pair the check above refused to duplicate.
                        intOrtId = OrtIdLesen(txtOrt.Text, txtPLZ.Text)
                        Call Seite1Sperren()
                    End If
                End If
            End If
            'Resetieren
            Text = "Orte bearbeiten - " & txtPLZ.Text & " " & txtOrt.Text
        Else
            bolGueltig = False
        End If
        Cursor.Current = Cursors.Default
        Return bolGueltig
    End Function

    ''' <summary>
    ''' Ort is checked before PLZ and only the first missing field is reported; text made only of
    ''' blanks counts as missing.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolGueltig As Boolean = True
        If txtOrt.Text.Trim.Length = 0 Then
            MsgBox("Bitte Ort erfassen!", MsgBoxStyle.Critical)
            bolGueltig = False
        ElseIf txtPLZ.Text.Trim.Length = 0 Then
            MsgBox("Bitte PLZ erfassen!", MsgBoxStyle.Critical)
            bolGueltig = False
        End If
        Return bolGueltig
    End Function

    ''' <summary>
    ''' Clears all detail fields and the current Id with bolChange off, so the clearing does not
    ''' enter edit mode. It ends with bolChange True whatever it was before, which is why DatenLesen
    ''' switches it off again right after calling this.
    ''' </summary>
    Private Sub FelderNeu()
        bolChange = False
        txtOrt.Text = ""
        txtPLZ.Text = ""
        txtKanton.Text = ""
        txtLand.Text = ""
        txtVorwahl.Text = ""
        txtLVorwahl.Text = ""
        intOrtId = 0
        bolChange = True
        Text = "Orte bearbeiten"
    End Sub

    ''' <summary>
    ''' Enters edit mode only from idle, with bolChange on and not on a station. In "Neu" mode
    ''' strMode is not empty, so typing keeps the new-record state. Navigation and delete are locked
    ''' so the pending record can only be saved or cancelled.
    ''' </summary>
    Private Sub Seite1Geaendert()
        If strMode = "" And bolChange = True And gSIEMIStation = False Then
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
    ''' Returns the detail tab to browsing, the inverse of Seite1Geaendert and of the new path in
    ''' btnNeu1_Click. Delete is re-enabled only off a station, matching the Load handler.
    ''' </summary>
    Private Sub Seite1Sperren()
        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        If gSIEMIStation = False Then
            btnDelete1.Enabled = True
        End If
        btnPrev1.Enabled = True
        btnNext1.Enabled = True
        btnFirst1.Enabled = True
        btnLast1.Enabled = True
        strMode = ""
    End Sub

    ''' <summary>
    ''' Click is raised when the user clicks a tab header, and SelectedIndex is already the newly
    ''' chosen tab. Code that sets SelectedTab does not raise it, which is why DoubleClick and
    ''' btnNeu_Click set the accept and cancel buttons themselves.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Try
            Dim intOrtId1 As Integer
            Dim DataGridPosZeile As Integer
            Dim DataGridZeilenZahl As Integer
            If TabControl1.SelectedIndex = 0 Then
                ' Leaving the detail tab with pending changes goes through FunkStop; if the user
                ' cancels or the save fails, the detail tab is selected again below.
                If FunkStop() = False Then
                    Cursor.Current = Cursors.AppStarting
                    Me.CancelButton = btnClose
                    Me.AcceptButton = btnOK
                    'Orte
                    intZeilenNr = 0
                    PopulateDataGridOrte()
                    DataGridZeilenZahl = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count
                    ' Diese Zeile stellt sicher, dass intZeilenNr gültig ist und ist optional.
                    If intZeilenNr < DataGridZeilenZahl Then
                        ' Setting CurrentCell raises CurrentCellChanged, which loads that row into
                        ' the detail fields through DatenLesen.
                        DataGridOrte.CurrentCell = DataGridOrte.Rows(intZeilenNr).Cells(1)
                        DataGridOrte.Rows(intZeilenNr).Selected = True
                    End If
                Else
                    TabControl1.SelectedTab = TabPage2
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then
                Cursor.Current = Cursors.AppStarting
                Me.CancelButton = btnClose1
                Me.AcceptButton = btnNeu1
                'Orte
                Call FelderNeu()
                DataGridZeilenZahl = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count
                DataGridPosZeile = DataGridOrte.CurrentCellAddress.Y
                If DataGridPosZeile >= 0 And DataGridPosZeile < DataGridZeilenZahl Then
                    ' Column 0 of the grid holds the Id; the detail fields are always reloaded
                    ' from the database, not from the grid cells.
                    intOrtId1 = DataGridOrte.Item(0, DataGridPosZeile).Value
                    Call DatenLesen(intOrtId1)
                Else
                    If DataGridZeilenZahl > 0 Then
                        intOrtId1 = DataGridOrte.Item(0, 0).Value
                        Call DatenLesen(intOrtId1)
                    End If
                End If
                ToolStripStatusLabel2.Text = ""
                Call Seite1Sperren()
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads one dPost row by Id into the detail fields with bolChange off, then remembers its Id,
    ''' Ort and PLZ for Abbrechen. Id 0 is rejected with a message and leaves the fields untouched.
    ''' For an Id with no row the fields stay as FelderNeu left them and intOrtId stays 0.
    ''' </summary>
    Sub DatenLesen(ByVal intSucheId As Integer)
        If intSucheId = 0 Then
            MsgBox("Bitte Ort wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If
        Call FelderNeu()
        bolChange = False
        Dim strSQL As String
        strSQL = "SELECT Id, Ort, PLZ, Kanton, Land, TelVorwahl, LandesVorwahl from dPost"
        ' The Id is an Integer, so concatenating it yields only digits in the SQL text.
        strSQL = strSQL & " where Id = " & intSucheId
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim da As New SqlClient.SqlDataAdapter
            cn.ConnectionString = myConnectionString
            cn.Open()
            Dim cb As New SqlClient.SqlCommand
            Dim drDaten As SqlClient.SqlDataReader
            cb.Connection = cn
            cb.CommandText = strSQL
            ' Create DataReader object 
            drDaten = cb.ExecuteReader()
            Try
                While drDaten.Read()
                    ' Each column is tested for DBNull before GetString or GetInt32, since those
                    ' readers throw on a null value.
                    If drDaten.IsDBNull(0) Then
                        intOrtId = 0
                    Else
                        intOrtId = drDaten.GetInt32(0)
                    End If
                    If drDaten.IsDBNull(1) Then
                        txtOrt.Text = ""
                    Else
                        txtOrt.Text = drDaten.GetString(1)
                    End If
                    If drDaten.IsDBNull(2) Then
                        txtPLZ.Text = ""
                    Else
                        txtPLZ.Text = drDaten.GetString(2)
                    End If
                    If drDaten.IsDBNull(3) Then
                        txtKanton.Text = ""
                    Else
                        txtKanton.Text = drDaten.GetString(3)
                    End If
                    If drDaten.IsDBNull(4) Then
                        txtLand.Text = ""
                    Else
                        txtLand.Text = drDaten.GetString(4)
                    End If
                    If drDaten.IsDBNull(5) Then
                        txtVorwahl.Text = ""
                    Else
                        txtVorwahl.Text = drDaten.GetString(5)
                    End If
                    If drDaten.IsDBNull(6) Then
                        txtLVorwahl.Text = ""
                    Else
                        txtLVorwahl.Text = drDaten.GetString(6)
                    End If
                End While
                drDaten.Close()
                ' These remembered values are what btnClose1_Click returns to when an edit or a
                ' new record is abandoned.
                intOrtIdAlt = intOrtId
                strOrtAlt = txtOrt.Text.Trim
                strPLZAlt = txtPLZ.Text.Trim
            Catch f As Exception
                MsgBox(f.Message)
            End Try
            cn.Close()
            cn.Dispose()
        End If
        bolChange = True
        Text = "Orte bearbeiten - " & txtPLZ.Text & " " & txtOrt.Text
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Opens the selected grid row on the detail tab. With no current cell but rows present, row 0
    ''' is used; with no rows a message is shown and nothing changes. The tab is switched in code,
    ''' which raises no TabControl1_Click, so the load and the accept and cancel buttons are handled
    ''' here.
    ''' </summary>
    Private Sub DataGridOrte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intOrtId1 As Integer

        ' Daten anzeigen
        Dim DataGridPosZeile1 As Integer = DataGridOrte.CurrentCellAddress.Y
        Dim DataGridZeilenZahl1 As Integer = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count
        If DataGridPosZeile1 >= 0 And DataGridPosZeile1 < DataGridZeilenZahl1 Then
            'DataGridPosZeile1 okay
        ElseIf DataGridPosZeile1 < 0 And DataGridZeilenZahl1 > 0 Then
            DataGridPosZeile1 = 0
        Else
            MsgBox("Bitte Ort wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        If DataGridPosZeile1 >= 0 And DataGridPosZeile1 < DataGridZeilenZahl1 Then
            intOrtId1 = DataGridOrte.Item(0, DataGridPosZeile1).Value
            Call DatenLesen(intOrtId1)
            Call Seite1Sperren()
        End If

        TabControl1.SelectedTab = TabPage2
        ToolStripStatusLabel2.Text = ""
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1
    End Sub

    ''' <summary>
    ''' Keeps the detail fields in step with the grid selection and leaves any edit mode. Binding a
    ''' new DataSource in PopulateDataGridOrte can raise this too, which loads the selected row and,
    ''' through DatenLesen, turns bolChange back on.
    ''' </summary>
    Private Sub DataGridOrte_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' CurrentCellAddress bestimmt die aktuelle Position innerhalb des DataGrid.
        Dim intOrtId1 As Integer
        Dim DataGridPosZeile As Integer = DataGridOrte.CurrentCellAddress.Y
        Dim DataGridZeilenZahl As Integer = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count
        If DataGridPosZeile >= 0 And DataGridPosZeile < DataGridZeilenZahl Then
            intOrtId1 = DataGridOrte.Item(0, DataGridPosZeile).Value
            Call DatenLesen(intOrtId1)
            Call Seite1Sperren()
        End If
    End Sub

    ''' <summary>
    ''' Copies a width into intSpalten only for the column whose index equals intSortExpression, and
    ''' only while bolChange is on. With sort expression 0, before any header click, nothing is
    ''' recorded.
    ''' </summary>
    Private Sub DataGridOrte_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If bolChange = True Then
            If intSortExpression > 0 Then
                intSpalten(intSortExpression) = DataGridOrte.Columns(intSortExpression).Width
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records the clicked header column and picks the next direction from the grid's current
    ''' SortOrder: None or Descending gives ASC and Ascending gives DESC. The choice reaches SQL
    ''' only when SqlStringOrte next runs, that is on the next grid reload or detail navigation.
    ''' </summary>
    Private Sub DataGridOrte_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim hti As DataGridView.HitTestInfo = DataGridOrte.HitTest(e.X, e.Y)

        If hti.Type = DataGridViewHitTestType.ColumnHeader Then
            intSortExpression = hti.ColumnIndex

            If DataGridOrte.SortOrder = SortOrder.None Then
                strSortDirection = "ASC"
            ElseIf DataGridOrte.SortOrder = SortOrder.Ascending Then
                strSortDirection = "DESC"
            Else
                strSortDirection = "ASC"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the first row of the filtered, sorted query; when the query returns no rows, nothing
    ''' is loaded.
    ''' </summary>
    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSQL As String
        Dim cn As New SqlClient.SqlConnection
        Dim cb As New SqlClient.SqlCommand
        strSQL = SqlStringOrte()
        cn.ConnectionString = myConnectionString
        cn.Open()
        Dim dr As SqlClient.SqlDataReader
        Dim bolFound As Boolean
        Dim intOrtId1 As Integer
        Try
            cb.Connection = cn
            cb.CommandText = strSQL
            SucheParameterSetzen(cb)
            dr = cb.ExecuteReader()
            bolFound = False
            While bolFound = False And dr.Read
                intOrtId1 = dr.GetInt32(0)
                bolFound = True
                Exit While
            End While
            dr.Close()
            ' Use received data.
            If bolFound = True Then
                ' show first row
                Call DatenLesen(intOrtId1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn.Close()
        cn.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks the query rows, remembering the Id of the last row passed, until the row matching the
    ''' detail fields. Example: rows A(5), B(9), C(12) with B shown load Id 5. When A is shown the
    ''' remembered Id is still 0, so the "first place" message appears. When the shown record is not
    ''' among the results, nothing happens.
    ''' </summary>
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSQL As String
        Dim cn As New SqlClient.SqlConnection
        Dim cb As New SqlClient.SqlCommand
        txtSuchePLZ.Text = fncText(txtSuchePLZ.Text)
        txtSucheOrt.Text = fncText(txtSucheOrt.Text)
        strSQL = SqlStringOrte()
        cn.ConnectionString = myConnectionString
        cn.Open()
        Try
            Dim dr As SqlClient.SqlDataReader
            Dim bolFound As Boolean = False
            cb.Connection = cn
            cb.CommandText = strSQL
            SucheParameterSetzen(cb)
            dr = cb.ExecuteReader()
            Dim strSuchePLZ As String = txtPLZ.Text.Trim
            Dim strSuchePLZOrt As String = txtOrt.Text.Trim
            Dim OrteId As Integer = 0
            While bolFound = False And dr.Read
                ' Rows with a null PLZ or Ort are passed over without updating OrteId, so they
                ' never become the previous record.
                If dr.IsDBNull(1) Or dr.IsDBNull(2) Then
                    'nichts machen
                Else
                    If dr.GetString(1).ToUpper.Trim = strSuchePLZ.ToUpper.Trim And _
                    dr.GetString(2).Trim.ToUpper = strSuchePLZOrt.Trim.ToUpper Then
                        bolFound = True
                        Exit While
                    End If
                    OrteId = dr.GetValue(0)
                End If
            End While
            dr.Close()

            ' Use received data.
            If bolFound = True Then
                ' Show previous row
                If OrteId = 0 Then
                    MsgBox("Erste Ortschaft gewählt!", MsgBoxStyle.Information, "SIEMI")
                Else
                    Call DatenLesen(OrteId)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn.Close()
        cn.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Finds the row matching the detail fields and reads one row further for its Id. Example: rows
    ''' A(5), B(9), C(12) with B shown load Id 12. When the match is the last row, the extra Read
    ''' fails, the loop ends without a find, and nothing is loaded.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSQL As String
        Dim cn As New SqlClient.SqlConnection
        Dim cb As New SqlClient.SqlCommand
        txtSuchePLZ.Text = fncText(txtSuchePLZ.Text)
        txtSucheOrt.Text = fncText(txtSucheOrt.Text)
        strSQL = SqlStringOrte()
        cn.ConnectionString = myConnectionString
        cn.Open()
        Dim dr As SqlClient.SqlDataReader
        Dim bolFound As Boolean
        Dim OrteId As Integer
        Try
            cb.Connection = cn
            cb.CommandText = strSQL
            SucheParameterSetzen(cb)
            dr = cb.ExecuteReader()
            bolFound = False
            Dim strSuchePLZ As String = txtPLZ.Text.Trim
            Dim strSuchePLZOrt As String = txtOrt.Text.Trim
            While bolFound = False And dr.Read
                If dr.IsDBNull(1) Or dr.IsDBNull(2) Then
                    'nichts machen
                Else
                    If dr.GetString(1).ToUpper.Trim = strSuchePLZ.ToUpper.Trim And _
                    dr.GetString(2).Trim.ToUpper = strSuchePLZOrt.Trim.ToUpper Then
                        ' The row after the match is taken even if its PLZ or Ort is null, unlike
                        ' the previous-row search.
                        If dr.Read Then
                            OrteId = dr.GetInt32(0)
                            bolFound = True
                            Exit While
                        End If
                    End If
                End If
            End While
            dr.Close()
            ' Use received data.
            If bolFound = True Then
                ' show next item
                If OrteId = 0 Then
                    MsgBox("Letzte Ortschaft gewählt!", MsgBoxStyle.Information, "SIEMI")
                Else
                    Call DatenLesen(OrteId)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn.Close()
        cn.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reads every row of the query and keeps the last non-null Id. With an empty result the Id
    ''' stays 0, so DatenLesen only shows its "Bitte Ort wählen!" message.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSQL As String
        Dim cn As New SqlClient.SqlConnection
        Dim cb As New SqlClient.SqlCommand
        txtSuchePLZ.Text = fncText(txtSuchePLZ.Text)
        txtSucheOrt.Text = fncText(txtSucheOrt.Text)
        strSQL = SqlStringOrte()
        cn.ConnectionString = myConnectionString
        cn.Open()
        Dim dr As SqlClient.SqlDataReader
        Dim intOrtId1 As Integer
        Try
            cb.Connection = cn
            cb.CommandText = strSQL
            SucheParameterSetzen(cb)
            dr = cb.ExecuteReader()

            While dr.Read
                If dr.IsDBNull(0) Then
                    'nichts tun
                Else
                    intOrtId1 = dr.GetInt32(0)
                End If
            End While
            dr.Close()
            Call DatenLesen(intOrtId1)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        cn.Close()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The caption "Abbrechen" means an edit or a new record is pending. The buttons are unlocked
    ''' first, then the remembered record is reloaded over the typed values. If no record was
    ''' remembered (Id 0), DatenLesen only shows its message.
    ''' </summary>
    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click
        If btnClose1.Text = "Abbrechen" Then
            Call Seite1Sperren()
            DatenLesen(intOrtIdAlt)
        Else
            Close()
        End If
    End Sub

    ''' <summary>
    ''' One button with two roles, chosen by its caption. "Speichern" saves through DatenSpeichern.
    ''' "Neu" remembers the current record for Abbrechen, clears the fields and locks navigation.
    ''' FelderNeu runs before strMode becomes "Neu", and with strMode no longer empty, later typing
    ''' cannot switch Seite1Geaendert into "Edit".
    ''' </summary>
    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        If btnNeu1.Text = "Speichern" Then
            If DatenSpeichern() = True Then
                strMode = ""
            End If
        Else
            'Daten sichern für Abbrechen
            intOrtIdAlt = OrtIdLesen(txtOrt.Text.Trim, txtPLZ.Text.Trim)
            strOrtAlt = txtOrt.Text.Trim
            strPLZAlt = txtPLZ.Text.Trim

            intOrtId = 0
            Call FelderNeu()
            strMode = "Neu"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            txtOrt.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deletes one dPost row by Id after a Yes/No confirmation. The row comes from the grid when
    ''' btnDel started the delete, otherwise from the detail fields. Both Ort and PLZ must be
    ''' non-empty and the Id must be above 0. Afterwards the neighbouring row in Ort order is shown,
    ''' or the first row of the filtered query when none precedes it.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Dim OrtName, Ortnummer As String
        Dim OrteId, intOrtId1 As Integer
        Dim strSQL As String
        Dim bolGefunden As Boolean
        Dim bolFound As Boolean = True

        OrteId = 0
        OrtName = ""
        Ortnummer = ""
        intOrtId1 = 0

        ' "Seite1" is set only by btnDel_Click, so a delete started from the grid tab reads the
        ' selected grid row and not the possibly different detail fields.
        If strTabWoher = "Seite1" Then
            Dim DataGridPosZeile2 As Integer = DataGridOrte.CurrentCellAddress.Y
            Dim DataGridZeilenZahl2 As Integer = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count

            ' Same fallback as the double-click: no current cell but rows present uses row 0, and
            ' an empty grid stops with a message.
            If DataGridPosZeile2 >= 0 And DataGridPosZeile2 < DataGridZeilenZahl2 Then
                'DataGridPosZeile2 okay
            ElseIf DataGridPosZeile2 < 0 And DataGridZeilenZahl2 > 0 Then
                DataGridPosZeile2 = 0
            Else
                MsgBox("Bitte Ort wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If

            If DataGridPosZeile2 >= 0 And DataGridPosZeile2 < DataGridZeilenZahl2 Then
                intOrtId1 = DataGridOrte.Item(0, DataGridPosZeile2).Value
                Ortnummer = DataGridOrte.Item(1, DataGridPosZeile2).Value
                OrtName = DataGridOrte.Item(2, DataGridPosZeile2).Value
            End If
        Else
            OrtName = txtOrt.Text.Trim
            Ortnummer = txtPLZ.Text.Trim
            intOrtId1 = OrtIdLesen(OrtName, Ortnummer)
        End If

        If OrtName.Trim.Length = 0 Then
            MsgBox("Bitte Ort wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        ElseIf Ortnummer.Trim.Length = 0 Then
            MsgBox("Bitte PLZ wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If
        If intOrtId1 > 0 Then
            If MsgBox("Wollen Sie den Ort '" & Ortnummer & " " & OrtName & "' wirklich löschen?", _
                MsgBoxStyle.YesNo, "Löschen") = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.AppStarting
                If myDatabase = "MSSQL" Then
                    Dim cn As New SqlClient.SqlConnection
                    Dim da As New SqlClient.SqlDataAdapter
                    Dim cb As New SqlClient.SqlCommand
                    cn.ConnectionString = myConnectionString
                    cn.Open()
                    ' letzten vorhesehenden Ort finden
                    strSQL = "SELECT Id, Ort, PLZ FROM dPost "
                    strSQL = strSQL & " ORDER BY Ort"
                    Try
                        cb.Connection = cn
                        cb.CommandText = strSQL
                        Dim dr As SqlClient.SqlDataReader

                        dr = cb.ExecuteReader()
                        bolGefunden = False
                        If dr.HasRows = True Then
                            ' Looks for the neighbour to show after deleting: the Id of the row
                            ' just before the match, in Ort order only, whatever the grid's
                            ' current sort or filter. When the deleted row comes first, OrteId
                            ' stays 0 and the first row of the filtered query is shown instead.
                            While bolGefunden = False And dr.Read
                                If dr.IsDBNull(0) Or dr.IsDBNull(1) Or dr.IsDBNull(2) Then
                                    'nichts machen
                                Else
                                    If dr.GetString(1).ToUpper = OrtName.ToUpper And _
                                        dr.GetString(2).ToUpper = Ortnummer.ToUpper Then
                                        bolGefunden = True
                                        Exit While
                                    End If
                                    OrteId = dr.GetInt32(0)
                                End If
                            End While
                        Else
                            'Keine Datensätze vorhanden
                            OrteId = 0
                        End If
                        dr.Close()
                        cb.Dispose()
                    Catch ex As Exception
                        ' A failed neighbour lookup does not stop the delete; it only makes the
                        ' form fall back to the first row afterwards.
                        OrteId = 0
                    End Try

                    If bolFound = True Then
                        ' intOrtId1 is an Integer above 0 here, so only digits are concatenated
                        ' into the statement.
                        strSQL = "DELETE FROM dPost Where Id = " & intOrtId1
                        Dim cbdel As New SqlClient.SqlCommand
                        Try
                            cbdel.Connection = cn
                            cbdel.CommandText = strSQL
                            cbdel.ExecuteNonQuery()
                            cbdel.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen des Ortes: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            cn.Close()
                            cn.Dispose()
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End Try

                        If OrteId > 0 Then
                            Call DatenLesen(OrteId)
                        Else
                            Call FelderNeu()
                            ' Called directly to show the first remaining row of the current
                            ' filtered, sorted query.
                            Call btnFirst1_Click(sender, e)
                        End If
                    End If
                    cn.Close()
                    cn.Dispose()
                ElseIf myDatabase = "Pervasive" Then
                End If
                Cursor.Current = Cursors.Default
            End If
        Else
            ' Reached when Ort and PLZ are filled but no row has that pair, for example for values
            ' typed into an empty form.
            MsgBox("Ort nicht gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
        End If
    End Sub

    Private Sub txtSucheOrteNr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Orte
        Text = "Orte bearbeiten"
        PopulateDataGridOrte()
    End Sub

    Private Sub txtSuchePLZ_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Orte
        Text = "Orte bearbeiten"
        PopulateDataGridOrte()
    End Sub

    ''' <summary>
    ''' With both search boxes empty, SqlStringOrte adds no WHERE clause, so every dPost row is
    ''' listed in the current sort.
    ''' </summary>
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        'Orte
        Text = "Orte bearbeiten"

        txtSucheOrt.Text = ""
        txtSuchePLZ.Text = ""
        PopulateDataGridOrte()
    End Sub

    ''' <summary>
    ''' btnOK is the accept button while the grid tab is active, so Enter opens the selected row
    ''' just like a double-click.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridOrte_DoubleClick(sender, e)
    End Sub

    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Resize
        GitterFormatieren()
    End Sub

    ''' <summary>
    ''' Same geometry as the first-time setup in PopulateDataGridOrte. For example, a page 500 high
    ''' with lblOrte at Y 8 gives a grid 500 − 16 − 30 = 454 high, placed at Y 38.
    ''' </summary>
    Sub GitterFormatieren()
        DataGridOrte.Width = TabPage1.Width - 2 * lblOrte.Location.X
        DataGridOrte.Height = TabPage1.Height - 2 * lblOrte.Location.Y - 30
        DataGridOrte.Location = New Point(lblOrte.Location.X, lblOrte.Location.Y + 30)
    End Sub

#Region "btnNeu Klick"
    ''' <summary>
    ''' Starts a new record from the grid tab. Setting SelectedTab raises no TabControl1_Click, so
    ''' the accept and cancel buttons are set here before reusing the "Neu" path of btnNeu1_Click.
    ''' That path remembers the record currently in the detail fields, which CurrentCellChanged
    ''' keeps in step with the grid selection.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        TabControl1.SelectedTab = TabPage2
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1
        Call btnNeu1_Click(sender, e)
    End Sub
#End Region

#Region "btnDel Klick"
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim DataGridPosZeile3 As Integer = DataGridOrte.CurrentCellAddress.Y
        Dim DataGridZeilenZahl3 As Integer = DataGridOrte.BindingContext(DataGridOrte.DataSource, DataGridOrte.DataMember).Count
        If DataGridPosZeile3 >= 0 And DataGridPosZeile3 < DataGridZeilenZahl3 Then
            'DataGridPosZeile3 okay
        ElseIf DataGridPosZeile3 < 0 And DataGridZeilenZahl3 > 0 Then
            DataGridPosZeile3 = 0
        Else
            MsgBox("Bitte eine Ortschaft wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        ' The flag is switched only around the call, so that every other delete keeps reading the
        ' detail fields.
        strTabWoher = "Seite1"
        Call btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"
        ' The reload and reselect run whether or not the user confirmed the delete. The row above
        ' the old position is then selected: deleting at row 3 selects row 2, and deleting at row
        ' 0 leaves the selection to the binding.
        PopulateDataGridOrte()
        If DataGridPosZeile3 - 1 >= 0 Then
            DataGridOrte.CurrentCell = DataGridOrte.Rows(DataGridPosZeile3 - 1).Cells(1)
            DataGridOrte.Rows(DataGridPosZeile3 - 1).Selected = True
        End If
    End Sub
#End Region

#Region "Test ob Datensatz vorhanden"
    Private Function TestObOrtVorhanden(ByVal strOrt As String, ByVal strPLZ As String, _
        ByVal intOrtId As Integer) As Boolean
        Dim bolGueltig As Boolean = True
        Dim strSQL As String
        strSQL = "SELECT Id, Ort from dPost where Ort = @Ort AND PLZ = @PLZ"
        If intOrtId > 0 Then
            strSQL = strSQL & " AND Id <> @Id"
        End If
        If myDatabase = "MSSQL" Then
            Dim cn As New SqlClient.SqlConnection
            Dim cbdaten As New SqlClient.SqlCommand
            Dim cbUeberpruefung As New SqlClient.SqlCommand
            cn.ConnectionString = myConnectionString
            cn.Open()
            cbUeberpruefung.Connection = cn
            cbUeberpruefung.CommandText = strSQL
            cbUeberpruefung.Parameters.AddWithValue("@Ort", If(strOrt, ""))
            cbUeberpruefung.Parameters.AddWithValue("@PLZ", If(strPLZ, ""))
            cbUeberpruefung.Parameters.AddWithValue("@Id", intOrtId)
            ' Same rule as in DatenSpeichern: ExecuteScalar yields the first conflicting Id, and
            ' with no row it yields Nothing, which does not compare as greater than zero.
            If cbUeberpruefung.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Ort mit gleicher PLZ bereits vorhanden!", MsgBoxStyle.Exclamation)
                cn.Close()
                bolGueltig = False
            End If
            cbUeberpruefung.Dispose()
            cn.Close()
            cn.Dispose()
        End If
        Return bolGueltig
    End Function
#End Region

#End Region


    ''' <summary>
    ''' Every change in either search box re-queries the database and rebuilds the grid at once.
    ''' </summary>
    Private Sub txtSuchePLZ_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucheOrt.ValueChanged, txtSuchePLZ.ValueChanged
        PopulateDataGridOrte()
    End Sub

    ''' <summary>
    ''' Any change in a detail field goes through Seite1Geaendert, whose guards decide whether it
    ''' starts edit mode; changes made by code while bolChange is off are ignored there.
    ''' </summary>
    Private Sub on_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLand.ValueChanged, _
        txtVorwahl.ValueChanged, txtLVorwahl.ValueChanged, txtOrt.ValueChanged, txtKanton.ValueChanged, txtPLZ.ValueChanged
        Seite1Geaendert()
    End Sub

    Private Sub frmOrte_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        ' The status bar is split 1/6, 4/6 minus 18 and 1/6 of the form width; for example, a form
        ' 900 wide gives 150, 582 and 150.
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6)
    End Sub

    Private Sub TabPage1_Click(sender As Object, e As EventArgs) Handles TabPage1.Click

    End Sub


    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtLVorwahl.AfterEnterEditMode,
        txtVorwahl.AfterEnterEditMode, txtLand.AfterEnterEditMode, txtKanton.AfterEnterEditMode, txtOrt.AfterEnterEditMode,
         txtPLZ.AfterEnterEditMode, txtSucheOrt.AfterEnterEditMode, txtSuchePLZ.AfterEnterEditMode
        ' sender is typed Object, so SelectAll is resolved at run time on whichever text box
        ' raised the event, and typing after entering edit mode replaces the whole content.
        sender.selectall()
    End Sub
End Class
