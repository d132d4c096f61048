''' <summary>
''' Edits one row of table mSollZeit: a code, twelve monthly numeric values, and a locked flag
''' stored in Status. A caller sets strSuche and calls DatenLesen to load an existing row, which
''' also stores that row's SollZeitId in intSollZeitId2, or calls DatenLoeschen to blank the fields.
''' The save button checks the code, rejects a code already used by another row, and then updates
''' the loaded row or inserts a new one, returning DialogResult.OK on success. Berechnen keeps the
''' total field equal to the sum of the twelve month editors whenever they are loaded, cleared or
''' left. Clicks and edit mode select a field's text, so typing replaces the old value.
''' </summary>
Public Class frmSollzeit
    ''' <summary>
    ''' Code to look up in DatenLesen. The caller must set it before that call.
    ''' </summary>
    Public strSuche As String
    ''' <summary>
    ''' Primary key of the loaded row. Zero means no row is loaded, and btnSpeichern_Click then
    ''' inserts instead of updating.
    ''' </summary>
    Public intSollZeitId2 As Integer
    ''' <summary>
    ''' Tab index of the field last left or selected. TextMarkieren compares against it so the
    ''' select-all happens only on the first click into a different field.
    ''' </summary>
    Private intLastField As Integer = 0

    Private Sub frmSollzeit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Loads the row whose SollZeitCode equals strSuche into the controls, and only when myDatabase
    ''' is "MSSQL". If no row matches, the loop body never runs, so the controls and intSollZeitId2
    ''' keep whatever they held before. If several rows match, the last one read wins.
    ''' </summary>
    Public Sub DatenLesen()
        Dim strSqlString As String

        ' The server computes the Summe column, but it is never read. The form total comes from
        ' Berechnen after loading.
        strSqlString = "Select SollZeitId, SollZeitCode, Month1, Month2, Month3, Month4, Month5, Month6, Month7, Month8, Month9, Month10, Month11, Month12, Status, (Month1+Month2+Month3+Month4+Month5+Month6+Month7+Month8+Month9+Month10+Month11+Month12) As Summe " & _
                                " FROM mSollZeit" & _
                                " WHERE SollZeitCode=@SollZeitCode"
        If myDatabase = "MSSQL" Then
            Dim sqlConnection1 As New SqlClient.SqlConnection
            Dim sqlReader As SqlClient.SqlDataReader
            Dim command As SqlClient.SqlCommand
            sqlConnection1.ConnectionString = myConnectionString
            sqlConnection1.Open()
            command = New SqlClient.SqlCommand
            command.Connection = sqlConnection1
            command.CommandText = strSqlString
            ' A Nothing search string is sent as an empty string, so the parameter always carries
            ' a value.
            command.Parameters.AddWithValue("@SollZeitCode", If(strSuche, ""))
            sqlReader = command.ExecuteReader()
            Try
                While sqlReader.Read
                    ' Each column is tested for DBNull before typed access, because the typed
                    ' getters throw on null. A null id becomes 0, a null code becomes empty and a
                    ' null month becomes 0.
                    If sqlReader.IsDBNull(0) Then
                        intSollZeitId2 = 0
                    Else
                        intSollZeitId2 = sqlReader.GetInt32(0)
                    End If

                    If sqlReader.IsDBNull(1) Then
                        txtCode.Text = ""
                    Else
                        txtCode.Text = sqlReader.GetString(1)
                    End If

                    If sqlReader.IsDBNull(2) Then
                        uneMonat1.Value = 0
                    Else
                        ' GetDouble only succeeds when the column is a double-precision type in
                        ' the database; any other type raises an exception that the Catch below
                        ' reports.
                        uneMonat1.Value = sqlReader.GetDouble(2)
                    End If

                    If sqlReader.IsDBNull(3) Then
                        uneMonat2.Value = 0
                    Else
                        uneMonat2.Value = sqlReader.GetDouble(3)
                    End If
                    If sqlReader.IsDBNull(4) Then
                        uneMonat3.Value = 0
                    Else
                        uneMonat3.Value = sqlReader.GetDouble(4)
                    End If
                    If sqlReader.IsDBNull(5) Then
                        uneMonat4.Value = 0
                    Else
                        uneMonat4.Value = sqlReader.GetDouble(5)
                    End If
                    If sqlReader.IsDBNull(6) Then
                        uneMonat5.Value = 0
                    Else
                        uneMonat5.Value = sqlReader.GetDouble(6)
                    End If
                    If sqlReader.IsDBNull(7) Then
                        uneMonat6.Value = 0
                    Else
                        uneMonat6.Value = sqlReader.GetDouble(7)
                    End If
                    If sqlReader.IsDBNull(8) Then
                        uneMonat7.Value = 0
                    Else
                        uneMonat7.Value = sqlReader.GetDouble(8)
                    End If
                    If sqlReader.IsDBNull(9) Then
                        uneMonat8.Value = 0
                    Else
                        uneMonat8.Value = sqlReader.GetDouble(9)
                    End If
                    If sqlReader.IsDBNull(10) Then
                        uneMonat9.Value = 0
                    Else
                        uneMonat9.Value = sqlReader.GetDouble(10)
                    End If
                    If sqlReader.IsDBNull(11) Then
                        uneMonat10.Value = 0
                    Else
                        uneMonat10.Value = sqlReader.GetDouble(11)
                    End If
                    If sqlReader.IsDBNull(12) Then
                        uneMonat11.Value = 0
                    Else
                        uneMonat11.Value = sqlReader.GetDouble(12)
                    End If
                    If sqlReader.IsDBNull(13) Then
                        uneMonat12.Value = 0
                    Else
                        uneMonat12.Value = sqlReader.GetDouble(13)
                    End If

                    ' Status counts as locked only when it equals 1. Null and any other value
                    ' leave the checkbox cleared.
                    If Not (sqlReader.IsDBNull(14)) Then
                        If sqlReader.GetValue(14) = 1 Then
                            cbSollZeitGesperrt.Checked = True
                        Else
                            cbSollZeitGesperrt.Checked = False
                        End If
                    Else
                        cbSollZeitGesperrt.Checked = False
                    End If
                End While
                sqlReader.Close()
                ' Recomputes the total from the editors just filled. For example, twelve months of
                ' 160 give 1920.
                Berechnen()

            Catch Ex As Exception
                MsgBox(Ex.Message)
            End Try
            sqlConnection1.Close()
        End If
    End Sub
    ''' <summary>
    ''' Sums the twelve month editors into uneTotal. It is called after loading, after clearing and
    ''' after every field leave, so the total always follows the months. Example: months 160, 160
    ''' and 150 with nine zeros give 470.
    ''' </summary>
    Private Sub Berechnen()
        Dim dblTotal As Double

        dblTotal = uneMonat1.Value + uneMonat2.Value + uneMonat3.Value + uneMonat4.Value + uneMonat5.Value + uneMonat6.Value
        dblTotal = dblTotal + uneMonat7.Value + uneMonat8.Value + uneMonat9.Value + uneMonat10.Value + uneMonat11.Value + uneMonat12.Value
        uneTotal.Value = dblTotal
    End Sub

    ''' <summary>
    ''' Closes without saving and reports Cancel to the caller.
    ''' </summary>
    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Shared Leave handler for the code and all month fields. It records the tab index of the
    ''' field being left through late binding and refreshes the total, so a changed month shows in
    ''' uneTotal as soon as focus moves.
    ''' </summary>
    Private Sub on_leave(sender As Object, e As EventArgs) Handles txtCode.Leave, uneMonat1.Leave, uneMonat2.Leave, uneMonat3.Leave, uneMonat4.Leave, uneMonat5.Leave, uneMonat6.Leave, uneMonat7.Leave, uneMonat8.Leave, uneMonat9.Leave, uneMonat10.Leave, uneMonat11.Leave, uneMonat12.Leave
        intLastField = sender.tabindex
        Berechnen()
    End Sub

    ''' <summary>
    ''' Saves the form. After DatenUeberpruefung passes, intSollZeitId2 &gt; 0 selects the update
    ''' path for the loaded row; otherwise the insert path runs. Both paths first look for the same
    ''' code in another row and stop with a message if one exists. Both set DialogResult.OK and
    ''' close only after the write command returns.
    ''' </summary>
    Private Sub btnSpeichern_Click(sender As Object, e As EventArgs) Handles btnSpeichern.Click
        Dim strSqlString, strSelect As String
        Dim strDatum As String = System.DateTime.Now

        If DatenUeberpruefung() Then
            ' The duplicate query excludes the row being edited. A row can therefore be saved with
            ' its unchanged code, and only another row with the same code blocks it.
            If intSollZeitId2 > 0 Then
                strDatum = System.DateTime.Today
                strSelect = "SELECT SollZeitId, SollZeitCode from mSollZeit where SollZeitCode = @SollZeitCode AND"
                strSelect = strSelect & " SollZeitId <> " & intSollZeitId2

                If myDatabase = "MSSQL" Then
                    Dim sqlConnection1 As New SqlClient.SqlConnection
                    Dim sqlCommandInsert As New SqlClient.SqlCommand
                    Dim sqlCommandCheck As New SqlClient.SqlCommand
                    sqlConnection1.ConnectionString = myConnectionString
                    Try
                        sqlConnection1.Open()
                        sqlCommandCheck.Connection = sqlConnection1
                        sqlCommandCheck.CommandText = strSelect
                        sqlCommandCheck.Parameters.AddWithValue("@SollZeitCode", txtCode.Text.Trim)
                        ' ExecuteScalar returns the first column of the first match, which is a
                        ' SollZeitId. Any found row with a positive id therefore counts as a
                        ' duplicate.
                        If sqlCommandCheck.ExecuteScalar > 0 Then     'Prüfen ob Code bereits vorhanden ist.
                            Me.Refresh()
                            MsgBox("Code bereits vorhanden!", MsgBoxStyle.Critical)
                            sqlConnection1.Close()
                            Exit Sub
                        End If
                    Catch Ex As Exception
                        MsgBox(Ex.Message)
                        sqlConnection1.Close()
                        Exit Sub
                    End Try
                    ' The update rewrites every month value, the audit fields UpdatedBy and
                    ' UpdatedDate, and Status as a literal '1' or '0' taken from the checkbox. The
                    ' key is appended as the integer intSollZeitId2.
                    strSqlString = "UPDATE mSollZeit Set SollZeitCode = @SollZeitCode,"
                    strSqlString = strSqlString & " Month1 = @Month1,"
                    strSqlString = strSqlString & " Month2 = @Month2,"
                    strSqlString = strSqlString & " Month3 = @Month3,"
                    strSqlString = strSqlString & " Month4 = @Month4,"
                    strSqlString = strSqlString & " Month5 = @Month5,"
                    strSqlString = strSqlString & " Month6 = @Month6,"
                    strSqlString = strSqlString & " Month7 = @Month7,"
                    strSqlString = strSqlString & " Month8 = @Month8,"
                    strSqlString = strSqlString & " Month9 = @Month9,"
                    strSqlString = strSqlString & " Month10 = @Month10,"
                    strSqlString = strSqlString & " Month11 = @Month11,"
                    strSqlString = strSqlString & " Month12 = @Month12,"
                    strSqlString = strSqlString & " UpdatedBy = @UpdatedBy,"
                    strSqlString = strSqlString & " UpdatedDate = @UpdatedDate,"
                    If cbSollZeitGesperrt.Checked Then
                        strSqlString = strSqlString & " Status = '1'"
                    Else
                        strSqlString = strSqlString & " Status = '0'"
                    End If

                    strSqlString = strSqlString & " Where SollZeitId = " & intSollZeitId2

                    Try
                        sqlCommandInsert.Connection = sqlConnection1
                        sqlCommandInsert.CommandText = strSqlString
                        ' The code is stored trimmed and upper-cased, so " ab1 " is saved as
                        ' "AB1". The duplicate check above compared only the trimmed text.
                        sqlCommandInsert.Parameters.AddWithValue("@SollZeitCode", txtCode.Text.ToUpper.Trim)
                        sqlCommandInsert.Parameters.AddWithValue("@Month1", uneMonat1.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month2", uneMonat2.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month3", uneMonat3.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month4", uneMonat4.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month5", uneMonat5.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month6", uneMonat6.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month7", uneMonat7.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month8", uneMonat8.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month9", uneMonat9.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month10", uneMonat10.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month11", uneMonat11.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@Month12", uneMonat12.Value)
                        sqlCommandInsert.Parameters.AddWithValue("@UpdatedBy", gUserId)
                        sqlCommandInsert.Parameters.AddWithValue("@UpdatedDate", strDatum)
                        sqlCommandInsert.ExecuteNonQuery()
                        ' OK is set before closing, so the caller can tell a saved record from a
                        ' cancel.
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    Catch Ex As Exception
                        MsgBox(Ex.Message)
                    End Try
                    sqlConnection1.Close()
                    Me.Close()
                End If

            Else
                ' New row: this duplicate check has no id exclusion, because the row does not
                ' exist yet. UpdatedDate gets today's date, replacing the Now value set at
                ' declaration.
                strDatum = System.DateTime.Today
                strSelect = "SELECT SollZeitId, SollZeitCode from mSollZeit where SollZeitCode= @SollZeitCode"
                If myDatabase = "MSSQL" Then
                    Dim sqlConnection1 As New SqlClient.SqlConnection
                    Dim sqlCommandInsert As New SqlClient.SqlCommand
                    Dim sqlCommandCheck As New SqlClient.SqlCommand
                    sqlConnection1.ConnectionString = myConnectionString
                    Try
                        sqlConnection1.Open()
                        sqlCommandCheck.Connection = sqlConnection1
                        sqlCommandCheck.CommandText = strSelect
                        sqlCommandCheck.Parameters.AddWithValue("@SollZeitCode", txtCode.Text.Trim)
                        If sqlCommandCheck.ExecuteScalar > 0 Then
                            Me.Refresh()
                            MsgBox("Code für Sollzeit bereits vorhanden!", MsgBoxStyle.Critical)
                            sqlConnection1.Close()
                            Exit Sub
                        End If
                    Catch Ex As Exception
                        MsgBox(Ex.Message)
                        sqlConnection1.Close()
                        Exit Sub
                    End Try
                    strSqlString = "Insert Into mSollZeit (SollZeitCode,FirmaId,Month1,Month2,Month3,Month4,Month5,Month6,Month7,Month8,Month9,Month10,Month11,Month12,UpdatedBy,UpdatedDate,Status)"
                    strSqlString = strSqlString & " Values (@SollZeitCode, @FirmaId, @Month1, @Month2, @Month3, @Month4, @Month5, @Month6, @Month7, @Month8, @Month9, @Month10, @Month11, @Month12, @UpdatedBy, @UpdatedDate, @Status) "
                    Try
                        sqlCommandInsert.Connection = sqlConnection1
                        sqlCommandInsert.CommandText = strSqlString

                        ' Insert parameters are typed. The code is sent as VarChar of size 6 and
                        ' each month as Float. FirmaId comes from gFirma and is written only on
                        ' insert; the update path does not touch it.
                        sqlCommandInsert.Parameters.Add("@SollZeitCode", SqlDbType.VarChar, 6, "SollZeitCode").Value = txtCode.Text.Trim.ToUpper
                        sqlCommandInsert.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        sqlCommandInsert.Parameters.Add("@Month1", SqlDbType.Float, 6, "Month1").Value = uneMonat1.Value
                        sqlCommandInsert.Parameters.Add("@Month2", SqlDbType.Float, 6, "Month2").Value = uneMonat2.Value
                        sqlCommandInsert.Parameters.Add("@Month3", SqlDbType.Float, 6, "Month3").Value = uneMonat3.Value
                        sqlCommandInsert.Parameters.Add("@Month4", SqlDbType.Float, 6, "Month4").Value = uneMonat4.Value
                        sqlCommandInsert.Parameters.Add("@Month5", SqlDbType.Float, 6, "Month5").Value = uneMonat5.Value
                        sqlCommandInsert.Parameters.Add("@Month6", SqlDbType.Float, 6, "Month6").Value = uneMonat6.Value
                        sqlCommandInsert.Parameters.Add("@Month7", SqlDbType.Float, 6, "Month7").Value = uneMonat7.Value
                        sqlCommandInsert.Parameters.Add("@Month8", SqlDbType.Float, 6, "Month8").Value = uneMonat8.Value
                        sqlCommandInsert.Parameters.Add("@Month9", SqlDbType.Float, 6, "Month9").Value = uneMonat9.Value
                        sqlCommandInsert.Parameters.Add("@Month10", SqlDbType.Float, 6, "Month10").Value = uneMonat10.Value
                        sqlCommandInsert.Parameters.Add("@Month11", SqlDbType.Float, 6, "Month11").Value = uneMonat11.Value
                        sqlCommandInsert.Parameters.Add("@Month12", SqlDbType.Float, 6, "Month12").Value = uneMonat12.Value
                        sqlCommandInsert.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        sqlCommandInsert.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
                        ' A locked flag is written as integer 1 and an unlocked one as 0, which
                        ' matches how DatenLesen reads Status back.
                        If cbSollZeitGesperrt.Checked Then
                            sqlCommandInsert.Parameters.Add("@Status", SqlDbType.Int, 0, "Status").Value = 1
                        Else
                            sqlCommandInsert.Parameters.Add("@Status", SqlDbType.Int, 0, "Status").Value = 0
                        End If

                        sqlCommandInsert.ExecuteNonQuery()
                        Me.DialogResult = System.Windows.Forms.DialogResult.OK
                        Me.Close()
                    Catch Ex As Exception
                        MsgBox(Ex.Message, MsgBoxStyle.Critical)
                    End Try
                    sqlConnection1.Close()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns False and shows a message when the code is empty or only spaces, such as "   ". The
    ''' month values are not checked, so all zeros pass.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim blnOk As Boolean = True

        If txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code für Sollzeit erfassen!", MsgBoxStyle.Critical)
            blnOk = False
        End If

        Return blnOk
    End Function
    ''' <summary>
    ''' Blanks the code, the months and the lock checkbox, then recomputes the total, which becomes
    ''' 0. intSollZeitId2 is not changed here, so whether a later save inserts or updates still
    ''' depends on the value the caller left in it.
    ''' </summary>
    Public Sub DatenLoeschen()
        txtCode.Text = ""
        uneMonat1.Value = 0
        uneMonat2.Value = 0
        uneMonat3.Value = 0
        uneMonat4.Value = 0
        uneMonat5.Value = 0
        uneMonat6.Value = 0
        uneMonat7.Value = 0
        uneMonat8.Value = 0
        uneMonat9.Value = 0
        uneMonat10.Value = 0
        uneMonat11.Value = 0
        uneMonat12.Value = 0
        cbSollZeitGesperrt.Checked = False
        Berechnen()
    End Sub

    ''' <summary>
    ''' Selects the whole content when a field enters edit mode, through a late-bound call on the
    ''' sender, so typed input replaces the old value.
    ''' </summary>
    Private Sub on_AfterEnterEditMode(sender As Object, e As EventArgs) Handles txtCode.AfterEnterEditMode, uneMonat1.AfterEnterEditMode, uneMonat2.AfterEnterEditMode, uneMonat3.AfterEnterEditMode, uneMonat4.AfterEnterEditMode, uneMonat5.AfterEnterEditMode, uneMonat6.AfterEnterEditMode, uneMonat7.AfterEnterEditMode, uneMonat8.AfterEnterEditMode, uneMonat9.AfterEnterEditMode, uneMonat10.AfterEnterEditMode, uneMonat11.AfterEnterEditMode, uneMonat12.AfterEnterEditMode
        sender.selectall
    End Sub
    ''' <summary>
    ''' Mouse clicks in month fields go through TextMarkieren, so only the first click into a field
    ''' selects everything.
    ''' </summary>
    Private Sub Betrag_MouseClick(sender As Object, e As MouseEventArgs) Handles uneMonat1.MouseClick, uneMonat2.MouseClick, uneMonat3.MouseClick, uneMonat4.MouseClick, uneMonat5.MouseClick, uneMonat6.MouseClick, uneMonat7.MouseClick, uneMonat8.MouseClick, uneMonat9.MouseClick, uneMonat10.MouseClick, uneMonat11.MouseClick, uneMonat12.MouseClick
        TextMarkieren(sender)
    End Sub
    Private Sub TextMarkieren(ByVal sender As Object)
        ' Example: leaving the field with tab index 5 stores 5. Clicking a field with index 7 then
        ' selects its text and stores 7. A second click in that field sees 7 and leaves the caret
        ' where the user clicked.
        If intLastField <> sender.tabindex Then
            ' Only numeric editors get their selection set. Any other sender just updates
            ' intLastField.
            If TypeOf sender Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                Dim txt As Infragistics.Win.UltraWinEditors.UltraNumericEditor = sender
                If txt IsNot Nothing Then
                    txt.Editor.SelectionStart = 0
                    txt.Editor.SelectionLength = txt.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub
    ''' <summary>
    ''' The topic is the form's Name plus ".htm", so a form named frmSollzeit opens frmSollzeit.htm
    ''' inside HilfeDatei, with mdiSIEMI as the parent window.
    ''' </summary>
    Private Sub Hilfe(sender As Object, ByVal hlpevent As HelpEventArgs) Handles MyBase.HelpRequested
        ' Hilfe auf Index Blatt mit entsprechenden Namen ansteuern
        Dim strHtm As String = Me.Name & ".htm"
        System.Windows.Forms.Help.ShowHelp(mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strHtm)
    End Sub
End Class
