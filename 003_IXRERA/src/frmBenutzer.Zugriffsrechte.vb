' Keeps the access-rights grid, the user list and the related buttons of the user form in step
' with each other. It writes the checkboxes of each user column of DataGridStatus into
' mStatusFunktion2, and a header click copies one column's rights into the next user. It also
' checks new users for duplicate names or employees and sizes the grid and status strip. The state
' of page 2 is carried by the buttons themselves. Moving the current grid cell enables btnSave2
' and renames btnClose2 to "Abbrechen", while saving, cancelling or copying calls Seite2Sperren to
' disable saving and restore "Schliessen". FunkStop reads that state, and the "Speichern" caption
' of btnNeu1 for page 1, and returns True when the caller should stop; database work runs only
' when myDatabase is "MSSQL", and each save deletes a status's rows before inserting one row per
' grid line.
Partial Public Class frmBenutzer
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region


#Region "Button Functions"


    ''' <summary>
    ''' Saves the checkboxes of the nine user columns and returns True when no delete or insert
    ''' reported an error; each failure is shown in a message box and saving goes on with the next
    ''' row. When myDatabase is not "MSSQL" nothing is written and the result is True. An exception
    ''' outside the inner Try blocks, such as a failed Open, is not caught here and reaches the
    ''' caller after the cursor is reset.
    ''' </summary>
    Public Function DatenStatusSpeichern() As Boolean
        ' Starts True and can only drop to False, so one failed statement marks the whole save as
        ' failed even though the other rows are still written.
        Dim boolSave As Boolean = True
        If myDatabase = "MSSQL" Then
            Try
                Cursor.Current = System.Windows.Forms.Cursors.AppStarting


                '--------- Update User Spalten

                Dim intUser, intStatusIdUser, sel, intStatusIdBackColumn As Integer
                Dim intUserS As Short
                Dim strFunktionStatusIdUser, strFunktionStatusIdBackColumn, strFunktionBackColumnUser, strFunktionStatusFlag As String

                Dim mySqlConnection As New SqlClient.SqlConnection
                Dim mySqlCommand As New SqlClient.SqlCommand
                Dim sqlI As SqlClient.SqlCommand
                Dim cell As DataGridViewCell


                ' One connection stays open for all nine users and every insert, and is closed
                ' only after the loop.
                mySqlConnection.ConnectionString = myConnectionString
                mySqlConnection.Open()
                ' User N is shown in grid column N + 4, so User1 is column 5 and User9 column 13;
                ' column 4 serves as the source for User1 in the header copy of
                ' DataGridStatus_MouseDown.
                For intUser = 1 To 9
                    intStatusIdUser = 0
                    ' Maps the loop number to the status name "User1" to "User9" and looks up its
                    ' StatusId; a result of 0 or less skips that user entirely, leaving its stored
                    ' rows untouched.
                    Select Case intUser
                        Case = 1
                            intStatusIdUser = StatusIdLesen("User1")

                        Case = 2
                            intStatusIdUser = StatusIdLesen("User2")

                        Case = 3
                            intStatusIdUser = StatusIdLesen("User3")

                        Case = 4
                            intStatusIdUser = StatusIdLesen("User4")

                        Case = 5
                            intStatusIdUser = StatusIdLesen("User5")

                        Case = 6
                            intStatusIdUser = StatusIdLesen("User6")
                        Case = 7
                            intStatusIdUser = StatusIdLesen("User7")

                        Case = 8
                            intStatusIdUser = StatusIdLesen("User8")

                        Case = 9
                            intStatusIdUser = StatusIdLesen("User9")

                    End Select
                    If intStatusIdUser > 0 Then

                        ' The old rows of this status are removed first, so after a clean run the
                        ' table holds exactly the current grid state for this StatusId.
                        sqlString = "DELETE FROM mStatusFunktion2 Where StatusId = " & intStatusIdUser

                        Try
                            mySqlCommand.Connection = mySqlConnection
                            mySqlCommand.CommandText = sqlString
                            mySqlCommand.ExecuteNonQuery()
                            mySqlCommand.Dispose()
                        Catch exec As System.Exception
                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                            boolSave = False
                        End Try
                        ' Each grid row becomes one inserted row: column 0 supplies the menu id
                        ' and the user's column supplies the flag.
                        For sel = 0 To DataGridStatus.Rows.Count - 1
                            cell = DataGridStatus(0, sel)
                            ' An empty menu-id cell is treated as id 2, so such a row is still
                            ' inserted, with MenuId 2.
                            If cell.Value = Nothing Then
                                intStatusIdBackColumn = 2
                            Else
                                intStatusIdBackColumn = cell.Value
                            End If
                            cell = DataGridStatus(intUser + 4, sel)

                            ' A checked cell gives flag 1, anything else, unchecked or empty,
                            ' gives 0; the flag is stored as the one-character text "1" or "0".
                            If cell.Value = True Then
                                intUserS = 1
                            Else
                                intUserS = 0
                            End If


                            ' Only rows with a positive menu id are written, so a row whose column
                            ' 0 holds zero or a negative id is left out of the saved rights.
                            If intStatusIdBackColumn > 0 Then

                                ' Parameter names carry the user and the row number, e.g. user 3
                                ' in row 7 gives "@StatusId3_7", "@FirmaId3_7", "@MenuId3_7" and
                                ' "@StatusFalg3_7"; the VALUES list built next uses the same
                                ' names.
                                strFunktionStatusIdUser = "@StatusId" & intUser & "_" & sel
                                strFunktionStatusIdBackColumn = "@FirmaId" & intUser & "_" & sel
                                strFunktionBackColumnUser = "@MenuId" & intUser & "_" & sel
                                strFunktionStatusFlag = "@StatusFalg" & intUser & "_" & sel

                                sqlString = "Insert Into mStatusFunktion2 (StatusId,FirmaId,MenuId,StatusFlag)"
                                sqlString &= " Values (" & strFunktionStatusIdUser & ", " & strFunktionStatusIdBackColumn & ", " & strFunktionBackColumnUser & ", " & strFunktionStatusFlag & ") "

                                ' Every branch below runs the same statement with the same four
                                ' values, so all nine users are written alike; the grouping of
                                ' cases does not change the result.
                                Select Case intUser
                                    Case = 1, 6
                                        Try
                                            sqlI = New SqlClient.SqlCommand
                                            sqlI.Connection = mySqlConnection
                                            sqlI.CommandText = sqlString
                                            ' FirmaId takes the global gFirma, so the rights are
                                            ' stored per company; the source-column names given to
                                            ' Add play no part in a plain ExecuteNonQuery.
                                            sqlI.Parameters.Add(strFunktionStatusIdUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdUser
                                            sqlI.Parameters.Add(strFunktionStatusIdBackColumn, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                            sqlI.Parameters.Add(strFunktionBackColumnUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdBackColumn
                                            ' CStr of the Short flag yields "1" or "0", which fits
                                            ' the VarChar size of 1.
                                            sqlI.Parameters.Add(strFunktionStatusFlag, SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(intUserS)

                                            sqlI.ExecuteNonQuery()
                                            sqlI.Dispose()
                                        Catch exec As System.Exception
                                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                                            boolSave = False
                                        End Try
                                    Case = 2, 7
                                        Try
                                            sqlI = New SqlClient.SqlCommand
                                            sqlI.Connection = mySqlConnection
                                            sqlI.CommandText = sqlString
                                            sqlI.Parameters.Add(strFunktionStatusIdUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdUser
                                            sqlI.Parameters.Add(strFunktionStatusIdBackColumn, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                            sqlI.Parameters.Add(strFunktionBackColumnUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdBackColumn
                                            sqlI.Parameters.Add(strFunktionStatusFlag, SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(intUserS)

                                            sqlI.ExecuteNonQuery()
                                            sqlI.Dispose()
                                        Catch exec As System.Exception
                                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                                            boolSave = False
                                        End Try
                                    Case = 3, 8
                                        Try
                                            sqlI = New SqlClient.SqlCommand
                                            sqlI.Connection = mySqlConnection
                                            sqlI.CommandText = sqlString
                                            sqlI.Parameters.Add(strFunktionStatusIdUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdUser
                                            sqlI.Parameters.Add(strFunktionStatusIdBackColumn, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                            sqlI.Parameters.Add(strFunktionBackColumnUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdBackColumn
                                            sqlI.Parameters.Add(strFunktionStatusFlag, SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(intUserS)

                                            sqlI.ExecuteNonQuery()
                                            sqlI.Dispose()
                                        Catch exec As System.Exception
                                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                                            boolSave = False
                                        End Try
                                    Case = 4, 9
                                        Try
                                            sqlI = New SqlClient.SqlCommand
                                            sqlI.Connection = mySqlConnection
                                            sqlI.CommandText = sqlString
                                            sqlI.Parameters.Add(strFunktionStatusIdUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdUser
                                            sqlI.Parameters.Add(strFunktionStatusIdBackColumn, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                            sqlI.Parameters.Add(strFunktionBackColumnUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdBackColumn
                                            sqlI.Parameters.Add(strFunktionStatusFlag, SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(intUserS)

                                            sqlI.ExecuteNonQuery()
                                            sqlI.Dispose()
                                        Catch exec As System.Exception
                                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                                            boolSave = False
                                        End Try
                                    Case = 5
                                        Try
                                            sqlI = New SqlClient.SqlCommand
                                            sqlI.Connection = mySqlConnection
                                            sqlI.CommandText = sqlString
                                            sqlI.Parameters.Add(strFunktionStatusIdUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdUser
                                            sqlI.Parameters.Add(strFunktionStatusIdBackColumn, SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                            sqlI.Parameters.Add(strFunktionBackColumnUser, SqlDbType.Int, 0, "StatusId").Value = intStatusIdBackColumn
                                            sqlI.Parameters.Add(strFunktionStatusFlag, SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(intUserS)

                                            sqlI.ExecuteNonQuery()
                                            sqlI.Dispose()
                                        Catch exec As System.Exception
                                            MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                                            boolSave = False
                                        End Try
                                End Select
                            End If
                        Next
                    End If
                Next
                mySqlConnection.Close()
                mySqlConnection.Dispose()
            Finally
                ' Sits in Finally so the cursor returns to default even when an exception leaves
                ' the method.
                Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try
        End If
        ' Disabling the button marks the grid as saved; DataGridStatus_MouseDown only copies
        ' columns while it is disabled.
        If boolSave = True Then
            btnSave2.Enabled = False
        End If

        DatenStatusSpeichern = boolSave

    End Function
    ''' <summary>
    ''' Locks page 2 only when the save succeeded; on failure the button stays enabled and btnClose2
    ''' keeps "Abbrechen", so the user can retry or cancel.
    ''' </summary>
    Private Sub btnSave2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave2.Click


        Cursor.Current = System.Windows.Forms.Cursors.AppStarting
        If DatenStatusSpeichern() Then Seite2Sperren()
        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Any move of the current cell counts as an edit, even when no value changed, and puts
    ''' btnClose2 into cancel mode; btnClose2_Click and FunkStop act on these two states.
    ''' </summary>
    Private Sub DataGridStatus_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridStatus.CurrentCellChanged
        btnSave2.Enabled = True
        btnClose2.Text = "Abbrechen"
    End Sub
    ''' <summary>
    ''' In cancel mode the grid is reloaded from the database, discarding unsaved checkboxes, and
    ''' page 2 is locked; with any other caption the button closes the form.
    ''' </summary>
    Private Sub btnClose2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose2.Click
        If btnClose2.Text = "Abbrechen" Then
            Cursor.Current = System.Windows.Forms.Cursors.AppStarting
            PopulateStatusGrid()
            Seite2Sperren()
            Cursor.Current = System.Windows.Forms.Cursors.Default
        Else
            Close()    'Form schliessen
        End If
    End Sub

    ''' <summary>
    ''' Returns page 2 to its unchanged state, the state that btnClose2_Click, FunkStop and
    ''' DataGridStatus_MouseDown test through the caption and the enabled flag.
    ''' </summary>
    Private Sub Seite2Sperren()

        btnClose2.Text = "Schliessen"

        btnSave2.Enabled = False
    End Sub

    ''' <summary>
    ''' Asks about unsaved changes on both pages and returns True when the caller should stop, that
    ''' is when the user chose Cancel or a requested save failed; False means both pages were saved
    ''' or discarded.
    ''' </summary>
    Private Function FunkStop() As Boolean
        Dim boolRet As Boolean = False


        ' The "Speichern" caption of btnNeu1 is taken as the sign that page 1 holds unsaved user
        ' data.
        If btnNeu1.Text = "Speichern" Then
            Select Case MsgBox("Änderungen des Benutzer speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                Case MsgBoxResult.Yes
                    If Not (DatenSpeichern()) Then
                        boolRet = True
                    Else
                        strMode = ""
                    End If

                ' No discards the page 1 edits by locking page 1 and clearing strMode; the
                ' question about page 2 is still asked afterwards.
                Case MsgBoxResult.No
                    Seite1Sperren()
                    strMode = ""

                Case MsgBoxResult.Cancel
                    boolRet = True

            End Select
        End If
        ' Page 2 is only asked about when page 1 did not already stop, so Cancel or a failed save
        ' on the first question skips the second.
        If (Not boolRet) Then
            If (btnSave2.Enabled) Then
                Select Case MsgBox("Änderungen der Zugriffsberechtigungen speichern?", MsgBoxStyle.YesNoCancel, "SIEMI")
                    Case MsgBoxResult.Yes
                        If (DatenStatusSpeichern()) Then
                            Seite2Sperren()
                        Else
                            boolRet = True
                        End If

                    Case MsgBoxResult.No
                        ' No only locks page 2; the unsaved checkboxes stay visible in the grid
                        ' until it is reloaded.
                        Seite2Sperren()

                    Case MsgBoxResult.Cancel
                        boolRet = True

                End Select
            End If
        End If
        Return boolRet
    End Function

    ''' <summary>
    ''' OK does the same as a double-click on the user list.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DataGridBenutzer_DoubleClick(sender, e)
    End Sub
#End Region
#Region "DataGrid Formating"
    ''' <summary>
    ''' Keeps the user grid inside the tab with a margin equal to the label's X offset on both
    ''' sides, starting 30 pixels below the label; with the label at (8, 8) and a 600 x 400 tab page
    ''' the grid becomes 584 x 354 at (8, 38), leaving 8 pixels at the bottom.
    ''' </summary>
    Private Sub TabPage1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage1.Resize
        DataGridBenutzer.Width = TabPage1.Width - (2 * lblBenutzer.Location.X)
        DataGridBenutzer.Height = TabPage1.Height - (2 * lblBenutzer.Location.Y) - 30
        DataGridBenutzer.Location = New System.Drawing.Point(lblBenutzer.Location.X, lblBenutzer.Location.Y + 30)
    End Sub


#End Region
#Region "Neu - Aendern - Loeschen"

    ''' <summary>
    ''' Switches to the detail tab and starts a new user there through btnNeu1_Click; Enter and Esc
    ''' are then routed to btnNeu1 and btnClose1.
    ''' </summary>
    Private Sub btnNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNeu.Click

        TabControl1.SelectedTab = TabPage2

        btnNeu1_Click(sender, e)

        Me.CancelButton = btnClose1
        Me.AcceptButton = btnNeu1

    End Sub

    ''' <summary>
    ''' Deletes through btnDelete1_Click, then reloads the list and selects the row just above the
    ''' position that was current.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim intNbrOfRows As Integer
        Dim iRowIndex As Integer

        ' The row count comes from the binding manager of the grid's data source rather than from
        ' the grid rows.
        intNbrOfRows = Me.DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember).Count

        iRowIndex = DataGridBenutzer.CurrentCellAddress.Y

        ' A current row of -1 with rows present falls back to 0, which only lets the delete go
        ' ahead, since row 0 is never reselected; an empty list or an index beyond the count shows
        ' a message and ends without deleting.
        If Not (iRowIndex >= 0 And iRowIndex < intNbrOfRows) Then
            If (iRowIndex < 0) And (intNbrOfRows > 0) Then
                iRowIndex = 0
            Else
                MsgBox("Bitte einen Benutzer wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                Return
            End If
        End If

        ' strTabWoher is "Seite1" only during the call to btnDelete1_Click and is "Seite2"
        ' afterwards, whatever it held before.
        strTabWoher = "Seite1"
        btnDelete1_Click(sender, e)
        strTabWoher = "Seite2"

        PopulateDataGrid()

        intNbrOfRows = Me.DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember).Count

        ' Selects the row above the former one: deleting row 3 of 5 leaves 4 rows and selects row
        ' 2, and deleting the last row 4 selects the new last row 3; deleting row 0 selects
        ' nothing.
        If (iRowIndex > 0 And iRowIndex <= intNbrOfRows) Then
            DataGridBenutzer.CurrentCell = DataGridBenutzer.Rows(iRowIndex - 1).Cells(1)
            DataGridBenutzer.Rows(iRowIndex - 1).Selected = True
        End If

    End Sub

#End Region

#Region "Pruefung"
    ''' <summary>
    ''' Runs the duplicate check only when the trimmed name, compared without regard to case,
    ''' differs from strBenutzerMut, so keeping or re-casing the current name raises no message; on
    ''' a duplicate the focus returns to the field.
    ''' </summary>
    Private Sub txtBenutzer_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not (strBenutzerMut.Trim.ToUpper = txtBenutzer.Text.Trim.ToUpper) Then
            If Not (TestObBenutzerVorhanden(txtBenutzer.Text.Trim, intBenutzerId)) Then
                txtBenutzer.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False with a message when another mBenutzer row has the same name; with intBenId
    ''' above 0 that user's own row is excluded, so an existing user may keep its name. Without
    ''' "MSSQL" nothing is checked and the result is True.
    ''' </summary>
    Private Function TestObBenutzerVorhanden(ByVal strBenutzer As String, ByVal intBenId As Integer) As Boolean

        TestObBenutzerVorhanden = True

        Dim sqlString As String

        ' The name goes in as a parameter, and a null name is sent as an empty string.
        sqlString = "SELECT BenutzerId, BenutzerName from mBenutzer where BenutzerName = @BenutzerName"

        If intBenId > 0 Then
            sqlString = sqlString & " AND BenutzerId <> " & intBenId
        End If

        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlClient.SqlConnection
            Dim mySqlCommand As New SqlClient.SqlCommand

            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()
            mySqlCommand.Connection = mySqlConnection

            mySqlCommand.CommandText = sqlString
            mySqlCommand.Parameters.AddWithValue("@BenutzerName", If(strBenutzer, ""))

            ' ExecuteScalar yields the BenutzerId of the first matching row; when no row matches
            ' the result is empty, does not compare as greater than 0, and the name is accepted.
            If mySqlCommand.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Benutzer bereits vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                mySqlConnection.Close()
                TestObBenutzerVorhanden = False
            End If

            mySqlCommand.Dispose()
            mySqlConnection.Close()
            mySqlConnection.Dispose()

        End If
    End Function

    ''' <summary>
    ''' Same check for the employee link: returns False when the MitarbeiterId is already used by
    ''' another user row; the Integer id is placed into the SQL text directly.
    ''' </summary>
    Private Function TestObKurzzVorhanden(ByVal intMitId As Integer, ByVal intBenId As Integer) As Boolean

        TestObKurzzVorhanden = True

        Dim sqlString As String

        sqlString = "SELECT BenutzerId, MitarbeiterId from mBenutzer where MitarbeiterId = " & intMitId

        If intBenId > 0 Then
            sqlString = sqlString & " AND BenutzerId <> " & intBenId
        End If

        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlClient.SqlConnection
            Dim mySqlCommand As New SqlClient.SqlCommand

            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()
            mySqlCommand.Connection = mySqlConnection

            mySqlCommand.CommandText = sqlString

            If mySqlCommand.ExecuteScalar > 0 Then
                Me.Refresh()
                MsgBox("Mitarbeiter wird bereits für einen Benutzer verwendet!", MsgBoxStyle.Exclamation, "SIEMI")
                mySqlConnection.Close()
                TestObKurzzVorhanden = False
            End If

            mySqlCommand.Dispose()
            mySqlConnection.Close()
            mySqlConnection.Dispose()

        End If
    End Function

#End Region

#Region "Events on_change, on_enter, Brush, Trim, truefalse"

    ''' <summary>
    ''' Any edit in the user detail fields marks page 1 as changed through Seite1Geaendert.
    ''' </summary>
    Private Sub on_change(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBenutzer.ValueChanged, _
        txtPasswort.ValueChanged, txtPasswortW.ValueChanged, cmbKurzz.ValueChanged, cmbStatus.ValueChanged
        Seite1Geaendert()
    End Sub

    ''' <summary>
    ''' Every change of txtBenutzerName reloads the user grid.
    ''' </summary>
    Private Sub txtBenutzerName_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBenutzerName.ValueChanged
        PopulateDataGrid()
    End Sub

    ''' <summary>
    ''' Selects the whole content on entry, so typing replaces the old value; the sender is used
    ''' late-bound, so each listed control has to offer SelectAll.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBenutzer.Enter, txtPasswort.Enter, txtPasswortW.Enter
        sender.SelectAll()
    End Sub

#End Region

    ''' <summary>
    ''' A header click copies one column's rights into the stored rows of the next user, but only
    ''' while btnSave2 is disabled, so no pending grid edit is mixed into the copy. Column 5 copies
    ''' column 4 into StatusId 3, a column c above 5 copies column c - 1 into StatusId c - 2, and
    ''' lower headers do nothing. Afterwards the grid is reloaded from the database and page 2 is
    ''' locked.
    ''' </summary>
    Private Sub DataGridStatus_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGridStatus.MouseDown
        Dim ht As DataGridView.HitTestInfo
        Dim sel As Integer
        Dim iRow As Integer
        Dim sqlI As SqlClient.SqlCommand
        Dim mySqlConnection As New SqlClient.SqlConnection
        Dim mySqlCommand As New SqlClient.SqlCommand

        ht = DataGridStatus.HitTest(e.X, e.Y)

        If ht.Type = DataGridViewHitTestType.ColumnHeader And Not (btnSave2.Enabled = True) Then
            Dim iStatusId As Integer
            Dim iStatusFlag As Integer
            Dim iUser As Integer
            Dim cell As DataGridViewCell
            sel = ht.ColumnIndex

            If sel = 5 Then
                If MsgBox("Sollen die Einstellungen vom Admin für User1 übernommen werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

                    Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                    ' The target status is the fixed StatusId 3 here rather than a StatusIdLesen
                    ' lookup.
                    iUser = 3
                    ' The target's rows are deleted first; a failed delete is reported, but the
                    ' inserts below still run.
                    sqlString = "DELETE FROM mStatusFunktion2 Where StatusId = " & iUser
                    Try
                        mySqlConnection.ConnectionString = myConnectionString
                        mySqlConnection.Open()
                        mySqlCommand.Connection = mySqlConnection
                        mySqlCommand.CommandText = sqlString
                        mySqlCommand.ExecuteNonQuery()
                        mySqlCommand.Dispose()
                        mySqlConnection.Close()
                    Catch exec As System.Exception
                        MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                        mySqlConnection.Close()
                    End Try
                    ' Each row copies the flag of column 4 into the target status, with the same
                    ' rules as DatenStatusSpeichern: an empty id counts as 2 and only positive ids
                    ' are written; the connection is opened and closed for every row.
                    For iRow = 0 To DataGridStatus.Rows.Count - 1
                        cell = DataGridStatus(0, iRow)
                        If cell.Value = Nothing Then
                            iStatusId = 2
                        Else
                            iStatusId = cell.Value
                        End If
                        cell = DataGridStatus(4, iRow)
                        If cell.Value = True Then
                            iStatusFlag = 1
                        Else
                            iStatusFlag = 0
                        End If

                        'Datei in siemi eintragen 
                        If iStatusId > 0 Then
                            sqlString = "Insert Into mStatusFunktion2 (StatusId,FirmaId,MenuId,StatusFlag)"
                            sqlString = sqlString & " Values (@StatusId,@FirmaId,@MenuId,@StatusFlag)"

                            mySqlConnection.ConnectionString = myConnectionString
                            mySqlConnection.Open()
                            Try
                                sqlI = New SqlClient.SqlCommand
                                sqlI.Connection = mySqlConnection
                                sqlI.CommandText = sqlString
                                sqlI.Parameters.Add("@StatusId", SqlDbType.Int, 0, "StatusId").Value = iUser
                                sqlI.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                sqlI.Parameters.Add("@MenuId", SqlDbType.Int, 0, "StatusId").Value = iStatusId
                                sqlI.Parameters.Add("@StatusFlag", SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(iStatusFlag)
                                sqlI.ExecuteNonQuery()
                                sqlI.Dispose()
                            Catch exec As System.Exception
                                MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                            End Try
                            mySqlConnection.Close()
                        End If
                    Next
                    PopulateStatusGrid()
                    Seite2Sperren()
                    Exit Sub
                End If
            ElseIf sel > 5 Then
                ' Clicking column 7 asks to copy User2 to User3, reads column 6 and writes
                ' StatusId 5.
                If MsgBox("Sollen die Einstellungen von User" & sel - 5 & " für User" & sel - 4 & " übernommen werden?", MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then
                    Cursor.Current = System.Windows.Forms.Cursors.AppStarting
                    iUser = sel - 2
                    sqlString = "DELETE FROM mStatusFunktion2 Where StatusId = " & iUser
                    Try
                        mySqlConnection.ConnectionString = myConnectionString
                        mySqlConnection.Open()
                        mySqlCommand.Connection = mySqlConnection
                        mySqlCommand.CommandText = sqlString
                        mySqlCommand.ExecuteNonQuery()
                        mySqlCommand.Dispose()
                        mySqlConnection.Close()
                    Catch exec As System.Exception
                        MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                        mySqlConnection.Close()
                    End Try
                    For iRow = 0 To DataGridStatus.Rows.Count - 1
                        cell = DataGridStatus(0, iRow)
                        If cell.Value = Nothing Then
                            iStatusId = 2
                        Else
                            iStatusId = cell.Value
                        End If
                        cell = DataGridStatus(sel - 1, iRow)
                        If cell.Value = True Then
                            iStatusFlag = 1
                        Else
                            iStatusFlag = 0
                        End If

                        'Datei in siemi eintragen 
                        If iStatusId > 0 Then
                            sqlString = "Insert Into mStatusFunktion2 (StatusId,FirmaId,MenuId,StatusFlag)"
                            sqlString = sqlString & " Values (@StatusId,@FirmaId,@MenuId,@StatusFlag)"

                            mySqlConnection.ConnectionString = myConnectionString
                            mySqlConnection.Open()
                            Try
                                sqlI = New SqlClient.SqlCommand
                                sqlI.Connection = mySqlConnection
                                sqlI.CommandText = sqlString
                                sqlI.Parameters.Add("@StatusId", SqlDbType.Int, 0, "StatusId").Value = iUser
                                sqlI.Parameters.Add("@FirmaId", SqlDbType.Int, 0, "FirmaId").Value = gFirma
                                sqlI.Parameters.Add("@MenuId", SqlDbType.Int, 0, "StatusId").Value = iStatusId
                                sqlI.Parameters.Add("@StatusFlag", SqlDbType.VarChar, 1, "StatusFlag").Value = CStr(iStatusFlag)
                                sqlI.ExecuteNonQuery()
                                sqlI.Dispose()
                            Catch exec As System.Exception
                                MsgBox(exec.Message, MsgBoxStyle.Critical, "SIEMI")
                            End Try
                            mySqlConnection.Close()
                        End If
                    Next
                    ' Reloading shows the copied column as it is now stored.
                    PopulateStatusGrid()
                    Seite2Sperren()
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Splits the status strip roughly one sixth, four sixths and one sixth; a form width of 600
    ''' gives 100, 382 and 100.
    ''' </summary>
    Private Sub frmBenutzer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ToolStripStatusLabel1.Width = Math.Round(Me.Width / 6)
        ToolStripStatusLabel2.Width = Math.Round(Me.Width / 6 * 4) - 18
        ToolStripStatusLabel3.Width = Math.Round(Me.Width / 6)
    End Sub

    ''' <summary>
    ''' Same select-all when a field enters edit mode; the late-bound lowercase selectall still
    ''' resolves because Visual Basic names ignore case.
    ''' </summary>
    Private Sub txtBenutzerName_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBenutzerName.AfterEnterEditMode, _
        txtPasswort.AfterEnterEditMode, txtPasswortW.AfterEnterEditMode, txtBenutzer.AfterEnterEditMode, cmbKurzz.AfterEnterEditMode, cmbStatus.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Empty text with items present shows a message and selects the first item, and empty text
    ''' with no items does nothing. Text that matches no item shows a message and is left as typed.
    ''' Otherwise the text is replaced by the selected item's DisplayText.
    ''' </summary>
    Private Sub cmbKurzz_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbKurzz.Leave
        If cmbKurzz.Text = "" Then
            If cmbKurzz.Items.Count > 0 Then
                MsgBox("Bitte Mitarbeiter wählen!", MsgBoxStyle.Critical, "SIEMI")
                cmbKurzz.SelectedIndex = 0
            End If
        Else
            If cmbKurzz.SelectedIndex < 0 Then
                MsgBox("Mitarbeiter nicht vorhanden!", MsgBoxStyle.Critical, "SIEMI")
                Exit Sub
            End If

            cmbKurzz.Text = cmbKurzz.Items(cmbKurzz.SelectedIndex).DisplayText
            cmbKurzz.Refresh()
        End If
    End Sub

End Class
