' Manages the text selection in a date field and in the report-number and time fields, and loads
' and saves an employee's four from/to time pairs for the report date in mRapporteZeit. Leaving a
' time field checks its text as a time, then calls ZeitvonBisSpeichern and ZeitVonBisSaldo;
' ZeitVonBisLesen refills the fields and also ends with ZeitVonBisSaldo. The click and leave
' handlers share intLastField, which holds the TabIndex of the last field visited, so selection
' only snaps on the first click into a field. Database work runs only when myDatabase is "MSSQL",
' and each method opens and closes its own connection from myConnectionString.
' LetzteErfassteZeilenId separately returns the highest mRapporte id for a report number and
' employee.
Partial Public Class frmRapporteUebersicht
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' After a key is released, moves the selection in dtpBisDat between three segments: day at
    ''' position 0 (length 2), month at 3 (length 2) and year at 6 (length 4), so each part can be
    ''' typed over as a block.
    ''' </summary>
    Private Sub dtpBisDat_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpBisDat.KeyUp
        '---------------------------------------------------------------
        If e.KeyCode = Keys.Left Then
            ' Left arrow with the caret at the start wraps round to the year segment.
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 10
            End If
        ElseIf e.KeyCode = Keys.Right Then
            ' Right arrow at position 10, past the year, wraps to the day; at 3 or 6 it widens the
            ' selection to the whole month or year.
            If dtpBisDat.SelectionStart = 10 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 6 Then
                dtpBisDat.SelectionLength = 4
            End If
        Else
            ' For any other key, a caret at a segment start selects that segment.
            If dtpBisDat.SelectionStart = 0 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Then
                ' At 2 the caret has just passed the day. Mid$ is 1-based, so index 1 is position
                ' 0: if it holds a digit, e.g. after typing "12", the month is selected next.
                If IsNumeric(Mid$(dtpBisDat.Text, 1, 1)) Then
                    dtpBisDat.SelectionStart = 3
                    dtpBisDat.SelectionLength = 2
                End If
            ElseIf dtpBisDat.SelectionStart = 3 Then
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 5 Then
                ' Likewise at 5, Mid$ index 4 is position 3, the first month digit; a digit there
                ' moves on to the four-character year.
                If IsNumeric(Mid$(dtpBisDat.Text, 4, 1)) Then
                    dtpBisDat.SelectionStart = 6
                    dtpBisDat.SelectionLength = 4
                End If
            ElseIf dtpBisDat.SelectionStart = 6 Then
                ' At 6 any key keeps the whole year selected.
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If

        End If

    End Sub
    ''' <summary>
    ''' On the first click after another field was last visited, snaps the caret to the segment it
    ''' lies in; later clicks, while intLastField still holds this TabIndex, leave the caret where
    ''' it falls.
    ''' </summary>
    Private Sub dtpBisDat_MouseClick(sender As Object, e As MouseEventArgs) Handles dtpBisDat.MouseClick
        If intLastField <> dtpBisDat.TabIndex Then
            ' Example: a click that puts the caret at 4 selects the month (start 3, length 2); one
            ' at 7 selects the year (start 6, length 4).
            If dtpBisDat.SelectionStart = 0 Or dtpBisDat.SelectionStart = 1 Or dtpBisDat.SelectionStart = 2 Then
                dtpBisDat.SelectionStart = 0
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart = 2 Or dtpBisDat.SelectionStart = 3 Or dtpBisDat.SelectionStart = 4 Then
                dtpBisDat.SelectionStart = 3
                dtpBisDat.SelectionLength = 2
            ElseIf dtpBisDat.SelectionStart >= 5 Then
                dtpBisDat.SelectionStart = 6
                dtpBisDat.SelectionLength = 4
            End If
            ' Recording the TabIndex here stops the next click in the same field from snapping
            ' again.
            intLastField = dtpBisDat.TabIndex
        End If
    End Sub


    ''' <summary>
    ''' Both report-number fields select all their text on the first click into them; sender is used
    ''' late-bound, so its TabIndex and SelectAll are resolved at run time.
    ''' </summary>
    Private Sub on_MouseClick(sender As Object, e As MouseEventArgs) Handles uneRapNr.MouseClick, uneRapNr1.MouseClick
        '------------------------------------------------------------
        If intLastField <> sender.tabindex Then
            sender.selectall()
            intLastField = CShort(sender.tabindex)
        End If
    End Sub

    ''' <summary>
    ''' When a time field loses the focus, checks its text and, if accepted, saves all eight times
    ''' and recalculates. Trimmed text of ":" or of at most one character skips the check, so a
    ''' field cleared down to its separator counts as no time.
    ''' </summary>
    Private Sub UltraMaskEdit_Leave(sender As Object, e As System.EventArgs) Handles txtZeit2b.Leave, txtZeit2v.Leave, txtZeit1b.Leave, txtZeit1v.Leave,
        txtZeit4b.Leave, txtZeit4v.Leave, txtZeit3b.Leave, txtZeit3v.Leave

        '------------------------------------------------------------
        sender.Text = Trim(sender.text)
        If sender.Text <> ":" Then
            If sender.text.Trim.length > 1 Then
                Try
                    ' Assigning the text to a Date converts it; text that cannot be read as a
                    ' time, such as "25:00", throws and lands in the Catch.
                    Dim dtZeit As Date = sender.Text
                Catch ex As Exception
                    MsgBox("Bitte gültige Zeit erfassen!", vbExclamation, "SIEMI")
                    ' Reselecting, refocusing and exiting means invalid text is neither saved nor
                    ' counted, and intLastField keeps its previous value.
                    sender.SelectAll()
                    sender.Focus()
                    Exit Sub
                End Try
            End If
        End If
        ' Saving and the balance run only when the time check above passed or was not needed.
        ZeitvonBisSpeichern()
        ZeitVonBisSaldo()
        ' Stores this field's TabIndex as the last field visited, shared with the click handlers.
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Each entry into a time field selects its whole text, so typing replaces the old time.
    ''' </summary>
    Private Sub UltraMaskEdit_Enter(sender As Object, e As System.EventArgs) Handles txtZeit2b.Enter, txtZeit2v.Enter, txtZeit1b.Enter, txtZeit1v.Enter,
        txtZeit4b.Enter, txtZeit4v.Enter, txtZeit3b.Enter, txtZeit3v.Enter
        '------------------------------------------------------------
        sender.selectAll()

    End Sub


    ''' <summary>
    ''' Unlike the report-number fields, the time fields select all on every click, not only the
    ''' first.
    ''' </summary>
    Private Sub UltraMask_MouseClick(sender As Object, e As MouseEventArgs) Handles txtZeit2b.MouseClick, txtZeit2v.MouseClick, txtZeit1b.MouseClick, txtZeit1v.MouseClick,
        txtZeit4b.MouseClick, txtZeit4v.MouseClick, txtZeit3b.MouseClick, txtZeit3v.MouseClick
        '------------------------------------------------------------
        sender.selectAll()
    End Sub

    ''' <summary>
    ''' Writes the eight time fields for intMitarbeiterId and the report date into mRapporteZeit. It
    ''' looks up the row id, then updates that row or inserts a new one when any time is entered.
    ''' Errors are reported in message boxes; a failing Open reaches the caller, because Open sits
    ''' outside every Try.
    ''' </summary>
    Private Sub ZeitvonBisSpeichern()
        '------------------------------------------------------------
        Dim strDate As String = Date.Now
        ' Both dates become strings in the current culture's format and turn back into dates only
        ' when the database compares or stores them through the parameters.
        Dim strRapDat As String = dtpRapDat.Value
        ' All four periods are tested here. An entry in any of them saves the row; with none, only an
        ' existing row is updated, so clearing every time is saved and no empty row is inserted.
        Dim bolZeiten As Boolean = txtZeit1v.Text.Trim.Length > 1 Or txtZeit1b.Text.Trim.Length > 1 Or txtZeit2v.Text.Trim.Length > 1 Or txtZeit2b.Text.Trim.Length > 1 Or
            txtZeit3v.Text.Trim.Length > 1 Or txtZeit3b.Text.Trim.Length > 1 Or txtZeit4v.Text.Trim.Length > 1 Or txtZeit4b.Text.Trim.Length > 1
            If myDatabase = "MSSQL" Then
                Dim MssqlConnection As New SqlClient.SqlConnection
                ' One command does the lookup and a separate one the write, so each keeps its own
                ' parameter set.
                Dim MssqlCommand As New SqlClient.SqlCommand
                Dim UpdateSqlCommand As New SqlClient.SqlCommand
                Dim MssqlDataReader As SqlClient.SqlDataReader
                Dim intRapporteZeiId As Integer

                MssqlConnection.ConnectionString = myConnectionString
                MssqlConnection.Open()

                ' Matches on employee and date; if several rows match, the loop below keeps the id
                ' of the last one read.
                SqlString = "SELECT RapporteZeitId from mRapporteZeit where MitarbeiterId = " & intMitarbeiterId
                SqlString &= " AND Datum = @Datum"
                ' An id of 0 means no row was found. When the read fails, nothing is saved and
                ' the method returns.
                intRapporteZeiId = 0

                Try
                    Try
                        MssqlCommand.Connection = MssqlConnection
                        MssqlCommand.CommandText = SqlString
                        MssqlCommand.Parameters.AddWithValue("@Datum", If(strRapDat, ""))

                        MssqlDataReader = MssqlCommand.ExecuteReader
                        If MssqlDataReader.HasRows Then
                            Do While MssqlDataReader.Read
                                intRapporteZeiId = CInt(MssqlDataReader.GetValue(0))
                            Loop
                        End If
                        MssqlCommand.Dispose()
                        MssqlDataReader.Close()
                    Catch ex As Exception
                        MsgBox("Fehler beim Lesen der Tageseziten: " & ex.Message, vbCritical, "SIEMI")
                        MssqlConnection.Close()
                        MssqlConnection.Dispose()
                        Exit Sub
                    End Try

                    ' An existing row is updated in place. Each field holding only ":" becomes
                    ' NULL and any other text is passed as a parameter: "08:00" in txtZeit1v gives
                    ' "von1 = @von1" with that value.
                    If intRapporteZeiId > 0 Then
                        SqlString = "UPDATE mRapporteZeit Set "

                        If txtZeit1v.Text = ":" Then
                            SqlString &= " von1 = Null,"
                        Else
                            SqlString &= " von1 = @von1,"
                            UpdateSqlCommand.Parameters.AddWithValue("@von1", txtZeit1v.Text)
                        End If
                        If txtZeit1b.Text = ":" Then
                            SqlString &= " bis1 = Null,"
                        Else
                            SqlString &= " bis1 = @bis1,"
                            UpdateSqlCommand.Parameters.AddWithValue("@bis1", txtZeit1b.Text)
                        End If

                        If txtZeit2v.Text = ":" Then
                            SqlString &= " von2 = Null,"
                        Else
                            SqlString &= " von2 = @von2,"
                            UpdateSqlCommand.Parameters.AddWithValue("@von2", txtZeit2v.Text)
                        End If
                        If txtZeit2b.Text = ":" Then
                            SqlString &= " bis2 = Null,"
                        Else
                            SqlString &= " bis2 = @bis2,"
                            UpdateSqlCommand.Parameters.AddWithValue("@bis2", txtZeit2b.Text)
                        End If

                        If txtZeit3v.Text = ":" Then
                            SqlString &= " von3 = Null,"
                        Else
                            SqlString &= " von3 = @von3,"
                            UpdateSqlCommand.Parameters.AddWithValue("@von3", txtZeit3v.Text)
                        End If
                        If txtZeit3b.Text = ":" Then
                            SqlString &= " bis3 = Null,"
                        Else
                            SqlString &= " bis3 = @bis3,"
                            UpdateSqlCommand.Parameters.AddWithValue("@bis3", txtZeit3b.Text)
                        End If

                        If txtZeit4v.Text = ":" Then
                            SqlString &= " von4 = Null,"
                        Else
                            SqlString &= " von4 = @von4,"
                            UpdateSqlCommand.Parameters.AddWithValue("@von4", txtZeit4v.Text)
                        End If
                        If txtZeit4b.Text = ":" Then
                            SqlString &= " bis4 = Null,"
                        Else
                            SqlString &= " bis4 = @bis4,"
                            UpdateSqlCommand.Parameters.AddWithValue("@bis4", txtZeit4b.Text)
                        End If

                        ' The last SET item has no trailing comma, which lets every field clause
                        ' above end in one.
                        SqlString &= " UpdatedBy = @UpdatedBy,"
                        UpdateSqlCommand.Parameters.AddWithValue("@UpdatedBy", gUserId)
                        SqlString &= " UpdatedDate = @UpdatedDate"
                        UpdateSqlCommand.Parameters.AddWithValue("@UpdatedDate", strDate)
                        ' The id goes into the string directly; it is the integer read from the
                        ' table above.
                        SqlString &= " WHERE RapporteZeitId = " & intRapporteZeiId
                        Try
                            UpdateSqlCommand.Connection = MssqlConnection
                            UpdateSqlCommand.CommandText = SqlString
                            UpdateSqlCommand.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Fehler beim Speichern der Tageszeiten!" & ex.Message, vbCritical, "SIEMI")
                        End Try

                    ElseIf bolZeiten Then
                        ' With no row found, a row is inserted only if bolZeiten is true. Unlike
                        ' the update, a ":" field is stored here as an empty string rather than
                        ' NULL.
                        SqlString = "INSERT INTO mRapporteZeit (MitarbeiterId, Datum, von1, bis1, von2, bis2, von3, bis3, von4, bis4, UpdatedBy, UpdatedDate) "
                        SqlString &= " VALUES (@MitarbeiterId, @Datum, @von1, @bis1, @von2, @bis2, @von3, @bis3, @von4, @bis4, @UpdatedBy, @UpdatedDate)"

                        ' The parameters are typed: the times as VarChar of size 8 and the dates
                        ' as SmallDateTime, set from the strings built at the start.
                        UpdateSqlCommand.Parameters.Add("@MitarbeiterId", SqlDbType.Int, 4, "MitarbeiterId").Value = intMitarbeiterId
                        UpdateSqlCommand.Parameters.Add("@Datum", SqlDbType.SmallDateTime, 4, "Datum").Value = strRapDat

                        If txtZeit1v.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@von1", SqlDbType.VarChar, 8, "von1").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@von1", SqlDbType.VarChar, 8, "von1").Value = txtZeit1v.Text
                        End If
                        If txtZeit1b.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@bis1", SqlDbType.VarChar, 8, "bis1").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@bis1", SqlDbType.VarChar, 8, "bis1").Value = txtZeit1b.Text
                        End If

                        If txtZeit2v.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@von2", SqlDbType.VarChar, 8, "von2").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@von2", SqlDbType.VarChar, 8, "von2").Value = txtZeit2v.Text
                        End If
                        If txtZeit2b.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@bis2", SqlDbType.VarChar, 8, "bis2").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@bis2", SqlDbType.VarChar, 8, "bis2").Value = txtZeit2b.Text
                        End If

                        If txtZeit3v.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@von3", SqlDbType.VarChar, 8, "von3").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@von3", SqlDbType.VarChar, 8, "von3").Value = txtZeit3v.Text
                        End If
                        If txtZeit3b.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@bis3", SqlDbType.VarChar, 8, "bis3").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@bis3", SqlDbType.VarChar, 8, "bis3").Value = txtZeit3b.Text
                        End If

                        If txtZeit4v.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@von4", SqlDbType.VarChar, 8, "von4").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@von4", SqlDbType.VarChar, 8, "von4").Value = txtZeit4v.Text
                        End If
                        If txtZeit4b.Text = ":" Then
                            UpdateSqlCommand.Parameters.Add("@bis4", SqlDbType.VarChar, 8, "bis4").Value = ""
                        Else
                            UpdateSqlCommand.Parameters.Add("@bis4", SqlDbType.VarChar, 8, "bis4").Value = txtZeit4b.Text
                        End If

                        UpdateSqlCommand.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                        UpdateSqlCommand.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDate
                        Try

                            UpdateSqlCommand.Connection = MssqlConnection
                            UpdateSqlCommand.CommandText = SqlString
                            UpdateSqlCommand.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Fehler beim Speichern der Tageszeiten!" & ex.Message, vbCritical, "SIEMI")
                        End Try
                    End If
                Catch ex As Exception
                    ' Catches any error the inner Try blocks do not handle, so execution still
                    ' reaches the connection cleanup below.
                    MsgBox("Fehler beim Speichern der Tageszeiten: " & ex.Message, vbCritical, "SIEMI")
                End Try
                ' Reached on every path except the early exit after a failed lookup, which closes
                ' the connection itself.
                MssqlConnection.Close()
                MssqlConnection.Dispose()

            ElseIf myDatabase = "Pervasive" Then
            End If
    End Sub

    ''' <summary>
    ''' Fills the eight time fields from the mRapporteZeit row for the current employee and the
    ''' dtpRapDat date, then recalculates through ZeitVonBisSaldo.
    ''' </summary>
    Private Sub ZeitVonBisLesen()
        '------------------------------------------------------------
        txtZeit1v.Text = ""
        txtZeit1b.Text = ""
        txtZeit2v.Text = ""
        txtZeit2b.Text = ""
        txtZeit3v.Text = ""
        txtZeit3b.Text = ""
        txtZeit4v.Text = ""
        txtZeit4b.Text = ""

        ' Because the fields were cleared above, a date with no row, a NULL column, a read error
        ' or a database other than MSSQL leaves them empty.
        If myDatabase = "MSSQL" Then
            Dim MssqlConnection As New SqlClient.SqlConnection
            Dim MssqlCommand As New SqlClient.SqlCommand
            Dim MssqlDataReader As SqlClient.SqlDataReader

            MssqlConnection.ConnectionString = myConnectionString
            MssqlConnection.Open()

            SqlString = "SELECT RapporteZeitId, von1, bis1, von2, bis2, von3, bis3, von4, bis4  from mRapporteZeit where MitarbeiterId = " & intMitarbeiterId
            SqlString &= " AND Datum = @Datum"
            Try
                Try
                    MssqlCommand.Connection = MssqlConnection
                    MssqlCommand.CommandText = SqlString
                    ' CStr turns the picker's date into a string in the current culture's format,
                    ' the same form ZeitvonBisSpeichern uses for its lookup.
                    MssqlCommand.Parameters.AddWithValue("@Datum", If(CStr(dtpRapDat.Value), ""))

                    MssqlDataReader = MssqlCommand.ExecuteReader
                    If MssqlDataReader.HasRows Then
                        Do While MssqlDataReader.Read
                            ' GetString expects text columns; a column of another type would throw
                            ' and be reported by the inner Catch. When several rows match, later
                            ' rows overwrite only the fields whose columns are not NULL.
                            If Not MssqlDataReader.IsDBNull(1) Then
                                txtZeit1v.Text = MssqlDataReader.GetString(1)
                            End If
                            If Not MssqlDataReader.IsDBNull(2) Then
                                txtZeit1b.Text = MssqlDataReader.GetString(2)
                            End If
                            If Not MssqlDataReader.IsDBNull(3) Then
                                txtZeit2v.Text = MssqlDataReader.GetString(3)
                            End If
                            If Not MssqlDataReader.IsDBNull(4) Then
                                txtZeit2b.Text = MssqlDataReader.GetString(4)
                            End If
                            If Not MssqlDataReader.IsDBNull(5) Then
                                txtZeit3v.Text = MssqlDataReader.GetString(5)
                            End If
                            If Not MssqlDataReader.IsDBNull(6) Then
                                txtZeit3b.Text = MssqlDataReader.GetString(6)
                            End If
                            If Not MssqlDataReader.IsDBNull(7) Then
                                txtZeit4v.Text = MssqlDataReader.GetString(7)
                            End If
                            If Not MssqlDataReader.IsDBNull(8) Then
                                txtZeit4b.Text = MssqlDataReader.GetString(8)
                            End If

                        Loop
                    End If
                    MssqlCommand.Dispose()
                    MssqlDataReader.Close()
                Catch ex As Exception
                    MsgBox("Fehler beim Lesen der Tageseziten: " & ex.Message, vbCritical, "SIEMI")
                End Try
            Catch ex As Exception
                MsgBox("Fehler beim Lesen der Tageszeiten: " & ex.Message, vbCritical, "SIEMI")
            End Try
            MssqlConnection.Close()
            MssqlConnection.Dispose()

        ElseIf myDatabase = "Pervasive" Then
        End If
        ' Runs whatever the database type or the outcome of the read, so the balance matches the
        ' fields as they now stand.
        ZeitVonBisSaldo()
    End Sub

    ''' <summary>
    ''' Returns the highest RapporteId in mRapporte for the given report number and employee. It
    ''' returns 0 when no row is found, when every id is NULL, or when myDatabase is not "MSSQL".
    ''' </summary>
    Private Function LetzteErfassteZeilenId(strRapporteNummer As String, intMitarbeiterId As Integer) As Integer
        '-----------------------------------------------------------------------------------------------------------

        Dim SqlcommandLine As String
        Dim intId As Integer = 0
        ' The parameter intMitarbeiterId hides any member of the same name, so the caller's value
        ' goes into the query; sorting DESC puts the largest id first.
        SqlcommandLine = "SELECT mRapporte.RapporteId FROM mRapporte " &
                        " WHERE mRapporte.RapporteNummer = @RapporteNummer" &
                        " AND  mRapporte.MitarbeiterId = " & intMitarbeiterId & " order by mRapporte.RapporteId DESC "

        If myDatabase = "MSSQL" Then
            Dim MssqlConnection As New SqlClient.SqlConnection
            Dim MssqlDataReader As SqlClient.SqlDataReader
            Dim MssqlCommand As New SqlClient.SqlCommand
            MssqlConnection.ConnectionString = myConnectionString
            MssqlConnection.Open()

            MssqlCommand.Connection = MssqlConnection
            MssqlCommand.CommandText = SqlcommandLine
            MssqlCommand.Parameters.AddWithValue("@RapporteNummer", If(strRapporteNummer, ""))
            ' A query error here closes the connection and then reaches the caller instead
            ' of a message box.
            Try
                MssqlDataReader = MssqlCommand.ExecuteReader
            Catch
                MssqlConnection.Close()
                MssqlConnection.Dispose()
                Throw
            End Try
            Try
                ' Exits at the first id that is not NULL, which the sort order makes the largest.
                Do While MssqlDataReader.Read
                    If Not MssqlDataReader.IsDBNull(0) Then
                        intId = CInt(MssqlDataReader.GetValue(0))
                        Exit Do
                    End If
                Loop
                MssqlDataReader.Close()
                MssqlCommand.Dispose()
            Catch ex As Exception
                ' A read error is shown, and the function still returns intId: 0, or the id
                ' already taken.
                MsgBox("Fehler beim Lesen der letzten RapporteId: " & ex.Message, vbCritical, "SIEMI")
            End Try
            MssqlConnection.Close()
            MssqlConnection.Dispose()
        End If
        ' Assigning to the function name sets the return value.
        LetzteErfassteZeilenId = intId
    End Function

End Class
