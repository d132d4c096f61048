' Maintains the department records of the current firm (table mAbteilung) in a form with two tabs:
' a list grid on TabPage1 and a single-record editor on TabPage2. The grid is created in code and
' filled by PopulateDataGridAbteilungen, which uses SqlStringAbteilungen for the filtered and
' sorted query. The navigation buttons use the same query, so they step through rows in the grid's
' order. Grid clicks, tab switches and navigation all load a record by its name through
' DatenLesen. The shared fields strMode and bolChange decide whether edits count as changes, and
' DatenSpeichern writes them. FunkStop asks about unsaved edits before the tab changes or the form
' closes.
Imports System.Data.SqlClient
Imports INIFileInteropVB


Partial Public Class frmAbteilungen
    Inherits System.Windows.Forms.Form

''' <summary>
''' Zero-based position, in the current list query, of the row whose name matches txtAbteilungName.
''' It is reset to 0 before each refill from TabControl1_Click and is used afterwards to reselect
''' that row.
''' </summary>
Dim intZeilenNr As Integer
''' <summary>
''' Widths of the grid columns. Only indexes 1 and 2 are ever assigned, and only they are stored in
''' the registry. Index 0 stays 0, so the hidden id column falls back to its MinimumWidth.
''' </summary>
Dim intSpalten(3) As Integer
''' <summary>
''' Holds the last list query. SqlStringAbteilungen overwrites it as well as returning it.
''' </summary>
Dim SqlString As String
''' <summary>
''' Id of the record shown on TabPage2. A value of 0 means none or a new entry, and an Edit save
''' only runs when it is greater than 0.
''' </summary>
Dim intAbteilungId As Integer
''' <summary>
''' Edit state of TabPage2: "" while viewing, "Edit" after the first user change, "Neu" while
''' entering a new department.
''' </summary>
Dim strMode As String
''' <summary>
''' Name to reload when the user presses Abbrechen. DatenLesen sets it after each load, and
''' btnNeu1_Click sets it just before the fields are cleared.
''' </summary>
Dim strAbteilungNameAlt As String
''' <summary>
''' Is "Seite1" only while btnDel_Click runs, so that btnDelete1_Click takes the name from the grid.
''' Otherwise it is "Seite2" and the name comes from the text box.
''' </summary>
Dim strTabWoher As String
''' <summary>
''' While False, text changes do not switch to Edit mode and grid column width changes are not
''' recorded. It is set False around every programmatic fill.
''' </summary>
Dim bolChange As Boolean
''' <summary>
''' Grid column index used for ORDER BY: 1 sorts by name, 2 by Kommentar, and anything else by name.
''' </summary>
Dim intSortExpression As Short
''' <summary>
''' "ASC" or "DESC", appended directly to the ORDER BY clause.
''' </summary>
Dim strSortDirection As String
''' <summary>
''' True once the runtime grid has been placed, wired and given its initial sort, so that this setup
''' runs only once.
''' </summary>
Dim bolFormatDataGridAbteilungen As Boolean
''' <summary>
''' Built in code rather than in the designer. PopulateDataGridAbteilungen adds it to TabPage1 and
''' attaches its event handlers on the first call.
''' </summary>
Dim DataGridAbteilungen As New DataGridView
'---------------------------------------------------------------------------------------
' Procedure : frmAbteilungen_Load
' DateTime  : 01.02.2008 13:53
' Purpose   : Programm starten
'---------------------------------------------------------------------------------------
'
Private Sub frmAbteilungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' These hold either the stored window geometry or the defaults below, and are applied together
    ' at LoadWeiter.
    Dim lLeft As Integer
    Dim lTop As Integer
    Dim lWidth As Integer
    Dim lHeight As Integer

    ' When funcRegistry returns True for these arguments, the saved layout is read. Otherwise
    ' control falls through to the defaults.
    If funcRegistry("CurrentUser", "Abteilungen", "Left", "IXRERA") Then
        Dim rkAbteilungen As Microsoft.Win32.RegistryKey
        rkAbteilungen = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Abteilungen", True)
        ' Any error while reading jumps to LoadDefault, so a partly read key still gives the full
        ' set of defaults rather than a mix. This includes a missing subkey, where rkAbteilungen is
        ' Nothing.
        On Error GoTo LoadDefault
        lLeft = rkAbteilungen.GetValue("Left")
        lTop = rkAbteilungen.GetValue("Top")
        lWidth = rkAbteilungen.GetValue("Width")
        lHeight = rkAbteilungen.GetValue("Height")
        intSpalten(1) = rkAbteilungen.GetValue("Spalte1w")
        intSpalten(2) = rkAbteilungen.GetValue("Spalte2w")
        rkAbteilungen = Nothing
        ' Skips the defaults once all six values have been read.
        GoTo LoadWeiter
    End If

' Example of the defaults: an 800 x 600 window at the top-left corner, with both visible columns
' 200 pixels wide.
LoadDefault:
    lLeft = 0
    lTop = 0
    lWidth = 800
    lHeight = 600
    intSpalten(1) = 200
    intSpalten(2) = 200

LoadWeiter:
    Me.Left = lLeft
    Me.Top = lTop
    Me.Width = lWidth
    Me.Height = lHeight
    ' Normal state makes sure the restored size and position are the ones that show.
    Me.WindowState = FormWindowState.Normal

    ToolStripStatusLabel1.Text = ""
    ToolStripStatusLabel2.Text = ""
    ToolStripStatusLabel3.Text = ""

    bolChange = False  ' Change Ereignisse ignorieren
    bolFormatDataGridAbteilungen = False

    PopulateDataGridAbteilungen()
    strMode = ""
    ' The default is "Seite2", so a delete from TabPage2 uses the name in the text box.
    strTabWoher = "Seite2"
    ' Starts in view mode: navigation and delete are enabled and the buttons read "Neu" and
    ' "Schliessen".
    Seite1Sperren()

    txtSucheAbteilungName.Focus()
    ' Change tracking is switched on only after setup, so filling the grid and fields here never
    ' counts as a user edit.
    bolChange = True
End Sub

Private Sub frmAbteilungen_Closing(ByVal sender As System.Object, _
 ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    Dim rkAbteilungen As Microsoft.Win32.RegistryKey

    ' FunkStop returns True when the user chooses Cancel or the save fails. In that case closing is
    ' stopped and nothing is written to the registry.
    If Not FunkStop() Then
        ' The widths are taken from the grid at closing time, so they are correct even if
        ' ColumnWidthChanged skipped some changes while bolChange was False.
        intSpalten(1) = DataGridAbteilungen.Columns(1).Width
        intSpalten(2) = DataGridAbteilungen.Columns(2).Width

        ' The key is opened writable so the six values can be overwritten for the next Load.
        rkAbteilungen = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Abteilungen", True)
        rkAbteilungen.SetValue("Top", Me.Top)
        rkAbteilungen.SetValue("Left", Me.Left)
        rkAbteilungen.SetValue("Width", Me.Width)
        rkAbteilungen.SetValue("Height", Me.Height)
        rkAbteilungen.SetValue("Spalte1w", intSpalten(1))
        rkAbteilungen.SetValue("Spalte2w", intSpalten(2))
    Else
        ' Cancelling the close keeps the form open. FunkStop has already switched to the detail
        ' tab.
        e.Cancel = True
    End If
End Sub

'---------------------------------------------------------------------------------------
' Procedure : PopulateDataGridAbteilungen
' DateTime  : 01.02.2008 14:37
'---------------------------------------------------------------------------------------
'
Private Sub PopulateDataGridAbteilungen()
    Dim dtAbteilungen As DataTable
    Dim iCount As Integer

    Cursor.Current = Cursors.AppStarting

    ' Formatieren ist nur 1 mal nötig
    If Not bolFormatDataGridAbteilungen Then
        ' The first call places the grid below lblAbteilungen, with the label's X as the margin on
        ' both sides and 30 pixels between label and grid. Example: a label at (12, 10) on a 700 x
        ' 500 tab gives a grid 676 wide and 450 high, placed at (12, 40).
        TabPage1.Select()
        TabPage1.Controls.Add(DataGridAbteilungen)

        DataGridAbteilungen.Width = TabPage1.Width - 2 * lblAbteilungen.Location.X
        DataGridAbteilungen.Height = TabPage1.Height - 2 * lblAbteilungen.Location.Y - 30
        DataGridAbteilungen.Location = New System.Drawing.Point(lblAbteilungen.Location.X, lblAbteilungen.Location.Y + 30)

        DataGridFormatieren(DataGridAbteilungen)

        ' Handlers are attached by AddHandler because the grid is not a designer field. The
        ' one-time flag keeps them from being attached twice.
        AddHandler DataGridAbteilungen.DoubleClick, New EventHandler(AddressOf DataGridAbteilungen_DoubleClick)
        AddHandler DataGridAbteilungen.MouseDown, New System.Windows.Forms.MouseEventHandler( _
               AddressOf DataGridAbteilungen_MouseDown)
        AddHandler DataGridAbteilungen.CurrentCellChanged, New EventHandler(AddressOf DataGridAbteilungen_CurrentCellChanged)
        AddHandler DataGridAbteilungen.ColumnWidthChanged, New DataGridViewColumnEventHandler(AddressOf DataGridAbteilungen_ColumnWidthChanged)

        DataGridAbteilungen.Show()

        bolFormatDataGridAbteilungen = True

        ' Sortierspalte und Sortierrichtung initial vorbelegen
        intSortExpression = 1
        strSortDirection = "ASC"
    End If

    ' The search text is passed through fncText before SqlStringAbteilungen reads it into the
    ' query.
    txtSucheAbteilungName.Text = fncText(txtSucheAbteilungName.Text)

    ' Only the "MSSQL" branch reads data. For any other value of myDatabase the grid keeps its
    ' previous contents.
    If myDatabase = "MSSQL" Then
        Dim sqlConn As SqlConnection = New SqlConnection()
        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()

        ' One query string serves both the position search below and the grid fill, so intZeilenNr
        ' matches the grid's row order.
        SqlString = SqlStringAbteilungen()

        ' When a department is shown on TabPage2, the same ordered result is scanned for it.
        ' Example: for rows A, B, C and a text box showing B, intZeilenNr becomes 1. If there is
        ' no match, it ends equal to the row count, which TabControl1_Click treats as "select
        ' nothing".
        If txtAbteilungName.Text.Trim().Length > 0 Then
            Dim myCommand As SqlCommand = New SqlCommand

            Try
                myCommand.Connection = sqlConn
                myCommand.CommandText = SqlString
                Dim myReader As SqlDataReader = myCommand.ExecuteReader()
                intZeilenNr = 0

                While myReader.Read()
                    If myReader.GetString(1).Trim = fncText(txtAbteilungName.Text.Trim) Then
                        Exit While
                    End If
                    intZeilenNr = intZeilenNr + 1
                End While

                myReader.Close()
            Catch ex As Exception
                ' A failure of the position search is only reported, and the grid is still filled
                ' afterwards.
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
        End If

        ' Only the select part of the adapter is used here. Its text is replaced with the filtered
        ' list query, which returns id, name and Kommentar.
        Dim myDataAdapter As SqlDataAdapter = New SqlDataAdapter
        myDataAdapter = CreateSqlDataAdapter(sqlConn)
        myDataAdapter.SelectCommand.CommandText = SqlString
        myDataAdapter.SelectCommand.ExecuteReader()
        ' Fill opens a closed connection itself and closes it again, so it still runs after this
        ' Close.
        myDataAdapter.SelectCommand.Connection.Close()

        dtAbteilungen = New DataTable()
        ' The table uses the invariant culture, so it does not depend on the user's regional
        ' settings.
        dtAbteilungen.Locale = System.Globalization.CultureInfo.InvariantCulture
        iCount = myDataAdapter.Fill(dtAbteilungen)
        DataGridAbteilungen.DataSource = dtAbteilungen

        ' Examples: 0 rows gives "Keine Einträge gefunden", 1 row gives the singular "1 Eintrag
        ' gefunden", and 5 rows give "5 Einträge gefunden".
        If iCount = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf iCount > 1 Then
            ToolStripStatusLabel2.Text = iCount & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = iCount & " Eintrag gefunden"
        End If

        sqlConn.Close()

        ' The columns are formatted after binding because the grid generates them from the
        ' DataTable when DataSource is set.
        FormatDataGridAbteilungen()

    ElseIf myDatabase = "Pervasive" Then

    End If

    Cursor.Current = Cursors.Default
End Sub
'---------------------------------------------------------------------------------------
' Procedure : CreateSqlDataAdapter
' DateTime  : 20.07.2018
' Purpose   : MSSQL-DataAdapter
'---------------------------------------------------------------------------------------
'
Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
    ' Builds an adapter whose four commands share the given connection. AddWithKey makes Fill load
    ' key information as well. Each parameter is mapped to its source column, and the update and
    ' delete keys use DataRowVersion.Original, so a row is matched by its id as it was before the
    ' change. In this file only SelectCommand is used, after its text has been replaced.
    Dim adapter As SqlDataAdapter = New SqlDataAdapter()
    adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

    adapter.SelectCommand = New SqlCommand( _
        "SELECT AbteilungId, AbteilungName FROM mAbteilung", connection)
    adapter.InsertCommand = New SqlCommand( _
        "INSERT INTO mAbteilung (AbteilungId, AbteilungName) " & _
        "VALUES (@AbteilungId, @AbteilungName)", connection)
    adapter.UpdateCommand = New SqlCommand( _
        "UPDATE mAbteilung SET AbteilungId = @AbteilungId, AbteilungName = @AbteilungName WHERE ID = @oldAbteilungId", connection)
    adapter.DeleteCommand = New SqlCommand( _
        "DELETE FROM mAbteilung WHERE AbteilungId = @AbteilungId", connection)

    adapter.InsertCommand.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId")
    adapter.InsertCommand.Parameters.Add("@AbteilungName", SqlDbType.Int, 0, "AbteilungName")

    adapter.UpdateCommand.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId")
    adapter.UpdateCommand.Parameters.Add("@AbteilungName", SqlDbType.Int, 0, "AbteilungName")
    adapter.UpdateCommand.Parameters.Add("@oldAbteilungId", SqlDbType.Int, 0, "AbteilungId").SourceVersion = DataRowVersion.Original

    adapter.DeleteCommand.Parameters.Add("@AbteilungId", SqlDbType.Int, 0, "AbteilungId").SourceVersion = DataRowVersion.Original

    Return adapter
End Function
'---------------------------------------------------------------------------------------
' Procedure : SqlStringAbteilungen
' DateTime  : 2.07.2018
'---------------------------------------------------------------------------------------
'
Private Function SqlStringAbteilungen() As String

    ' Builds the list query for the current firm gFirma, with an optional prefix filter on the
    ' name and a sort taken from the header clicks. Example: gFirma 3, search "Ver" and sort 2
    ' DESC give "... where FirmaId = 3 AND AbteilungName like 'Ver%' ORDER BY Kommentar DESC".
    SqlString = "SELECT AbteilungId, AbteilungName, Kommentar FROM mAbteilung"
    SqlString &= " where FirmaId = " & gFirma

    If txtSucheAbteilungName.Text.Trim.Length > 0 Then
        ' Single quotes are doubled so they stay inside the SQL literal. For example, Haus'A
        ' becomes like 'Haus''A%'.
        SqlString &= " AND AbteilungName like '" & txtSucheAbteilungName.Text.Replace("'", "''") & "%'"
    End If

    ' The index comes from DataGridAbteilungen_MouseDown. Index 0, the hidden id column, falls to
    ' Case Else and sorts by name.
    Select Case intSortExpression
        Case 1
            SqlString &= " ORDER BY AbteilungName " & strSortDirection
        Case 2
            SqlString &= " ORDER BY Kommentar " & strSortDirection
        Case Else
            SqlString &= " ORDER BY AbteilungName " & strSortDirection
    End Select

    Return SqlString
End Function

'---------------------------------------------------------------------------------------
' Procedure : FormatDataGridAbteilungen
' DateTime  : 01.02.2008 14:18
'---------------------------------------------------------------------------------------
'
Private Sub FormatDataGridAbteilungen()
    Dim bolChangeAlt As Boolean

    bolChangeAlt = bolChange
    bolChange = False

    With Me.DataGridAbteilungen

        ' A grid without columns (not yet bound) is left alone. Once bound, the three-column query
        ' provides columns 0 to 2.
        If Me.DataGridAbteilungen.ColumnCount > 0 Then

            .Columns(0).Visible = False
            .Columns(0).Width = Math.Max(intSpalten(0), .Columns(0).MinimumWidth)
            .Columns(1).HeaderText = "Abteilung"
            .Columns(1).Width = intSpalten(1)
            .Columns(2).HeaderText = "Kommentar"
            .Columns(2).Width = intSpalten(2)

        End If
    End With

    bolChange = bolChangeAlt
End Sub

''' <summary>
''' Returns True on Cancel and after Yes with a failed save; both switch to the detail tab.
''' </summary>
Private Function FunkStop() As Boolean
    Dim bolReturn As Boolean

    bolReturn = False

    ' The user is only asked while btnNeu1 shows "Speichern", that is, in Edit or Neu mode.
    ' Otherwise the function returns False without a prompt.
    If btnNeu1.Text = "Speichern" Then
        Select Case MsgBox("Änderungen der Abteilung speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
            Case MsgBoxResult.Yes
                If DatenSpeichern() Then
                    strMode = ""
                    Seite1Sperren()
                Else
                    bolReturn = True
                    TabControl1.SelectedTab = TabPage2
                End If

            Case MsgBoxResult.No
                ' No returns to view mode without saving. The edited text stays in the boxes until
                ' the next DatenLesen.
                Seite1Sperren()
                strMode = ""

            Case MsgBoxResult.Cancel
                bolReturn = True
                TabControl1.SelectedTab = TabPage2
        End Select
    End If

    Return bolReturn
End Function

'---------------------------------------------------------------------------------------
' Procedure : DatenSpeichern()
' DateTime  : 01.02.2008 14:07
'---------------------------------------------------------------------------------------
'
Function DatenSpeichern() As Boolean
    ' Returns False when validation fails, when a duplicate name is found or when the write fails.
    ' It returns True after a save, and also when no branch runs, for example in "Edit" mode with
    ' intAbteilungId 0 or when myDatabase is not "MSSQL".
    Dim sqlUpdate As String
    Dim sqlSelect As String
    Dim sqlInsert As String
    Dim bolOK As Boolean
    ' A single timestamp is taken, so every UpdatedDate written by this call is the same.
    Dim d As Date = Date.Now

    bolOK = True

    If DatenUeberpruefung() Then
        Cursor.Current = Cursors.AppStarting

        '************************
        '   mAbteilung
        '************************
        If (strMode = "Edit") And (intAbteilungId > 0) Then

            ' The duplicate check for a rename looks only at other rows of the same firm, so
            ' saving the record under its own name passes.
            sqlSelect = "SELECT AbteilungId, AbteilungName from mAbteilung where AbteilungName = @AbteilungName"
            sqlSelect &= " AND FirmaId = " & gFirma
            sqlSelect &= " AND AbteilungId <> " & intAbteilungId
            If myDatabase = "MSSQL" Then
                Dim cnMSSQL As SqlConnection = New SqlConnection
                Dim cmdMSSQL As SqlCommand = New SqlCommand
                Dim comSelectMSSQL As SqlCommand = New SqlCommand
                cnMSSQL.ConnectionString = myConnectionString
                cnMSSQL.Open()
                comSelectMSSQL.Connection = cnMSSQL
                comSelectMSSQL.CommandText = sqlSelect
                comSelectMSSQL.Parameters.AddWithValue("@AbteilungName", Me.txtAbteilungName.Text.Trim)

                ' ExecuteScalar returns the first id that clashes, or Nothing when no row matches,
                ' and the comparison is then False. Example: renaming id 5 to a name already held
                ' by id 7 returns 7, so the user sees the message and the function returns False.
                If comSelectMSSQL.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Abteilung bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                    comSelectMSSQL.Dispose()
                    cnMSSQL.Close()
                    bolOK = False
                    Return False
                End If
                comSelectMSSQL.Dispose()

                ' Name, comment and date are passed as parameters, while the user id and the
                ' department id are written into the text.
                sqlUpdate = "UPDATE mAbteilung Set AbteilungName = @AbteilungName,"
                sqlUpdate += " Kommentar = @Kommentar,"
                sqlUpdate += " UpdatedBy = " & gUserId & ","
                sqlUpdate += " UpdatedDate = @UpdatedDate"
                sqlUpdate += " Where AbteilungId= " & intAbteilungId

                Try
                    cmdMSSQL.Connection = cnMSSQL
                    cmdMSSQL.CommandText = sqlUpdate
                    cmdMSSQL.Parameters.AddWithValue("@AbteilungName", fncText(txtAbteilungName.Text.Trim))
                    cmdMSSQL.Parameters.AddWithValue("@Kommentar", fncText(txtKommentar.Text))
                    cmdMSSQL.Parameters.AddWithValue("@UpdatedDate", d)
                    cmdMSSQL.ExecuteNonQuery()
                    cmdMSSQL.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Speichern in mAbteilung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    bolOK = False
                    ' Exit Function returns the function's unset result, which is False.
                    Exit Function
                End Try

                cnMSSQL.Close()
                cnMSSQL.Dispose()

                ' After a successful update the page goes back to view mode.
                Seite1Sperren()
                strMode = ""
            End If

            'Neueingabe
        ElseIf strMode = "Neu" Then

            ' A new name must not exist anywhere in the firm yet.
            sqlSelect = "SELECT AbteilungId from mAbteilung where AbteilungName = @AbteilungName"
            sqlSelect &= " and FirmaId = " & gFirma

            If myDatabase = "MSSQL" Then
                Dim cnMSSQL As SqlConnection = New SqlConnection
                Dim cmdMSSQL As SqlCommand = New SqlCommand
                Dim comSelectMSSQL As SqlCommand = New SqlCommand
                cnMSSQL.ConnectionString = myConnectionString
                cnMSSQL.Open()
                comSelectMSSQL.Connection = cnMSSQL
                comSelectMSSQL.CommandText = sqlSelect
                comSelectMSSQL.Parameters.AddWithValue("@AbteilungName", Me.txtAbteilungName.Text.Trim)

                If comSelectMSSQL.ExecuteScalar > 0 Then
                    Me.Refresh()
                    MsgBox("Abteilung bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                    comSelectMSSQL.Dispose()
                    cnMSSQL.Close()
                    bolOK = False
                    Return False
                End If

                ' AbteilungId is not in the column list. The new id is read back by name
                ' afterwards.
                sqlInsert = "Insert Into mAbteilung (FirmaId, AbteilungName, Kommentar, UpdatedBy, UpdatedDate, Status)"
                sqlInsert &= " Values (@FirmaId,@AbteilungName, @Kommentar, @UpdatedBy, @UpdatedDate, @Status) "

                Try
                    cmdMSSQL.Connection = cnMSSQL
                    cmdMSSQL.CommandText = sqlInsert
                    cmdMSSQL.Parameters.Add("@FirmaId", SqlDbType.Int, 4, "FirmaId").Value = gFirma
                    cmdMSSQL.Parameters.Add("@AbteilungName", SqlDbType.VarChar, 14, "AbteilungName").Value = fncText(txtAbteilungName.Text)
                    cmdMSSQL.Parameters.Add("@Kommentar", SqlDbType.VarChar, 50, "Kommentar").Value = fncText(txtKommentar.Text)
                    cmdMSSQL.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                    cmdMSSQL.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = d
                    cmdMSSQL.Parameters.Add("@Status", SqlDbType.Int, 8, "Status").Value = "0"

                    cmdMSSQL.ExecuteNonQuery()
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Catch ex As Exception
                    MsgBox("Fehler beim Speichern in mAbteilung: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    bolOK = False
                End Try

                cmdMSSQL.Dispose()
                cnMSSQL.Close()
                cnMSSQL.Dispose()

                ' The new id is loaded so that a later Edit save targets this row. Seite1Sperren
                ' also resets strMode to "".
                intAbteilungId = AbteilungIdLesen(txtAbteilungName.Text)
                Seite1Sperren()
            End If
        End If

        ' The caption follows the name in the text box whenever validation has passed.
        Me.Text = "Abteilungen bearbeiten - " & txtAbteilungName.Text
    Else
        ' When validation fails, the database is not touched at all.
        bolOK = False
    End If

    Cursor.Current = Cursors.Default

    Return bolOK
End Function
'---------------------------------------------------------------------------------------
' Procedure : DatenÜberprüfung
' DateTime  : 04.10.2005
' Purpose   : Überprüft Pflichtfelder
'---------------------------------------------------------------------------------------
'
Private Function DatenUeberpruefung() As Boolean
    ' Only the name is required, and a name of spaces only counts as empty.
    Dim bolOK As Boolean

    bolOK = True

    ' Abteilung
    If txtAbteilungName.Text.Trim().Length = 0 Then
        MsgBox("Bitte Abteilung erfassen!", MsgBoxStyle.Exclamation, "SIEMI")
        bolOK = False
    End If

    Return bolOK
End Function

Private Sub FelderNeu()

    ' Fields are cleared with bolChange off so the clearing does not raise Seite1Geaendert.
    ' bolChange is always set True at the end, so callers that need it off, such as DatenLesen,
    ' switch it off again afterwards.
    bolChange = False
    txtAbteilungName.Text = ""
    txtKommentar.Text = ""

    ' key felder
    intAbteilungId = 0

    bolChange = True
    Me.Text = "Abteilungen bearbeiten"
End Sub

Private Sub Seite1Geaendert()

    ' Only the first user change in view mode switches to Edit. Later changes, Neu mode and
    ' programmatic fills are ignored. Turning off navigation and delete keeps the unsaved record
    ' from being replaced.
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

Private Sub Seite1Sperren()
    ' Counterpart of Seite1Geaendert and of the Neu setup in btnNeu1_Click: it restores the
    ' view-mode captions and buttons and clears strMode.
    btnNeu1.Text = "Neu"
    btnClose1.Text = "Schliessen"
    btnDelete1.Enabled = True
    btnPrev1.Enabled = True
    btnNext1.Enabled = True
    btnFirst1.Enabled = True
    btnLast1.Enabled = True

    strMode = ""
End Sub

Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
    Dim strSuche As String
    Dim intZeile As Integer
    Dim intMax As Integer

    Try
        ' When the list tab is clicked, unsaved edits are resolved through FunkStop first. If it
        ' returns True, the selection is forced back to TabPage2.
        If TabControl1.SelectedIndex = 0 Then
            If Not FunkStop() Then
                Cursor.Current = Cursors.AppStarting

                ' Each tab has its own Esc and Enter buttons. On the list, Enter runs btnOK, which
                ' opens the current row.
                CancelButton = btnClose
                AcceptButton = btnOK
                ' Reset before the refill. PopulateDataGridAbteilungen only updates it while the
                ' detail name box is not empty.
                intZeilenNr = 0

                PopulateDataGridAbteilungen()

                ' Wenn keine Zeile, dann CurrentCell nicht setzen
                intMax = DataGridAbteilungen.BindingContext(DataGridAbteilungen.DataSource, _
                    DataGridAbteilungen.DataMember).Count

                ' Example: with 3 rows, an intZeilenNr of 3 (no match) or an empty grid leaves the
                ' selection unset, which avoids indexing past the last row.
                If intZeilenNr < intMax Then
                    DataGridAbteilungen.CurrentCell = DataGridAbteilungen.Rows(intZeilenNr).Cells(1)
                    DataGridAbteilungen.Rows(intZeilenNr).Selected = True
                End If
            Else
                TabControl1.SelectedTab = TabPage2
            End If
        ElseIf TabControl1.SelectedIndex = 1 Then
            ' Opening the detail tab loads the grid's current row, or the first row if there is no
            ' current row. With an empty grid the fields stay cleared.
            Cursor.Current = Cursors.AppStarting

            CancelButton = btnClose1
            AcceptButton = btnNeu1

            FelderNeu()

            intMax = DataGridAbteilungen.BindingContext(DataGridAbteilungen.DataSource, _
                    DataGridAbteilungen.DataMember).Count
            intZeile = DataGridAbteilungen.CurrentCellAddress.Y
            If intZeile >= 0 And intZeile < intMax Then
                strSuche = DataGridAbteilungen.Item(1, intZeile).Value
                DatenLesen(strSuche)
            ElseIf intMax > 0 Then
                strSuche = DataGridAbteilungen.Item(1, 0).Value
                DatenLesen(strSuche)
            Else
                strSuche = ""
            End If

            ToolStripStatusLabel2.Text = ""
            ' Whatever was loaded, the page starts in view mode.
            Seite1Sperren()
        End If
    Finally
        Cursor.Current = Cursors.Default
    End Try

End Sub

Public Sub DatenLesen(ByVal strSuche As String)
    Dim SQLStr As String
    Dim sqlConn As SqlConnection
    Dim sqlComm As SqlCommand

    ' A blank name leaves the fields and intAbteilungId unchanged. Otherwise the fields are
    ' cleared and the row with exactly this name in the current firm is loaded. If no row matches,
    ' the fields stay empty, intAbteilungId stays 0 and strAbteilungNameAlt becomes empty.
    If strSuche.Trim.Length > 0 Then
        FelderNeu()

        ' Switched off again because FelderNeu has just set it True, and filling the boxes below
        ' must not count as an edit.
        bolChange = False
        SQLStr = "SELECT AbteilungId, AbteilungName, Kommentar from mAbteilung"
        SQLStr &= " where FirmaId = " & gFirma
        SQLStr &= " AND AbteilungName = @AbteilungName"

        If myDatabase = "MSSQL" Then
            sqlConn = New SqlConnection()
            Dim daMSSQL As SqlDataAdapter = New SqlDataAdapter
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()
            Dim myDataReader As SqlDataReader

            sqlComm = New SqlCommand()
            sqlComm.Connection = sqlConn
            sqlComm.CommandText = SQLStr
            sqlComm.Parameters.AddWithValue("@AbteilungName", strSuche)

            myDataReader = sqlComm.ExecuteReader()

            Try
                While myDataReader.Read()
                    ' If several rows share the name, the values of the last row read remain.
                    If myDataReader.IsDBNull(0) Then intAbteilungId = 0 Else intAbteilungId = myDataReader.GetInt32(0)
                    If myDataReader.IsDBNull(1) Then txtAbteilungName.Text = "" Else txtAbteilungName.Text = myDataReader.GetString(1)
                    If myDataReader.IsDBNull(2) Then txtKommentar.Text = "" Else txtKommentar.Text = myDataReader.GetString(2)
                End While

                myDataReader.Close()

                '*******************************
                '   Abteilungsname alt
                '   zur Wiederherstellung
                '*******************************
                strAbteilungNameAlt = fncText(txtAbteilungName.Text.Trim)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            ' The connection is closed only after the reader, whether or not reading failed.
            sqlConn.Close()
            sqlConn.Dispose()
        End If

        ' From here on, typing in the fields switches the page to Edit mode.
        bolChange = True
        Me.Text = "Abteilungen bearbeiten - " & txtAbteilungName.Text
    End If
End Sub

Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
End Sub

Private Sub DataGridAbteilungen_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim strSuche As String
    Dim intZeile As Integer
    Dim intMax As Integer

    '*********************************
    '   angeklickte Zeile lesen und 
    '   Werte setzen
    '*********************************
    intMax = DataGridAbteilungen.BindingContext(DataGridAbteilungen.DataSource, _
                    DataGridAbteilungen.DataMember).Count
    ' Opens the current grid row on the detail tab. If there is no valid current row, the tab
    ' still switches and shows the previous contents.
    intZeile = DataGridAbteilungen.CurrentCellAddress.Y
    If intZeile >= 0 And intZeile < intMax Then
        strSuche = DataGridAbteilungen.Item(1, intZeile).Value
        DatenLesen(strSuche)
    End If

    ' A programmatic tab change does not raise TabControl1.Click, so the buttons and the status
    ' text are set here instead.
    TabControl1.SelectedTab = TabPage2
    ToolStripStatusLabel2.Text = ""

    CancelButton = btnClose1
    AcceptButton = btnNeu1
End Sub

Private Sub DataGridAbteilungen_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim strSuche As String
    Dim intZeile As Integer
    Dim intMax As Integer

    '*********************************
    '   angeklickte Zeile lesen und 
    '   Werte setzen
    '*********************************
    intMax = DataGridAbteilungen.BindingContext(DataGridAbteilungen.DataSource, _
                    DataGridAbteilungen.DataMember).Count
    ' Each move of the current cell loads that row into the detail fields at once and returns to
    ' view mode, so the detail tab already shows the selected department.
    intZeile = DataGridAbteilungen.CurrentCellAddress.Y
    If intZeile >= 0 And intZeile < intMax Then
        strSuche = DataGridAbteilungen.Item(1, intZeile).Value
        DatenLesen(strSuche)
        Seite1Sperren()
    End If
End Sub

Private Sub DataGridAbteilungen_ColumnWidthChanged(ByVal sender As Object, _
     ByVal e As System.EventArgs)
    Dim iCount As Short

    ' The widths of the two visible columns are recorded only for user resizing, which means only
    ' while bolChange is True.
    If bolChange Then
        For iCount = 1 To 2
            intSpalten(iCount) = DataGridAbteilungen.Columns(iCount).Width
        Next
    End If
End Sub

Private Sub DataGridAbteilungen_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ' A header click records the column index and the direction for the next query, flipping
    ' relative to the grid's current SortOrder. Example: if the grid is ascending and the user
    ' clicks the Kommentar header (index 2), the result is intSortExpression 2 and "DESC". None
    ' and Descending both lead to "ASC".
    Dim hti As DataGridView.HitTestInfo = DataGridAbteilungen.HitTest(e.X, e.Y)

    If hti.Type = DataGridViewHitTestType.ColumnHeader Then
        intSortExpression = hti.ColumnIndex

        If DataGridAbteilungen.SortOrder = System.Windows.Forms.SortOrder.None Then
            strSortDirection = "ASC"
        ElseIf DataGridAbteilungen.SortOrder = SortOrder.Ascending Then
            strSortDirection = "DESC"
        Else
            strSortDirection = "ASC"
        End If
    End If
End Sub

Private Sub btnFirst1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
    Dim sqlConn As SqlConnection = New SqlConnection()
    Dim myCommand As SqlCommand = New SqlCommand()
    Dim SQLStr As String
    Dim strAbteilungName As String
    Dim bolFound As Boolean

    ' Loads the first row of the list query, so "first" follows the current filter and sort.
    Cursor.Current = Cursors.AppStarting

    SQLStr = SqlStringAbteilungen()

    sqlConn.ConnectionString = myConnectionString
    sqlConn.Open()

    Try
        Dim myReader As SqlDataReader

        myCommand.Connection = sqlConn
        myCommand.CommandText = SQLStr
        myReader = myCommand.ExecuteReader()
        bolFound = False
        strAbteilungName = ""

        ' The loop body exits after one row, so only the first row is read. An empty result leaves
        ' the record unchanged.
        While Not bolFound And myReader.Read()
            strAbteilungName = myReader.GetString(1)
            bolFound = True
            Exit While
        End While

        myReader.Close()

        If bolFound Then
            DatenLesen(strAbteilungName)
        End If
    Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
    End Try

    sqlConn.Close()
    sqlConn.Dispose()

    Cursor.Current = Cursors.Default
End Sub

''' <summary>
''' Walks the ordered result while remembering the name seen before the current one. Example: for A,
''' B, C with B shown, A is loaded. When the current record is the first row, the name keeps its
''' start value, so the same record is reloaded. If the current name is not in the result, nothing
''' is loaded.
''' </summary>
Private Sub btnPrev1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev1.Click
    Dim sqlConn As SqlConnection = New SqlConnection()
    Dim myCommand As SqlCommand = New SqlCommand()
    Dim SQLStr As String
    Dim strAbteilungName As String
    Dim myReader As SqlDataReader
    Dim bolFound As Boolean

    Cursor.Current = Cursors.AppStarting

    SQLStr = SqlStringAbteilungen()

    sqlConn.ConnectionString = myConnectionString
    sqlConn.Open()

    Try
        bolFound = False
        myCommand.Connection = sqlConn
        myCommand.CommandText = SQLStr
        myReader = myCommand.ExecuteReader()
        strAbteilungName = txtAbteilungName.Text.Trim

        While Not bolFound And myReader.Read()

            If myReader.GetString(1).Trim = txtAbteilungName.Text.Trim Then
                bolFound = True
                Exit While
            End If

            strAbteilungName = myReader.GetString(1)
        End While

        myReader.Close()

        If bolFound Then
            DatenLesen(strAbteilungName)
        End If
    Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
    End Try

    sqlConn.Close()
    sqlConn.Dispose()

    Cursor.Current = Cursors.Default
End Sub

''' <summary>
''' Finds the current name and reads one row further. Example: for A, B, C with B shown, C is
''' loaded. When the current record is the last row, the extra Read fails and nothing changes.
''' </summary>
Private Sub btnNext1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext1.Click
    Dim sqlConn As SqlConnection = New SqlConnection()
    Dim myCommand As SqlCommand = New SqlCommand()
    Dim SQLStr As String
    Dim strAbteilungName As String
    Dim bolFound As Boolean

    Cursor.Current = Cursors.AppStarting

    SQLStr = SqlStringAbteilungen()

    sqlConn.ConnectionString = myConnectionString
    sqlConn.Open()

    Try
        Dim myReader As SqlDataReader

        myCommand.Connection = sqlConn
        myCommand.CommandText = SQLStr
        myReader = myCommand.ExecuteReader()
        bolFound = False
        strAbteilungName = fncText(txtAbteilungName.Text.Trim)

        While Not bolFound And myReader.Read()

            If myReader.GetString(1).Trim = strAbteilungName Then
                ' falls es nur einen geben sollte
                If Not myReader.Read Then
                    Exit While
                End If

                strAbteilungName = myReader.GetString(1)
                bolFound = True
                Exit While
            End If

        End While

        myReader.Close()

        If bolFound Then
            DatenLesen(strAbteilungName)
        End If
    Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
    End Try

    sqlConn.Close()
    sqlConn.Dispose()

    Cursor.Current = Cursors.Default
End Sub

''' <summary>
''' Reads the whole result and keeps the name of the last row whose id is not null. An empty result
''' leaves the record as it was.
''' </summary>
Private Sub btnLast1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLast1.Click
    Dim sqlConn As SqlConnection = New SqlConnection()
    Dim myCommand As SqlCommand = New SqlCommand()
    Dim SQLStr As String
    Dim strAbteilungName As String

    Cursor.Current = Cursors.AppStarting

    SQLStr = SqlStringAbteilungen()
    sqlConn.ConnectionString = myConnectionString
    sqlConn.Open()

    Try
        Dim myReader As SqlDataReader

        myCommand.Connection = sqlConn
        myCommand.CommandText = SQLStr
        myReader = myCommand.ExecuteReader()
        strAbteilungName = ""

        While myReader.Read()

            If Not myReader.IsDBNull(0) Then
                strAbteilungName = myReader.GetString(1)
            End If
        End While

        myReader.Close()

        If strAbteilungName.Trim.Length > 0 Then
            DatenLesen(strAbteilungName)
        End If
    Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
    End Try

    sqlConn.Close()
    sqlConn.Dispose()

    Cursor.Current = Cursors.Default
End Sub

Private Sub btnClose1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose1.Click

    ' Abbrechen discards the edit by reloading strAbteilungNameAlt. In Neu mode that is the record
    ' shown before Neu was pressed, and in Edit mode it is the record as last loaded.
    If btnClose1.Text = "Abbrechen" Then
        Seite1Sperren()
        DatenLesen(strAbteilungNameAlt)
    Else
        Me.Close()
    End If

End Sub

Private Sub btnNeu1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
    ' The button has two roles. As "Speichern" it saves, and if the save fails the mode stays, so
    ' the user can correct the input. As "Neu" it remembers the current name for cancel, clears
    ' the fields and enters Neu mode.
    If btnNeu1.Text = "Speichern" Then
        If DatenSpeichern() Then
            strMode = ""
        End If
    Else
        strAbteilungNameAlt = fncText(txtAbteilungName.Text.Trim)

        intAbteilungId = 0
        FelderNeu()
        ' The mode is set after FelderNeu. Because Seite1Geaendert only acts when strMode is "",
        ' typing in Neu mode never changes the mode to Edit.
        strMode = "Neu"
        btnNeu1.Text = "Speichern"
        btnClose1.Text = "Abbrechen"
        btnDelete1.Enabled = False
        btnPrev1.Enabled = False
        btnNext1.Enabled = False
        btnLast1.Enabled = False
        btnFirst1.Enabled = False
        txtAbteilungName.Focus()
    End If
End Sub

Private Sub btnDelete1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
    ' The local strAbteilungNameAlt hides the field. Here it holds the neighbouring name to show
    ' once the delete has finished.
    Dim strAbteilungName As String
    Dim strAbteilungNameAlt As String
    Dim lngAbteilungId As Integer
    Dim sqlSelect As String
    Dim bolFound As Boolean
    Dim bolOk As Boolean = True

    strAbteilungNameAlt = ""
    ' Called from btnDel_Click the name comes from the grid row (or the first row); otherwise it
    ' comes from the detail text box.
    If strTabWoher = "Seite1" Then
        Dim intMax As Integer
        Dim intZeile As Integer

        intMax = DataGridAbteilungen.BindingContext(DataGridAbteilungen.DataSource, _
                    DataGridAbteilungen.DataMember).Count
        intZeile = DataGridAbteilungen.CurrentCellAddress.Y
        If intZeile >= 0 And intZeile < intMax Then
            strAbteilungName = DataGridAbteilungen.Item(1, intZeile).Value
        ElseIf intMax > 0 Then
            strAbteilungName = DataGridAbteilungen.Item(1, 0).Value
        Else
            strAbteilungName = ""
        End If
    Else
        strAbteilungName = txtAbteilungName.Text.Trim
    End If

    If strAbteilungName.Trim.Length = 0 Then
        MsgBox("Bitte eine Abteilung wählen!", MsgBoxStyle.Exclamation, "SIEMI")
        Exit Sub
    End If

    ' The id is looked up before the confirmation and is used for the reference checks in
    ' employees and projects.
    lngAbteilungId = AbteilungIdLesen(strAbteilungName)

    If MsgBox("Wollen Sie die Abteilung '" & strAbteilungName & "' wirklich löschen?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

        Cursor.Current = Cursors.AppStarting

        If myDatabase = "MSSQL" Then
            Dim cnMSSQL As SqlConnection = New SqlConnection
            Dim daMSSQL As SqlDataAdapter = New SqlDataAdapter
            Dim comSelectMSSQL As SqlCommand = New SqlCommand
            Dim comDeleteMSSQL As SqlCommand = New SqlCommand
            cnMSSQL.ConnectionString = myConnectionString
            cnMSSQL.Open()

            '***********************************************************
            ' lesen AbteilungName zur Anzeige nach delete
            '***********************************************************
            sqlSelect = "SELECT AbteilungName FROM mAbteilung "
            sqlSelect &= " ORDER BY AbteilungName"

            Try
                comSelectMSSQL.Connection = cnMSSQL
                comSelectMSSQL.CommandText = sqlSelect
                Dim myReader As SqlDataReader
                myReader = comSelectMSSQL.ExecuteReader()
                bolFound = False

                If myReader.HasRows Then
                    ' Finds the name just before the one being deleted in alphabetical order.
                    ' Example: for A, B, C, deleting B gives A, while deleting A gives an empty
                    ' name, so the fields are cleared afterwards.
                    While Not bolFound And myReader.Read()
                        If Not myReader.IsDBNull(0) Then
                            If myReader.GetString(0) = strAbteilungName Then
                                Exit While
                            Else
                                strAbteilungNameAlt = myReader.GetString(0)
                            End If
                        End If
                    End While
                Else
                    strAbteilungNameAlt = ""
                End If

                myReader.Close()
                comSelectMSSQL.Dispose()
            Catch ex As Exception
                strAbteilungNameAlt = ""
            End Try

            '*********************************
            '   Abteilung aus Mitarbeiter
            '*********************************
            bolOk = True
            ' A department that is still referenced by an employee row and then by a project row
            ' is not deleted. Either match sets bolOk to False.
            sqlSelect = "SELECT AbteilungId FROM mMitarbeiter "
            sqlSelect &= " where AbteilungId = " & lngAbteilungId
            Try
                comSelectMSSQL.Connection = cnMSSQL
                comSelectMSSQL.CommandText = sqlSelect

                If comSelectMSSQL.ExecuteScalar > 0 Then
                    MsgBox("Abteilung wird noch in Mitarbeiter verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                    bolOk = False
                End If
            Catch ex As Exception
                strAbteilungNameAlt = ""
            End Try

            '*********************************
            '   AbteilungId Projekte?
            '*********************************
            If bolOk Then
                sqlSelect = "SELECT AbteilungId FROM mProjekte "
                sqlSelect &= " where AbteilungId = " & lngAbteilungId
                Try
                    comSelectMSSQL.Connection = cnMSSQL
                    comSelectMSSQL.CommandText = sqlSelect

                    If comSelectMSSQL.ExecuteScalar > 0 Then
                        MsgBox("Abteilung wird noch in " & gProjektBezeichnungMZ & " verwendet und kann nicht gelöscht werden!", MsgBoxStyle.Exclamation, "SIEMI")
                        bolOk = False
                    End If
                Catch ex As Exception
                    strAbteilungNameAlt = ""
                End Try
            End If

            If bolOk Then

                ' The row is deleted by name within the current firm.
                sqlSelect = "DELETE FROM mAbteilung Where AbteilungName = @AbteilungName"
                sqlSelect &= " AND FirmaId = " & gFirma

                Try
                    comDeleteMSSQL.Connection = cnMSSQL
                    comDeleteMSSQL.CommandText = sqlSelect
                    comDeleteMSSQL.Parameters.AddWithValue("@AbteilungName", strAbteilungName)
                    comDeleteMSSQL.ExecuteNonQuery()
                    comDeleteMSSQL.Dispose()
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen der Abteilung: " & ex.Message, MsgBoxStyle.Exclamation, "SIEMI")
                    Exit Sub
                End Try

                ' After the delete the editor shows the neighbouring department, or empty fields
                ' if there is none.
                If strAbteilungNameAlt.Trim.Length > 0 Then
                    DatenLesen(strAbteilungNameAlt)
                Else
                    FelderNeu()
                End If

            End If

            cnMSSQL.Close()
            cnMSSQL.Dispose()
        ElseIf myDatabase = "Pervasive" Then

        End If
        Cursor.Current = Cursors.Default
    End If
End Sub

Private Sub btnAlle_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAlle.Click
    ' Clears the filter and reloads the full list for the firm.
    Me.Text = "Abteilungen bearbeiten"
    txtSucheAbteilungName.Text = ""
    PopulateDataGridAbteilungen()
End Sub

Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Enter on the list tab behaves exactly like a double-click on the current row.
    DataGridAbteilungen_DoubleClick(sender, e)
End Sub

Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Resize
    GitterFormatieren()
End Sub
Public Sub GitterFormatieren()
    ' Same geometry rule as the first layout in PopulateDataGridAbteilungen: label X as the side
    ' margin, and the grid 30 pixels below the label.
    DataGridAbteilungen.Width = TabPage1.Width - 2 * lblAbteilungen.Location.X
    DataGridAbteilungen.Height = TabPage1.Height - 2 * lblAbteilungen.Location.Y - 30
    DataGridAbteilungen.Location = New System.Drawing.Point(lblAbteilungen.Location.X, lblAbteilungen.Location.Y + 30)
End Sub

Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click
    ' The tab is switched in code, which does not raise TabControl1.Click, so the fields are not
    ' loaded before btnNeu1_Click clears them.
    TabControl1.SelectedTab = TabPage2
    btnNeu1_Click(sender, e)
End Sub

Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
    Dim intZeile As Integer

    ' The row is remembered so the selection can move to the row above after the refill. Example:
    ' deleting at index 3 selects index 2, and deleting at index 0 selects nothing. The list is
    ' refilled even if the delete was declined.
    intZeile = DataGridAbteilungen.CurrentCellAddress.Y
    strTabWoher = "Seite1"
    btnDelete1_Click(sender, e)
    ' Restored right away so that a later delete from TabPage2 uses the text box again.
    strTabWoher = "Seite2"
    PopulateDataGridAbteilungen()

    If intZeile - 1 >= 0 Then
        DataGridAbteilungen.CurrentCell = DataGridAbteilungen.Rows(intZeile - 1).Cells(1)
        DataGridAbteilungen.Rows(intZeile - 1).Selected = True
    End If

End Sub

Private Sub on_enter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles txtAbteilungName.Enter, txtKommentar.Enter, txtSucheAbteilungName.Enter
    ' The whole text of the focused box is selected, so typing replaces it.
    sender.selectAll()
End Sub
'---------------------------------------------------------------------------------------
' Procedure : txtSucheAbteilungName_ValueChanged
' DateTime  : 02.05.2005 17:36
' Purpose   : neu lesen anstossen
'---------------------------------------------------------------------------------------
'
Private Sub txtSucheAbteilungName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucheAbteilungName.ValueChanged
    ' Every change to the search text runs the list query again.
    PopulateDataGridAbteilungen()
    Me.Text = "Abteilungen bearbeiten"
End Sub
Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles txtAbteilungName.ValueChanged, txtKommentar.ValueChanged
    ' Changes in either detail field go through Seite1Geaendert, which decides whether they start
    ' Edit mode.
    Seite1Geaendert()
End Sub

Private Sub frmAbteilungen_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ' The status strip is split 1/6, 4/6 and 1/6 of the form width. Example: a width of 900 gives
    ' 150, 582 (600 minus 18) and 150.
    ToolStripStatusLabel1.Width = CInt(Math.Round(Me.Width / 6))
    ToolStripStatusLabel2.Width = CInt(Math.Round(Me.Width / 6 * 4) - 18)
    ToolStripStatusLabel3.Width = CInt(Math.Round(Me.Width / 6))

    ' Keeps the grid sized to TabPage1 with the same rule as GitterFormatieren.
    DataGridAbteilungen.Width = TabPage1.Width - 2 * lblAbteilungen.Location.X
    DataGridAbteilungen.Height = TabPage1.Height - 2 * lblAbteilungen.Location.Y - 30
    DataGridAbteilungen.Location = New System.Drawing.Point(lblAbteilungen.Location.X, lblAbteilungen.Location.Y + 30)
End Sub
Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) _
Handles txtAbteilungName.AfterEnterEditMode, _
 txtKommentar.AfterEnterEditMode, _
  txtSucheAbteilungName.AfterEnterEditMode
    ' Also selects all text when the box enters edit mode.
    sender.selectall()
End Sub
End Class
