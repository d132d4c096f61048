' Maintains the country table dLand, joined to the language table mSprache, through two tab pages.
' Page one holds a grid built at run time that shows the filtered and sorted query from
' SqlStringLaender. Page two shows one record in txtCode, cmbSprache and txtName, and its
' first/previous/next/last buttons re-run that same filtered query to move between records. Fields
' carry the shared state: strMode ("", "Edit", "Neu") and the captions "Speichern"/"Abbrechen"
' mark a pending edit, bolChange mutes change handling while code fills controls, and
' intLandId/intLandIdAlt hold the shown and the previous record. Window bounds and three column
' widths come from the current user's registry key on load and are written back on closing.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class frmLaender
    Private intZeilenNr As Integer
    ''' <summary>
    ''' Six slots, indexes 0 to 5. Slots 1 to 3 hold the widths of the Code, Sprache and Name grid
    ''' columns. Slots 0 and 4 belong to the hidden LandID and SpracheId columns and stay 0.
    ''' </summary>
    Private intSpalten(5) As Integer
    ''' <summary>
    ''' Shared between methods: SqlStringLaender writes it and ZeileMarkieren executes it, so the
    ''' query must be built before a row is marked.
    ''' </summary>
    Private SqlString As String
    Private intLandId As Integer
    ''' <summary>
    ''' "" means no pending change, "Edit" means the user changed a loaded record, and "Neu" means a
    ''' new record was started with btnNeu1. DatenSpeichern picks UPDATE or INSERT from this value.
    ''' </summary>
    Private strMode As String
    ''' <summary>
    ''' LandId that was shown before an edit or new record began, so that Abbrechen can reload it.
    ''' It is stored as text and converted back when passed to DatenLesen.
    ''' </summary>
    Private intLandIdAlt As String
    Private strLandAlt As String
    Private strCodeAlt As String
    ''' <summary>
    ''' "Seite1" only while btnDel runs btnDelete1_Click, which then takes the record from the grid
    ''' row; any other value makes it use the detail fields.
    ''' </summary>
    Private strTabWoher As String
    ''' <summary>
    ''' Kept False while code fills controls, so that the ValueChanged handlers do not switch to
    ''' Edit mode and ColumnWidthChanged does not store widths.
    ''' </summary>
    Private bolChange As Boolean
    ''' <summary>
    ''' Column index of the last clicked grid header: 1 sorts by Code, 2 by language, and any other
    ''' value, including the initial 0, sorts by Name.
    ''' </summary>
    Private intSortexpression As Int16
    ''' <summary>
    ''' Holds only the literals "ASC" or "DESC", which are pasted into the ORDER BY clause.
    ''' </summary>
    Private strSortDirection As String
    ''' <summary>
    ''' Set once the runtime grid has been added to TabPage1 and wired, so that later refills only
    ''' re-query.
    ''' </summary>
    Private bolFormatDataGridLaender As Boolean
    Private DataGridLaender As New DataGridView

    Private Sub frmLaender_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim intLeft As Integer
        Dim intTop As Integer
        Dim intWidth As Integer
        Dim intHeight As Integer

        ' Stored settings are read only when funcRegistry returns True for these arguments;
        ' otherwise control falls through to the defaults at L0.
        If funcRegistry("CurrentUser", "Laender", "Left", "IXRERA") Then
            Dim key As Microsoft.Win32.RegistryKey = _
                Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Laender", True)
            ' Any failure while reading, such as a missing key (GetValue on Nothing) or a value
            ' that does not convert to Integer, jumps to L0. All bounds and widths are then reset
            ' together rather than mixed.
            On Error GoTo L0

            intLeft = key.GetValue("Left")
            intTop = key.GetValue("Top")
            intWidth = key.GetValue("Width")
            intHeight = key.GetValue("Height")
            ' The hidden columns 0 and 4 keep width 0 here; FormatDataGridLaender raises them to
            ' their minimum width.
            intSpalten(0) = 0
            intSpalten(1) = key.GetValue("Spalte1w")
            intSpalten(2) = key.GetValue("Spalte2w")
            intSpalten(3) = key.GetValue("Spalte3w")
            intSpalten(4) = 0

            key = Nothing
            GoTo L1
        End If
' Defaults: a 930 x 500 window at the top-left corner, with 100, 200 and 400 pixels for Code,
' Sprache and Name.
L0:
        intLeft = 0
        intTop = 0
        intWidth = 930
        intHeight = 500
        intSpalten(0) = 0
        intSpalten(1) = 100
        intSpalten(2) = 200
        intSpalten(3) = 400
        intSpalten(4) = 0
L1:
        Me.Left = intLeft
        Me.Top = intTop
        Me.Width = intWidth
        Me.Height = intHeight
        ' Forces the restored state so that the bounds just assigned are the ones shown.
        WindowState = FormWindowState.Normal

        ' When gSIEMIStation is set, creating and deleting are blocked on both tabs; Seite1Sperren
        ' and Seite1Geaendert check the same flag, so the delete button and Edit mode stay off
        ' later as well.
        If gSIEMIStation = True Then
            Me.btnNeu.Enabled = False
            Me.btnDel.Enabled = False
            Me.btnNeu1.Enabled = False
            Me.btnDelete1.Enabled = False
        End If

        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripStatusLabel3.Text = ""

        ' Startup order: bolChange stays False while the language lists and the grid are filled,
        ' then strMode and the button captions are reset, and only the final line re-enables
        ' change tracking for the user's own edits.
        bolChange = False
        PopulateSprache()
        bolFormatDataGridLaender = False
        PopulateDataGridLaender()
        strMode = ""
        strTabWoher = "Seite2"
        Seite1Sperren()
        Me.txtSucheCode.Focus()
        bolChange = True
    End Sub

    ''' <summary>
    ''' Closing is vetoed when the user cancels the save prompt or the save fails. The widths are
    ''' then read from grid columns 1 to 3, which must exist by now.
    ''' </summary>
    Private Sub frmLaender_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If FunkStop() = True Then
            e.Cancel = True
            Exit Sub
        End If
        intSpalten(0) = 0
        ' Widths are taken from the live grid here, so a resize made without the sort column set
        ' is also saved.
        intSpalten(1) = DataGridLaender.Columns(1).Width
        intSpalten(2) = DataGridLaender.Columns(2).Width
        intSpalten(3) = DataGridLaender.Columns(3).Width
        intSpalten(4) = 0

        ' OpenSubKey does not create the key; the writes below expect it to exist already.
        Dim key As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\Laender", True)
        key.SetValue("Top", Me.Top)
        key.SetValue("Left", Me.Left)
        key.SetValue("Width", Me.Width)
        key.SetValue("Height", Me.Height)
        key.SetValue("Spalte1w", intSpalten(1))
        key.SetValue("Spalte2w", intSpalten(2))
        key.SetValue("Spalte3w", intSpalten(3))
    End Sub

#Region "DataGridLänder"

    ''' <summary>
    ''' Refills the grid from the current search fields and sort settings, sets the hit count in the
    ''' status bar and reapplies column titles and widths. It runs on load, on every search change,
    ''' when returning to the grid tab and after a delete.
    ''' </summary>
    Private Sub PopulateDataGridLaender()
        Cursor.Current = Cursors.AppStarting
        ' Cleared so that ColumnWidthChanged, which is raised while the grid is bound and
        ' formatted, does not overwrite the stored widths. This method does not set it back.
        bolChange = False

        ' First call only: the grid is placed on TabPage1, its event handlers are attached once,
        ' and sorting starts at case 0 (by Name) ascending.
        If bolFormatDataGridLaender = False Then
            TabPage1.Select()
            TabPage1.Controls.Add(DataGridLaender)

            ' The grid is laid out around lblSucheCode. For example, with the label at (12, 10) on
            ' a 900 x 450 page, the grid is 876 wide and 450 - 20 - 30 = 400 high, placed at (12,
            ' 40). GitterFormatieren repeats the same calculation on resize.
            DataGridLaender.Width = TabPage1.Width - 2 * Me.lblSucheCode.Location.X
            DataGridLaender.Height = TabPage1.Height - 2 * Me.lblSucheCode.Location.Y - 30
            DataGridLaender.Location = New System.Drawing.Point(Me.lblSucheCode.Location.X, Me.lblSucheCode.Location.Y + 30)
            DataGridFormatieren(DataGridLaender)

            AddHandler DataGridLaender.DoubleClick, AddressOf Me.DataGridLaender_DoubleClick
            AddHandler DataGridLaender.MouseDown, AddressOf Me.DataGridLaender_MouseDown
            AddHandler DataGridLaender.CurrentCellChanged, AddressOf Me.DataGridLaender_CurrentCellChanged
            AddHandler DataGridLaender.ColumnWidthChanged, AddressOf Me.DataGridLaender_ColumnWidthChanged
            DataGridLaender.Show()
            bolFormatDataGridLaender = True
            intSortexpression = 0
            strSortDirection = "ASC"
        End If

        ' The search code is passed through fncText and written back, so the box shows the same
        ' text that the LIKE parameter uses.
        txtSucheCode.Text = fncText(txtSucheCode.Text)
        txtSucheName.Text = txtSucheName.Text
        ' Only the MSSQL setting queries anything; with any other database value the grid keeps
        ' its previous contents.
        If myDatabase = "MSSQL" Then
            Dim SqlConnection1 As New SqlConnection

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            ' Must run before ZeileMarkieren, which executes the SqlString field this call sets.
            SqlString = SqlStringLaender()
            ZeileMarkieren()

            Dim SqlDataAdapter1 As New SqlDataAdapter
            ' Only the SelectCommand of the returned adapter is used here; its text is replaced by
            ' the filtered query and the search parameters are attached to it.
            SqlDataAdapter1 = CreateSqlDataAdapter(SqlConnection1)
            SqlDataAdapter1.SelectCommand.CommandText = SqlString
            SucheParameterSetzen(SqlDataAdapter1.SelectCommand)

            SqlDataAdapter1.SelectCommand.ExecuteReader()
            SqlDataAdapter1.SelectCommand.Connection.Close()

            Dim DataTable1 As New DataTable
            ' The table is built with the invariant culture, so it does not depend on the user's
            ' regional settings.
            DataTable1.Locale = System.Globalization.CultureInfo.InvariantCulture

            ' The table is bound after Fill (Mono's grid takes no columns that Fill adds to a bound
            ' table), so the grid columns exist by the time FormatDataGridLaender runs below. Fill opens
            ' the closed connection for the fill and closes it again.

            Dim intAnzahl As Integer

            intAnzahl = SqlDataAdapter1.Fill(DataTable1)
            DataGridLaender.DataSource = DataTable1

            ' Status text examples: 0 rows gives "Keine Einträge gefunden", 1 row gives "1 Eintrag
            ' gefunden" and 5 rows give "5 Einträge gefunden".
            If intAnzahl = 0 Then
                ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
            ElseIf intAnzahl > 1 Then
                ToolStripStatusLabel2.Text = intAnzahl & " Einträge gefunden"
            Else
                ToolStripStatusLabel2.Text = intAnzahl & " Eintrag gefunden"
            End If
            SqlConnection1.Close()
            FormatDataGridLaender()
        ElseIf myDatabase = "Pervasive" Then

        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Column order is fixed: LandID, Code, SpracheName, Name, SpracheId. The grid hides indexes 0
    ''' and 4, and every reader in this form uses GetString(1) to GetString(3) for code, language
    ''' and name. The method also leaves the text in the SqlString field.
    ''' </summary>
    Private Function SqlStringLaender() As String
        SqlString = "SELECT dLand.LandID, dLand.Code, mSprache.SpracheName, dLand.Name, dLand.SpracheId FROM dLand inner join mSprache on dLand.SpracheId = mSprache.SpracheId "

        ' A code filter takes priority. With a code, the name is appended through @SucheName; with
        ' only a name, @SucheNameText is used. The language always matches exactly. For example,
        ' code "D" plus language "deutsch" gives WHERE Code LIKE @SucheCode AND SpracheName =
        ' @SucheSprache.
        If Me.txtSucheCode.Text.Trim.Length > 0 Then
            SqlString &= " Where dLand.Code like @SucheCode"

            If Me.cmbSucheSprache.Text.Trim.Length > 0 Then
                SqlString &= " AND mSprache.SpracheName = @SucheSprache"
            End If

            If Me.txtSucheName.Text.Trim.Length > 0 Then
                SqlString &= " AND dLand.Name like @SucheName"
            End If
        ElseIf Me.txtSucheName.Text.Trim.Length > 0 Then
            SqlString &= " Where dLand.Name like @SucheNameText"

            If Me.cmbSucheSprache.Text.Trim.Length > 0 Then
                SqlString &= " AND mSprache.SpracheName = @SucheSprache"
            End If
        ElseIf Me.cmbSucheSprache.Text.Trim.Length > 0 Then
            SqlString &= " Where mSprache.SpracheName = @SucheSprache"
        End If

        ' Only the chosen first sort column takes strSortDirection; the two tie-break columns
        ' always sort ascending. Header clicks on columns 3 or 4, like the initial 0, fall to the
        ' Name order.
        Select Case intSortexpression
            Case 1
                SqlString &= " ORDER BY dLand.Code " & strSortDirection & ", mSprache.SpracheName, dLand.Name"
            Case 2
                SqlString &= " ORDER BY mSprache.SpracheName " & strSortDirection & ", dLand.Code, dLand.Name"
            Case Else
                SqlString &= " ORDER BY dLand.Name " & strSortDirection & ", mSprache.SpracheName, dLand.Code"
        End Select

        Return SqlString

    End Function

    Private Sub SucheParameterSetzen(ByVal cmd As SqlCommand)
        cmd.Parameters.AddWithValue("@SucheCode", txtSucheCode.Text & "%")
        cmd.Parameters.AddWithValue("@SucheSprache", cmbSucheSprache.Text.Trim)
        cmd.Parameters.AddWithValue("@SucheName", txtSucheName.Text.Trim & "%")
        cmd.Parameters.AddWithValue("@SucheNameText", txtSucheName.Text & "%")
    End Sub

    Public Function CreateSqlDataAdapter(ByVal connection As SqlConnection) As SqlDataAdapter
        Dim adapter As New SqlDataAdapter
        ' AddWithKey makes Fill bring in key information from the source table along with the
        ' columns.
        adapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

        ' This text is only a placeholder; PopulateDataGridLaender overwrites CommandText before
        ' use.
        adapter.SelectCommand = New SqlCommand("SELECT landId, Name FROM dLand", connection)

        adapter.InsertCommand = New SqlCommand( _
          "INSERT INTO dLand (LandID, SpracheId,Name) VALUES " & _
          "(@LandID, @SpracheId, @Name)", connection)
        adapter.UpdateCommand = New SqlCommand( _
          "UPDATE dLand SET landID = @landID, SpracheId = @SpracheId, " & _
          "Name=@Name WHERE landID = @oldLandID", connection)
        adapter.DeleteCommand = New SqlCommand( _
          "DELETE FROM dLand WHERE LandID = @LandID", connection)

        ' Add the parameters for the INSERT command.

        adapter.InsertCommand.Parameters.Add( _
          "@landID", SqlDbType.Int, 0, "landID")
        adapter.InsertCommand.Parameters.Add( _
          "@code", SqlDbType.VarChar, 3, "code")

        ' Add the parameters for the UPDATE command.

        adapter.UpdateCommand.Parameters.Add( _
          "@landID", SqlDbType.Int, 0, "landID")
        adapter.UpdateCommand.Parameters.Add( _
          "@code", SqlDbType.VarChar, 3, "code")
        Dim parameter As SqlParameter = adapter.UpdateCommand.Parameters.Add( _
        "@oldID", SqlDbType.Int, 0, "oldID")
        parameter.SourceVersion = DataRowVersion.Original

        ' Add the parameters for the DELETE command.

        parameter = adapter.DeleteCommand.Parameters.Add( _
        "@landId", SqlDbType.Int, 0, "landId")
        parameter.SourceVersion = DataRowVersion.Original

        Return adapter
    End Function

    ''' <summary>
    ''' Saves bolChange and restores it afterwards, so the width assignments below do not reach the
    ''' stored widths through ColumnWidthChanged.
    ''' </summary>
    Private Sub FormatDataGridLaender()
        Dim bolSetChange As Boolean

        bolSetChange = bolChange
        bolChange = False
        With DataGridLaender
            ' An empty binding has no columns, so the guard skips formatting. Otherwise the five
            ' columns of SqlStringLaender are expected.
            If DataGridLaender.ColumnCount > 0 Then
                .Columns(0).Visible = False
                ' Math.Max lifts the stored 0 to the column's MinimumWidth, since a smaller width
                ' is not accepted for a column.
                .Columns(0).Width = Math.Max(intSpalten(0), .Columns(0).MinimumWidth)
                .Columns(1).HeaderText = "Code"
                .Columns(1).Width = intSpalten(1)
                .Columns(2).HeaderText = "Sprache"
                .Columns(2).Width = intSpalten(2)
                .Columns(3).HeaderText = "Name"
                .Columns(3).Width = intSpalten(3)
                .Columns(4).Visible = False
                .Columns(4).Width = Math.Max(intSpalten(4), .Columns(4).MinimumWidth)
            End If
        End With
        bolChange = bolSetChange
    End Sub

#End Region

    ''' <summary>
    ''' Returns True when the user picks Cancel or the save fails; callers then keep the form open
    ''' or stay on the detail tab.
    ''' </summary>
    Private Function FunkStop() As Boolean
        FunkStop = False


        ' Only a pending edit, shown by the "Speichern" caption, triggers the prompt; otherwise
        ' the result stays False and the caller goes on.
        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen der Laender speichern?", MsgBoxStyle.YesNoCancel, _
                    "SIEMI Sicherheitsabfrage")
                Case MsgBoxResult.Yes
                    If DatenSpeichern() = True Then
                        strMode = ""
                        Seite1Sperren()
                    Else
                        FunkStop = True
                        TabControl1.SelectedTab = Me.TabPage2
                    End If
                ' No leaves the typed values in the fields but drops Edit or Neu mode, so nothing
                ' is saved and navigation is enabled again.
                Case MsgBoxResult.No
                    Seite1Sperren()
                    strMode = ""
                Case MsgBoxResult.Cancel
                    FunkStop = True

                    TabControl1.SelectedTab = Me.TabPage2
            End Select
        End If
    End Function

    ''' <summary>
    ''' Validates the fields, resolves the language id and rejects a second record with the same
    ''' Code and SpracheId. It then runs an UPDATE (Edit with a known id) or an INSERT. The result
    ''' is True on success and False on failed validation, a duplicate or a database error, each
    ''' reported by message box.
    ''' </summary>
    Public Function DatenSpeichern() As Boolean
        Dim bolOK As Boolean = True
        Dim strSqlString As String
        ' Date.Now is turned into text in the current culture and parsed back later, so fractions
        ' of a second are not kept in UpdatedDate.
        Dim strAktuellZeit As String = Date.Now
        Dim strSqlString2 As String
        Dim intSpracheId As Integer

        If Me.DatenUeberpruefung = True Then
            Cursor.Current = Cursors.AppStarting
            intSpracheId = SpracheIdLesen(Me.cmbSprache.Text.Trim)
            ' An Edit on a record with an id is updated. Neu, or an Edit with id 0 (for example
            ' after FelderNeu cleared the fields), takes the insert branch below.
            If strMode = "Edit" And intLandId > 0 Then
                strSqlString2 = "SELECT dLand.LandId from dLand where Code = @Code"
                strSqlString2 &= " AND SpracheId = " & intSpracheId
                strSqlString2 &= " AND LandId <> " & intLandId

                If myDatabase = "MSSQL" Then
                    Dim SqlConnection1 As New SqlConnection
                    Dim SqlCommand1 As New SqlCommand
                    Dim sqlcommand2 As New SqlCommand

                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()
                    sqlcommand2.Connection = SqlConnection1

                    sqlcommand2.CommandText = strSqlString2
                    sqlcommand2.Parameters.AddWithValue("@Code", Me.txtCode.Text.Trim)
                    ' ExecuteScalar gives the LandId of the first matching row, or Nothing when
                    ' none matches; Nothing compares as 0 here, so only a different existing row
                    ' with a positive id blocks the save.
                    If sqlcommand2.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Land in der gewählten Sprache bereits vorhanden!", MsgBoxStyle.Critical)
                        sqlcommand2.Dispose()
                        SqlConnection1.Close()
                        Return False
                    Else
                        sqlcommand2.Dispose()
                    End If

                    strSqlString = "UPDATE dLand Set Code = @Code,"
                    strSqlString &= " SpracheId = " & intSpracheId & ","
                    strSqlString &= " Name = @Name,"
                    ' UpdatedBy records the id of the current user from gUserId.
                    strSqlString &= " UpdatedBy = " & gUserId & ","
                    strSqlString &= " UpdatedDate = @UpdatedDate"
                    strSqlString &= " Where LandId= " & intLandId

                    Try
                        SqlCommand1.Connection = SqlConnection1
                        SqlCommand1.CommandText = strSqlString
                        SqlCommand1.Parameters.AddWithValue("@Code", fncText(Me.txtCode.Text.Trim))
                        SqlCommand1.Parameters.AddWithValue("@Name", Me.txtName.Text)
                        SqlCommand1.Parameters.Add("@UpdatedDate", SqlDbType.DateTime).Value = CDate(strAktuellZeit)
                        SqlCommand1.ExecuteNonQuery()
                        SqlCommand1.Dispose()
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern in dLand: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bolOK = False
                        SqlConnection1.Close()
                        SqlConnection1.Dispose()
                        Cursor.Current = Cursors.Default
                        ' Exit Function leaves before Return, so the caller receives the default
                        ' False; the connection has already been closed.
                        Exit Function
                    End Try
                    SqlConnection1.Close()

                    SqlConnection1.Dispose()

                    ' After a successful update the buttons return to browsing state.
                    Seite1Sperren()
                    strMode = ""
                End If
            ElseIf strMode = "Neu" Or strMode = "Edit" Then
                strSqlString2 = "SELECT dLand.LandId from dLand where Code = @Code"
                strSqlString2 &= " AND SpracheId = " & intSpracheId
                strSqlString2 &= " AND LandId <> " & intLandId

                If myDatabase = "MSSQL" Then
                    Dim SqlConnection1 As New SqlConnection
                    Dim SqlCommand1 As New SqlCommand
                    Dim sqlcommand2 As New SqlCommand

                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()
                    sqlcommand2.Connection = SqlConnection1
                    sqlcommand2.CommandText = strSqlString2
                    sqlcommand2.Parameters.AddWithValue("@Code", Me.txtCode.Text.Trim)
                    ' For a new record intLandId is 0, so the "LandId <> 0" condition lets any row
                    ' with a positive id count as a duplicate.
                    If sqlcommand2.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Land in der gewählten Sprache bereits vorhanden!", MsgBoxStyle.Critical)
                        sqlcommand2.Dispose()
                        SqlConnection1.Close()
                        Return False
                    Else
                        sqlcommand2.Dispose()
                    End If

                    strSqlString = "Insert Into dLand (Code, SpracheId, Name, UpdatedBy, UpdatedDate)"
                    strSqlString &= " Values (@Code,@SpracheId, @Name, @UpdatedBy, @UpdatedDate) "

                    Try
                        SqlCommand1.Connection = SqlConnection1
                        SqlCommand1.CommandText = strSqlString
                        ' Code is passed through fncText just like in the update branch, so both
                        ' branches store the code in the same form.
                        SqlCommand1.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = fncText(Me.txtCode.Text)
                        SqlCommand1.Parameters.Add("@SpracheId", SqlDbType.Int, 8, "SpracheId").Value = intSpracheId
                        SqlCommand1.Parameters.Add("@Name", SqlDbType.VarChar, 50, "Name").Value = Me.txtName.Text
                        SqlCommand1.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        SqlCommand1.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strAktuellZeit
                        SqlCommand1.ExecuteNonQuery()
                        ' When the form was opened with ShowDialog, setting DialogResult closes it
                        ' and hands OK to the caller.
                        DialogResult = System.Windows.Forms.DialogResult.OK
                    Catch ex As Exception
                        MsgBox("Fehler beim Speichern in dLand: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                        bolOK = False
                    End Try

                    SqlCommand1.Dispose()

                    SqlConnection1.Close()

                    SqlConnection1.Dispose()

                    If bolOK Then
                        ' The INSERT returns no id, so the new LandId is looked up again from Code
                        ' and language; later edits of this record then take the update branch.
                        intLandId = LandIdLesen(Me.txtCode.Text, intSpracheId)

                        Seite1Sperren()
                    End If
                End If
            End If
            ' The title is rebuilt from the fields whether or not the save succeeded.
            Me.Text = "Länder bearbeiten - " & Me.txtCode.Text & " " _
                         & Me.cmbSprache.Text & " " & _
                            Me.txtName.Text
        Else
            bolOK = False
        End If
        Cursor.Current = Cursors.Default

        Return bolOK
    End Function


    ''' <summary>
    ''' Checks Code, Sprache and Name in that order and reports only the first empty one.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim bolOK As Boolean = True

        If Me.txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code erfassen!", MsgBoxStyle.Critical)
            bolOK = False

        ElseIf Me.cmbSprache.Text.Length = 0 Then
            MsgBox("Bitte Sprache erfassen!", MsgBoxStyle.Critical)
            bolOK = False
        ElseIf Me.txtName.Text.Trim.Length = 0 Then
            MsgBox("Bitte Name erfassen!", MsgBoxStyle.Critical)
            bolOK = False
        End If
        DatenUeberpruefung = bolOK
    End Function

    ''' <summary>
    ''' Clears the detail fields with bolChange off, so the clearing does not count as a user edit.
    ''' Language defaults to "deutsch" and intLandId to 0. bolChange is always left True, so callers
    ''' that fill the fields afterwards must clear it again, as DatenLesen does.
    ''' </summary>
    Private Sub FelderNeu()
        bolChange = False
        txtCode.Text = ""
        cmbSprache.Text = "deutsch"
        txtName.Text = ""

        intLandId = 0
        bolChange = True
        Me.Text = "Länder bearbeiten"
    End Sub
    ''' <summary>
    ''' The first user change to a loaded record, when no mode is active, tracking is on and
    ''' gSIEMIStation is off, enters Edit mode. It swaps the captions that FunkStop, btnNeu1_Click
    ''' and btnClose1_Click test, and blocks navigation and delete until the record is saved or
    ''' cancelled.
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
    ''' Undoes Seite1Geaendert and btnNeu1_Click: captions back to Neu and Schliessen, navigation
    ''' on, mode cleared. Delete comes back only when gSIEMIStation is off.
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

    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Try
            Dim intID As Integer
            Dim intLastRow As Integer
            Dim intRowCount As Integer

            ' Returning to the grid is allowed only when FunkStop raises no objection. The grid is
            ' then refilled, and the row ZeileMarkieren found for the shown record is selected.
            If TabControl1.SelectedIndex = 0 Then
                If FunkStop() = False Then
                    Cursor.Current = Cursors.AppStarting

                    Me.CancelButton = btnClose
                    Me.AcceptButton = btnOK
                    intZeilenNr = 0

                    PopulateDataGridLaender()

                    intLastRow = DataGridLaender.BindingContext(DataGridLaender.DataSource, _
                        DataGridLaender.DataMember).Count
                    ' ZeileMarkieren leaves intZeilenNr at the row count when nothing matches. For
                    ' example, with 3 rows and the record second, it is 1 and row 1 is selected;
                    ' with no match it is 3, which is not below 3, so nothing is selected.
                    If intZeilenNr < intLastRow Then
                        DataGridLaender.CurrentCell = DataGridLaender.Rows(intZeilenNr).Cells(1)
                        DataGridLaender.Rows(intZeilenNr).Selected = True
                    End If
                Else
                    ' FunkStop returned True (Cancel or failed save), so the detail tab is shown
                    ' again.
                    TabControl1.SelectedTab = Me.TabPage2
                End If
            ElseIf TabControl1.SelectedIndex = 1 Then
                Cursor.Current = Cursors.AppStarting

                Me.CancelButton = btnClose1
                Me.AcceptButton = btnNeu1
                FelderNeu()
                intRowCount = DataGridLaender.BindingContext(DataGridLaender.DataSource, DataGridLaender.DataMember).Count
                ' CurrentCellAddress.Y is -1 when the grid has no current cell. In that case the
                ' first row is loaded, if there is one.
                intLastRow = DataGridLaender.CurrentCellAddress.Y

                If intLastRow >= 0 And intLastRow < intRowCount Then
                    intID = CInt(DataGridLaender(0, intLastRow).Value)
                    DatenLesen(intID)
                ElseIf intRowCount > 0 Then
                    intID = CInt(DataGridLaender(0, 0).Value)
                    DatenLesen(intID)
                End If
                ToolStripStatusLabel2.Text = ""
                Seite1Sperren()
            End If
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Loads one record by LandId into the detail fields and sets intLandId and intLandIdAlt. An id
    ''' of 0 only shows a message and changes nothing.
    ''' </summary>
    Public Sub DatenLesen(ByVal intSucheId As Integer)

        If intSucheId = 0 Then
            MsgBox("Bitte Land wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If

        FelderNeu()
        ' Stays False while the fields are filled, so the ValueChanged events they raise do not
        ' start Edit mode.
        bolChange = False

        Dim strSqlString As String
        strSqlString = "SELECT dLand.LandId, dLand.Code, mSprache.SpracheName, Name from dLand inner join mSprache ON dLand.SpracheId = mSprache.SpracheId "
        strSqlString &= " where LandId = " & intSucheId


        If myDatabase = "MSSQL" Then
            Dim SqlConnection1 As New SqlConnection
            Dim SqlDataAdapter1 As New SqlDataAdapter
            Dim SqlCommand1 As SqlCommand = New SqlCommand()

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()

            SqlCommand1.Connection = SqlConnection1
            SqlCommand1.CommandText = strSqlString
            Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
            Try
                ' If the id is not found, the fields keep the values FelderNeu just cleared and
                ' intLandId stays 0; if more than one row came back, the last one would win.
                Do While SqlDataReader1.Read()
                    If SqlDataReader1.IsDBNull(0) = True Then
                        intLandId = 0
                    Else
                        intLandId = SqlDataReader1.GetInt32(0)
                    End If
                    If SqlDataReader1.IsDBNull(1) = True Then
                        Me.txtCode.Text = ""
                    Else
                        Me.txtCode.Text = SqlDataReader1.GetString(1)
                    End If
                    If SqlDataReader1.IsDBNull(2) = True Then
                        Me.cmbSprache.Text = ""
                    Else
                        Me.cmbSprache.Text = SqlDataReader1.GetString(2)
                    End If
                    If SqlDataReader1.IsDBNull(3) = True Then
                        Me.txtName.Text = ""
                    Else
                        Me.txtName.Text = SqlDataReader1.GetString(3)
                    End If
                Loop
                SqlDataReader1.Close()

                ' Remembers the loaded id as the target for Abbrechen.
                intLandIdAlt = intLandId
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlConnection1.Close()
            SqlConnection1.Dispose()
        End If
        bolChange = True
        Me.Text = "Länder bearbeiten - " & Me.txtCode.Text & " " _
                     & Me.cmbSprache.Text & " " & _
                        Me.txtName.Text
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnClose.Click
        Close()
    End Sub

    ''' <summary>
    ''' Works out a row: the current one, or row 0 when no cell is current but rows exist. It loads
    ''' that record and switches to the detail tab with the matching Accept and Cancel buttons;
    ''' btnOK uses the same path.
    ''' </summary>
    Private Sub DataGridLaender_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim intRowCount As Integer
        Dim intID As Integer
        Dim intLastRow As Integer

        intLastRow = DataGridLaender.CurrentCellAddress.Y
        intRowCount = DataGridLaender.BindingContext(DataGridLaender.DataSource, _
            DataGridLaender.DataMember).Count
        If intLastRow >= 0 And intLastRow < intRowCount Then
        ElseIf intLastRow < 0 And intRowCount > 0 Then
            intLastRow = 0
        Else
            MsgBox("Bitte Land wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If

        If intLastRow >= 0 And intLastRow < intRowCount Then
            intID = CInt(DataGridLaender(0, intLastRow).Value)
            DatenLesen(intID)
            Seite1Sperren()
        End If
        ' Selecting the tab in code raises no Click, so TabControl1_Click does not reload the
        ' record and the one loaded above stays.
        TabControl1.SelectedTab = Me.TabPage2
        ToolStripStatusLabel2.Text = ""
        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1
        Exit Sub
    End Sub

    ''' <summary>
    ''' Every change of the current row, including those raised while the grid is rebound, loads
    ''' that row into the detail tab. Seite1Sperren then clears any pending mode.
    ''' </summary>
    Private Sub DataGridLaender_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim intID As Integer
        Dim intRowCount As Integer
        Dim intLastRow As Integer

        intLastRow = DataGridLaender.CurrentCellAddress.Y
        intRowCount = DataGridLaender.BindingContext(DataGridLaender.DataSource, _
            DataGridLaender.DataMember).Count
        If intLastRow >= 0 And intLastRow < intRowCount Then
            intID = CInt(DataGridLaender(0, intLastRow).Value)
            DatenLesen(intID)
            Seite1Sperren()
        End If
    End Sub

    ''' <summary>
    ''' Stores the width of the column whose index matches the last clicked header, not necessarily
    ''' the one resized, and only while bolChange is set. For example, after clicking header 2,
    ''' resizing stores intSpalten(2). The closing handler reads all three widths from the grid
    ''' anyway.
    ''' </summary>
    Private Sub DataGridLaender_ColumnWidthChanged(ByVal sender As Object, ByVal e As EventArgs)
        If bolChange Then
            If intSortexpression > 0 Then
                intSpalten(intSortexpression) = DataGridLaender.Columns(intSortexpression).Width
            End If
        End If
    End Sub

    ''' <summary>
    ''' A header click only records the sort column and direction: None becomes ASC, Ascending
    ''' becomes DESC, and Descending becomes ASC. The query is not re-run here, so the new order
    ''' appears with the next PopulateDataGridLaender.
    ''' </summary>
    Private Sub DataGridLaender_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim hti As DataGridView.HitTestInfo
        hti = DataGridLaender.HitTest(e.X, e.Y)
        If hti.Type = DataGridViewHitTestType.ColumnHeader Then
            intSortexpression = hti.ColumnIndex
            If DataGridLaender.SortOrder = System.Windows.Forms.SortOrder.None Then
                strSortDirection = "ASC"
            ElseIf DataGridLaender.SortOrder = System.Windows.Forms.SortOrder.Ascending Then
                strSortDirection = "DESC"
            Else
                strSortDirection = "ASC"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the grid's filtered and sorted query and loads the id from its first row. With no rows,
    ''' the detail fields are left unchanged.
    ''' </summary>
    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSqlString As String
        Dim SqlConnection1 As New SqlConnection
        Dim SqlCommand1 As New SqlCommand
        strSqlString = SqlStringLaender()
        SqlConnection1.ConnectionString = myConnectionString
        SqlConnection1.Open()

        Try
            SqlCommand1.Connection = SqlConnection1

            SqlCommand1.CommandText = strSqlString
            SucheParameterSetzen(SqlCommand1)
            Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
            Dim record_found As Boolean
            Dim intFirst As Integer

            record_found = False
            Do While record_found = False And SqlDataReader1.Read
                intFirst = SqlDataReader1.GetInt32(0)
                record_found = True
                Exit Do
            Loop
            SqlDataReader1.Close()
            If record_found = True Then
                DatenLesen(intFirst)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        SqlConnection1.Close()
        SqlConnection1.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Walks the grid query in order and remembers the id of the last complete row before the one
    ''' matching the shown Code, language and Name, compared case-insensitively and trimmed. For
    ''' example, with A(7), B(3), C(9) and B shown, it loads 7. If the shown record is first, a
    ''' message appears; if no row matches, nothing happens.
    ''' </summary>
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSqlString As String
        Dim SqlConnection1 As New SqlConnection
        Dim SqlCommand1 As New SqlCommand
        Dim record_found As Boolean
        Dim strCodeGefunden As String
        Dim strNameGefunden As String
        Dim intVorher As Integer
        Dim strSprache As String

        txtSucheCode.Text = fncText(txtSucheCode.Text)
        strCodeGefunden = txtCode.Text.Trim
        strNameGefunden = txtName.Text.Trim
        strSprache = cmbSprache.Text.Trim

        strSqlString = SqlStringLaender()
        SqlConnection1.ConnectionString = myConnectionString
        SqlConnection1.Open()
        Try
            record_found = False
            SqlCommand1.Connection = SqlConnection1
            SqlCommand1.CommandText = strSqlString
            SucheParameterSetzen(SqlCommand1)
            Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
            intVorher = 0
            Do While record_found = False And SqlDataReader1.Read
                ' Rows with a null code, language or name are neither matched nor remembered as a
                ' predecessor.
                If SqlDataReader1.IsDBNull(1) Or SqlDataReader1.IsDBNull(2) Or SqlDataReader1.IsDBNull(3) Then
                Else
                    If SqlDataReader1.GetString(1).ToUpper.Trim = strCodeGefunden.ToUpper.Trim _
                        And SqlDataReader1.GetString(2).Trim.ToUpper = strSprache.Trim.ToUpper _
                        And SqlDataReader1.GetString(3).Trim.ToUpper = strNameGefunden.Trim.ToUpper Then
                        record_found = True
                        Exit Do
                    Else
                        intVorher = SqlDataReader1.GetValue(0)
                    End If
                End If
            Loop
            SqlDataReader1.Close()
            If record_found = True Then
                If intVorher = 0 Then
                    MsgBox("Erstes Land von Auswahl gewählt!", MsgBoxStyle.Information, "SIEMI")
                Else
                    DatenLesen(intVorher)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        SqlConnection1.Close()

        SqlConnection1.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSqlString As String
        Dim SqlConnection1 As New SqlConnection
        Dim SqlCommand1 As New SqlCommand
        Dim record_found As Boolean
        Dim strCodeGefunden As String
        Dim strNameGefunden As String
        Dim intNachher As Integer
        Dim strSprache As String

        txtSucheCode.Text = fncText(txtSucheCode.Text)
        strCodeGefunden = txtCode.Text.Trim
        strNameGefunden = txtName.Text.Trim
        strSprache = cmbSprache.Text.Trim

        strSqlString = SqlStringLaender()
        SqlConnection1.ConnectionString = myConnectionString
        SqlConnection1.Open()
        Try
            SqlCommand1.Connection = SqlConnection1
            SqlCommand1.CommandText = strSqlString
            SucheParameterSetzen(SqlCommand1)
            Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
            record_found = False

            strCodeGefunden = txtCode.Text.Trim
            strNameGefunden = txtName.Text.Trim
            strSprache = cmbSprache.Text.Trim

            intNachher = 0
            ' Reads one row past the match. If that row exists its id is loaded; otherwise the
            ' match itself is reloaded. For example, with A, B, C and C shown, C stays. If no row
            ' matches, nothing is loaded.
            Do While record_found = False And SqlDataReader1.Read
                If SqlDataReader1.IsDBNull(1) Or SqlDataReader1.IsDBNull(2) Or SqlDataReader1.IsDBNull(3) Then
                Else
                    If SqlDataReader1.GetString(1).ToUpper.Trim = strCodeGefunden.ToUpper.Trim _
                        And SqlDataReader1.GetString(2).Trim.ToUpper = strSprache.Trim.ToUpper _
                        And SqlDataReader1.GetString(3).Trim.ToUpper = strNameGefunden.Trim.ToUpper Then
                        intNachher = SqlDataReader1.GetInt32(0)
                        If SqlDataReader1.Read() Then
                            intNachher = SqlDataReader1.GetInt32(0)
                        End If
                        record_found = True
                        Exit Do
                    End If
                End If
            Loop
            SqlDataReader1.Close()
            If record_found = True Then
                DatenLesen(intNachher)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        SqlConnection1.Close()

        SqlConnection1.Dispose()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Takes the last non-null id of the filtered query. With no rows intLast stays 0, and
    ''' DatenLesen then only asks the user to pick a country.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click
        Cursor.Current = Cursors.AppStarting
        Dim strSqlString As String
        Dim SqlConnection1 As New SqlConnection
        Dim SqlCommand1 As New SqlCommand
        Dim intLast As Integer
        strSqlString = SqlStringLaender()
        SqlConnection1.ConnectionString = myConnectionString
        SqlConnection1.Open()
        Try
            SqlCommand1.Connection = SqlConnection1
            SqlCommand1.CommandText = strSqlString
            SucheParameterSetzen(SqlCommand1)
            Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
            Do While SqlDataReader1.Read
                If Not SqlDataReader1.IsDBNull(0) Then
                    intLast = SqlDataReader1.GetInt32(0)
                End If
            Loop
            SqlDataReader1.Close()
            DatenLesen(intLast)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        SqlConnection1.Close()
        Cursor.Current = Cursors.Default
    End Sub


    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click
        ' Abbrechen drops the pending edit and reloads the record that was shown before it. If
        ' that id is 0, as after starting a new record from empty fields, DatenLesen only shows
        ' its message.
        If btnClose1.Text = "Abbrechen" Then
            Seite1Sperren()
            DatenLesen(intLandIdAlt)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click
        If btnNeu1.Text = "Speichern" Then
            If DatenSpeichern() = True Then
                strMode = ""
            End If
        Else
            ' Remembers the currently shown record, found by code and language, so that Abbrechen
            ' can return to it.
            intLandIdAlt = LandIdLesen(Me.txtCode.Text.Trim, SpracheIdLesen(cmbSprache.Text.Trim))
            intLandId = 0
            FelderNeu()
            ' FelderNeu has re-enabled bolChange, but typing now leaves the mode at "Neu" because
            ' Seite1Geaendert only acts when no mode is set.
            strMode = "Neu"
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
            btnPrev1.Enabled = False
            btnNext1.Enabled = False
            btnLast1.Enabled = False
            btnFirst1.Enabled = False
            Me.txtCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The local intLandId hides the field of the same name; the field is not touched by a delete.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        Dim strSqlString As String
        Dim record_found As Boolean
        Dim intIdNachher As Integer
        Dim strCode As String
        Dim strName As String
        Dim intSpracheId As Integer
        Dim intLandId As Integer
        Dim bolDelete As Boolean = True

        intIdNachher = 0
        strCode = ""
        strName = ""
        intSpracheId = 0
        intLandId = 0

        ' From the grid, id, code and name come from the current row (row 0 if none is current).
        ' From the detail tab, the id is looked up from code and language.
        If strTabWoher = "Seite1" Then
            Dim intRowCount As Integer
            Dim intLastRow As Integer

            intLastRow = DataGridLaender.CurrentCellAddress.Y
            intRowCount = DataGridLaender.BindingContext(DataGridLaender.DataSource, _
            DataGridLaender.DataMember).Count
            If intLastRow >= 0 And intLastRow < intRowCount Then
            ElseIf intLastRow < 0 And intRowCount > 0 Then
                intLastRow = 0
            Else
                MsgBox("Bitte Land wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Exit Sub
            End If

            If intLastRow >= 0 And intLastRow < intRowCount Then
                intLandId = CInt(DataGridLaender(0, intLastRow).Value)
                strCode = CStr(DataGridLaender(1, intLastRow).Value)
                strName = CStr(DataGridLaender(3, intLastRow).Value)
            End If
        Else
            strCode = txtCode.Text.Trim
            intSpracheId = SpracheIdLesen(cmbSprache.Text.Trim)
            strName = txtName.Text.Trim
            intLandId = LandIdLesen(strCode, intSpracheId)
        End If
        If strCode.Trim.Length = 0 Then
            MsgBox("Bitte Code wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If
        If strName.Trim.Length = 0 Then
            MsgBox("Bitte Name wählen!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
            Exit Sub
        End If
        ' Only an existing id (> 0) is deleted, and only after a Yes to the confirmation.
        If intLandId > 0 Then
            If MsgBox("Wollen Sie das Land '" & strCode & " " & strName & "' wirklich löschen?", MsgBoxStyle.YesNo, "Löschen") = MsgBoxResult.Yes Then
                Cursor.Current = Cursors.AppStarting
                If myDatabase = "MSSQL" Then
                    Dim SqlConnection1 As New SqlConnection
                    Dim SqlDataAdapter1 As New SqlDataAdapter
                    Dim SqlCommand1 As New SqlCommand

                    SqlConnection1.ConnectionString = myConnectionString
                    SqlConnection1.Open()

                    ' Scans all countries, ordered by Code and language, for the row before the
                    ' one matching the detail fields, to show that row after the delete. Both
                    ' delete paths compare against the detail fields, not against the grid row.
                    strSqlString = "SELECT dLand.LandID, dLand.Code, mSprache.SpracheName, dLand.Name FROM dLand inner join mSprache on dLand.SpracheId = mSprache.SpracheId "
                    strSqlString &= " ORDER BY dLand.Code, mSprache.SpracheName "
                    Try
                        SqlCommand1.Connection = SqlConnection1
                        SqlCommand1.CommandText = strSqlString
                        Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
                        record_found = False
                        If SqlDataReader1.HasRows Then
                            Do While record_found = False And SqlDataReader1.Read
                                If SqlDataReader1.IsDBNull(0) Or SqlDataReader1.IsDBNull(1) Or SqlDataReader1.IsDBNull(2) Then
                                Else
                                    If SqlDataReader1.GetString(1).ToUpper.Trim = Me.txtCode.Text.Trim.ToUpper _
                                        And SqlDataReader1.GetString(2).ToUpper.Trim = Me.cmbSprache.Text.Trim.ToUpper _
                                        And SqlDataReader1.GetString(3).ToUpper.Trim = Me.txtName.Text.Trim.ToUpper Then
                                        Exit Do
                                    Else
                                        intIdNachher = SqlDataReader1.GetInt32(0)
                                    End If
                                End If
                            Loop
                        Else
                            intIdNachher = 0
                        End If
                        SqlDataReader1.Close()
                        SqlCommand1.Dispose()
                    Catch ex As Exception
                        ' If the scan fails, no predecessor is used, and the form falls back to
                        ' the first record below.
                        intIdNachher = 0
                    End Try
                    If bolDelete = True Then
                        strSqlString = "DELETE FROM dLand Where LandId = " & intLandId

                        Dim SqlCommand2 As New SqlCommand

                        Try
                            SqlCommand2.Connection = SqlConnection1
                            SqlCommand2.CommandText = strSqlString
                            SqlCommand2.ExecuteNonQuery()
                            SqlCommand2.Dispose()
                        Catch ex As Exception
                            MsgBox("Fehler beim Löschen des Landes: " & ex.Message, MsgBoxStyle.Critical, "SIEMI Fehlermeldung")
                            SqlConnection1.Close()
                            SqlConnection1.Dispose()
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End Try
                        ' After deleting, the predecessor is shown; without one, the fields are
                        ' cleared and the first record of the current filter is loaded.
                        If intIdNachher > 0 Then
                            DatenLesen(intIdNachher)
                        Else
                            FelderNeu()
                            btnFirst1_Click(sender, e)
                        End If
                    End If
                    SqlConnection1.Close()
                    SqlConnection1.Dispose()
                ElseIf myDatabase = "Pervasive" Then

                End If
                Cursor.Current = Cursors.Default
            End If
        Else
            MsgBox("Land nicht gefunden!", MsgBoxStyle.Critical, "SIEMI Fehlermeldung!")
            Exit Sub
        End If
    End Sub

    Private Sub txtSucheLaenderNr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = "Laender bearbeiten"
        PopulateDataGridLaender()

    End Sub

    Private Sub txtSuchePLZ_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Text = "Laender bearbeiten"
        PopulateDataGridLaender()
    End Sub

    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click
        ' Clearing the filters may already refill the grid through their change handlers; the
        ' final call makes sure it is filled once with all filters empty. SelectedIndex 0 is the
        ' blank entry that PopulateSprache puts first.
        Me.Text = "Laender bearbeiten"
        txtSucheName.Text = ""
        txtSucheCode.Text = ""
        cmbSucheSprache.Text = ""
        cmbSucheSprache.SelectedIndex = 0
        PopulateDataGridLaender()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridLaender_DoubleClick(sender, e)
    End Sub

    Private Sub TabControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Resize
        GitterFormatieren()
    End Sub

    ''' <summary>
    ''' Same layout as the first fill of the grid, repeated whenever the tab control is resized.
    ''' </summary>
    Public Sub GitterFormatieren()
        DataGridLaender.Width = TabPage1.Width - 2 * Me.lblSucheCode.Location.X
        DataGridLaender.Height = TabPage1.Height - 2 * Me.lblSucheCode.Location.Y - 30
        DataGridLaender.Location = New System.Drawing.Point(Me.lblSucheCode.Location.X, Me.lblSucheCode.Location.Y + 30)
    End Sub

    ''' <summary>
    ''' Switches to the detail tab and starts a new record there, as if btnNeu1 had been pressed.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu.Click
        TabControl1.SelectedTab = Me.TabPage2
        Me.CancelButton = Me.btnClose1
        Me.AcceptButton = Me.btnNeu1
        btnNeu1_Click(sender, e)
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        ' The row is taken before the delete so that the row above it can be selected after the
        ' refill. For example, deleting row 3 selects row 2, while deleting row 0 selects nothing.
        Dim intZeile As Integer = DataGridLaender.CurrentCellAddress.Y
        Dim intRowCount As Integer = DataGridLaender.BindingContext(DataGridLaender.DataSource, _
                                                    DataGridLaender.DataMember).Count
        If intZeile >= 0 And intZeile < intRowCount Then
        ElseIf intZeile < 0 And intRowCount > 0 Then
            intZeile = 0
        Else
            MsgBox("Bitte ein Land wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            Exit Sub
        End If
        ' Marks the grid as the source only while btnDelete1_Click runs, then restores the
        ' detail-tab default.
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"

        PopulateDataGridLaender()

        If intZeile - 1 >= 0 Then
            DataGridLaender.CurrentCell = DataGridLaender.Rows(intZeile - 1).Cells(1)
            DataGridLaender.Rows(intZeile - 1).Selected = True
        End If
    End Sub

    Private Function TestObLandVorhanden(ByVal strCode As String, ByVal intSpracheId As Integer) As Boolean
        Dim strSqlString As String
        Dim bolVorhanden As Boolean

        bolVorhanden = True
        strSqlString = "SELECT dLand.LandID, dLand.Code, mSprache.SpracheName, dLand.Name FROM dLand inner join mSprache on dLand.SpracheId = mSprache.SpracheId "
        strSqlString &= " Code = @Code AND SpracheId = " & intSpracheId


        If myDatabase = "MSSQL" Then
            Dim SqlConnection1 As New SqlConnection
            Dim SqlCommand1 As New SqlCommand
            Dim SqlCommand2 As New SqlCommand

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            SqlCommand2.Connection = SqlConnection1

            SqlCommand2.CommandText = strSqlString
            SqlCommand2.Parameters.AddWithValue("@Code", strCode)
            If SqlCommand2.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Code in dieser Sprache bereits vorhanden!", MsgBoxStyle.Exclamation)

                SqlConnection1.Close()
                bolVorhanden = False
            End If
            SqlCommand2.Dispose()
            SqlConnection1.Close()

            SqlConnection1.Dispose()
        End If

        Return bolVorhanden
    End Function
    Private Sub txtSuche_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSucheCode.ValueChanged, _
    txtSucheName.ValueChanged

        ' Each change of either search box re-runs the grid query with all current filters.
        PopulateDataGridLaender()
    End Sub

    ''' <summary>
    ''' The search combo's blank entry removes the language filter.
    ''' </summary>
    Private Sub cmbSucheSprache_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSucheSprache.SelectionChanged

        PopulateDataGridLaender()
    End Sub

    Private Sub on_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles txtCode.ValueChanged, txtName.ValueChanged
        ' Only edits of code and name are wired here; cmbSprache is not among the handled
        ' controls.
        Seite1Geaendert()
    End Sub

    Private Sub frmLaender_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Splits the status bar 1 : 4 : 1. For example, a 930-wide form gives 155, 602 (620 - 18)
        ' and 155.
        ToolStripStatusLabel1.Width = Me.Width / 6
        ToolStripStatusLabel2.Width = Me.Width / 6 * 4 - 18
        ToolStripStatusLabel3.Width = Me.Width / 6
    End Sub

    Private Sub on_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As EventArgs) _
                Handles txtCode.AfterEnterEditMode, _
                        txtSucheCode.AfterEnterEditMode, txtSucheName.AfterEnterEditMode, txtName.AfterEnterEditMode
        ' Selects the whole text when an editor is entered, so typing replaces it; the call is
        ' late-bound on sender.
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Fills both language combos from mSprache sorted by name, reading the second column of SELECT
    ''' *. The search combo gets a leading blank entry meaning no language filter, so its indexes
    ''' are shifted by one against cmbSprache.
    ''' </summary>
    Private Sub PopulateSprache()
        If myDatabase = "MSSQL" Then
            Dim SqlConnection1 As New SqlConnection
            Dim SqlCommand1 As New SqlCommand

            SqlString = "SELECT * from mSprache"
            SqlString &= " ORDER BY SpracheName"
            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Try
                SqlCommand1.Connection = SqlConnection1
                SqlCommand1.CommandText = SqlString
                Dim SqlDataReader1 As SqlDataReader = SqlCommand1.ExecuteReader()
                cmbSprache.Items.Clear()
                cmbSucheSprache.Items.Clear()
                cmbSucheSprache.Items.Add("")
                Do While SqlDataReader1.Read
                    cmbSprache.Items.Add(SqlDataReader1.GetSqlString(1))
                    cmbSucheSprache.Items.Add(SqlDataReader1.GetSqlString(1))
                Loop
                SqlDataReader1.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            SqlConnection1.Close()
            SqlConnection1.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If
    End Sub

    ''' <summary>
    ''' Finds the grid row index of the record shown on the detail tab. It re-executes SqlString
    ''' with the search parameters and counts rows until one matches Code, language and Name,
    ''' trimmed and case-insensitive. For example, with Belgien, Deutschland, Frankreich in Name
    ''' order and Deutschland shown, intZeilenNr ends at 1.
    ''' </summary>
    Private Sub ZeileMarkieren()
        If Me.txtCode.Text.Trim.Length > 0 _
            Or Me.cmbSprache.Text.Trim.Length > 0 _
            Or Me.txtName.Text.Trim.Length > 0 Then
            Dim SqlConnection1 As New SqlConnection
            Dim SqlCommand1 As New SqlCommand
            Dim SqlDataReader1 As SqlDataReader

            SqlConnection1.ConnectionString = myConnectionString
            SqlConnection1.Open()
            Try
                SqlCommand1.Connection = SqlConnection1
                SqlCommand1.CommandText = SqlString
                SucheParameterSetzen(SqlCommand1)
                SqlDataReader1 = SqlCommand1.ExecuteReader
                ' Starts at 0 and is raised once for every row that does not match; without a
                ' match it ends equal to the row count, which TabControl1_Click treats as nothing
                ' to select.
                intZeilenNr = 0
                Do While SqlDataReader1.Read
                    If Me.txtCode.Text.Trim.Length > 0 _
                         Or Me.cmbSprache.Text.Trim.Length > 0 _
                         Or Me.txtName.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(1).ToUpper.Trim = Me.txtCode.Text.Trim.ToUpper _
                            And SqlDataReader1.GetString(2).ToUpper.Trim = Me.cmbSprache.Text.Trim.ToUpper _
                            And SqlDataReader1.GetString(3).ToUpper.Trim = Me.txtName.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.txtCode.Text.Trim.Length > 0 _
                            Or Me.cmbSprache.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(1).ToUpper.Trim = Me.txtCode.Text.Trim.ToUpper _
                            And SqlDataReader1.GetString(2).ToUpper.Trim = Me.cmbSprache.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.txtCode.Text.Trim.Length > 0 _
                            Or Me.txtName.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(1).ToUpper.Trim = Me.txtCode.Text.Trim.ToUpper _
                            And SqlDataReader1.GetString(3).ToUpper.Trim = Me.txtName.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.cmbSprache.Text.Trim.Length > 0 _
                            Or Me.txtName.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(2).ToUpper.Trim = Me.cmbSprache.Text.Trim.ToUpper _
                            And SqlDataReader1.GetString(3).ToUpper.Trim = Me.txtName.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.txtCode.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(1).ToUpper.Trim = Me.txtCode.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.cmbSprache.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(2).ToUpper.Trim = Me.cmbSprache.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    ElseIf Me.txtName.Text.Trim.Length > 0 Then
                        If SqlDataReader1.GetString(3).ToUpper.Trim = Me.txtName.Text.Trim.ToUpper Then
                            Exit Do
                        End If
                    End If
                    intZeilenNr = intZeilenNr + 1
                Loop
                SqlDataReader1.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            SqlConnection1.Close()
        End If
    End Sub

End Class
