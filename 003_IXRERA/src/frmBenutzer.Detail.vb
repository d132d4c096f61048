' Drives a user-maintenance form with three tabs: a grid of users, a detail page for one user, and
' a grid of menu rights per status group. The detail page's state lives in button captions and in
' strMode. Seite1Geaendert switches it to editing (Speichern/Abbrechen) and Seite1Sperren returns
' it to browsing. TabControl1_Click, btnNeu1_Click and btnClose1_Click branch on those captions.
' The navigation and delete handlers each open their own SQL Server connection, find a user name
' in a result list and pass it to DatenLesen, which fills the detail fields. PopulateStatusGrid
' and FormatStatusGrid must agree on the same fourteen status-grid columns.
Partial Public Class frmBenutzer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the detail fields in a fixed order and stops at the first failure, so at most one
    ''' message appears: user name, employee id, status id, password match, then password length.
    ''' Both password fields are trimmed before comparing, so " abcd" and "abcd" match but then fail
    ''' the length rule with 4 characters. Returns True only when no check failed.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean

        Dim bolNochDa As Boolean = True
        Dim strPasswort As String

        If txtBenutzer.Text.Trim.Length = 0 Then
            MsgBox("Bitte Benutzer eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            bolNochDa = False
        ElseIf intMitarbeiterId = 0 Then
            MsgBox("Bitte Mitarbeiter wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolNochDa = False
        ElseIf intStatusId = 0 Then
            MsgBox("Bitte Status wählen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolNochDa = False
        ElseIf txtPasswort.Text.Trim <> txtPasswortW.Text.Trim Then
            MsgBox("Passwort und Passwort wiederholen stimmen nicht überein!", MsgBoxStyle.Exclamation, "SIEMI")
            bolNochDa = False
        ElseIf txtPasswort.Text.Trim.Length < 5 Then
            MsgBox("Passwort muss aus mindestens 5 Zeichen bestehen!", MsgBoxStyle.Exclamation, "SIEMI")
            bolNochDa = False
        End If

        ' Runs whether or not validation passed, so the user name box is rewritten through fncText
        ' even when the method returns False.
        txtBenutzer.Text = fncText(txtBenutzer.Text)

        ' On failure TabPage2, the detail page, is shown again.
        If Not bolNochDa Then
            TabPage2.Show()
        End If

        DatenUeberpruefung = bolNochDa

    End Function

    ''' <summary>
    ''' Fills cmbKurzz with the Kurzzeichen of employees of company gFirma whose Status is 0,
    ''' sorted. Open sits outside the Try, so a connection failure propagates to the caller instead
    ''' of producing a message box.
    ''' </summary>
    Private Sub PopulateKurzz()

        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim strKurzz As String

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT Kurzzeichen from mMitarbeiter where FirmaId = @FirmaId"
            sqlString &= " AND Status = 0 "
            sqlString &= " ORDER BY Kurzzeichen"
            ' Sql Verbindung herstellen.
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()
            Try
                sqlCom.Connection = sqlConn
                sqlCom.CommandText = sqlString
                sqlCom.Parameters.AddWithValue("@FirmaId", gFirma)
                sqlReader = sqlCom.ExecuteReader()
                ' The list is cleared only after the query has run, so if ExecuteReader throws,
                ' the previous items stay in place.
                cmbKurzz.Items.Clear()
                While sqlReader.Read()
                    cmbKurzz.Items.Add(sqlReader.GetSqlString(0))
                End While
                sqlReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConn.Close()
            sqlConn.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as PopulateKurzz, for cmbStatus: loads every StatusName with StatusFlag 0,
    ''' sorted, and replaces the list only after the query succeeds.
    ''' </summary>
    Private Sub PopulateStatus()
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim strKurzz As String

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT StatusName from mStatus Where StatusFlag = 0"
            sqlString &= " ORDER BY StatusName"
            ' Sql Verbindung herstellen.
            sqlConn.ConnectionString = myConnectionString
            sqlConn.Open()
            Try
                sqlCom.Connection = sqlConn
                sqlCom.CommandText = sqlString
                sqlReader = sqlCom.ExecuteReader()
                cmbStatus.Items.Clear()
                While sqlReader.Read()
                    cmbStatus.Items.Add(sqlReader.GetSqlString(0))
                End While
                sqlReader.Close()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try
            sqlConn.Close()
            sqlConn.Dispose()
        ElseIf myDatabase = "Pervasive" Then
        End If

    End Sub

    ''' <summary>
    ''' Clears the detail fields for a new entry and sets intBenutzerId to 0. bolChange is held
    ''' False during the reset because Seite1Geaendert acts only when bolChange is True. Any change
    ''' notification raised while clearing therefore cannot switch the page into edit mode.
    ''' </summary>
    Private Sub FelderNeu()

        bolChange = False

        txtBenutzer.Text = ""
        txtPasswort.Text = ""
        txtPasswortW.Text = ""
        cmbKurzz.Value = ""
        cmbStatus.Value = ""
        intBenutzerId = 0

        bolChange = True

        ' The caption is reset here as well, since the status tab sets it to "Status bearbeiten".
        Text = "Benutzer bearbeiten"

    End Sub

    ''' <summary>
    ''' Enters edit mode only while browsing (strMode empty) and when bolChange is True. The new
    ''' captions act as the state flag read elsewhere: btnNeu1_Click saves when its caption is
    ''' "Speichern", and btnClose1_Click cancels when its caption is "Abbrechen". Delete stays
    ''' disabled while a change is pending.
    ''' </summary>
    Private Sub Seite1Geaendert()
        ' Buttons anpassen, falls Daten verändert wurden

        If strMode = "" And bolChange Then
            btnNeu1.Text = "Speichern"
            btnClose1.Text = "Abbrechen"
            btnDelete1.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Back to browse mode: restores the captions, re-enables delete and clears strMode, so the
    ''' next Seite1Geaendert call can switch to edit mode again.
    ''' </summary>
    Private Sub Seite1Sperren()

        btnNeu1.Text = "Neu"
        btnClose1.Text = "Schliessen"
        btnDelete1.Enabled = True
        strMode = ""

    End Sub

    ''' <summary>
    ''' Moves to the user before the one shown. The list from SqlStringBenutzer is scanned by the
    ''' name in column 1, and strBenutzerVor keeps the name of the row just passed. With rows A, B,
    ''' C and B shown, the match on B stops the loop and A is loaded. If the shown user is the first
    ''' row, strBenutzerVor still holds the current name and that user is reloaded. If no row
    ''' matches, nothing is loaded.
    ''' </summary>
    Private Sub btnPrev1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev1.Click

        Dim strBenutzer As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim bolNochDa As Boolean
        Dim strBenutzerVor As String

        strBenutzer = SqlStringBenutzer()

        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()
        Try
            sqlCom.Connection = sqlConn
            sqlCom.CommandText = strBenutzer
            sqlReader = sqlCom.ExecuteReader()
            bolNochDa = False
            strBenutzerVor = txtBenutzer.Text.Trim
            While bolNochDa = False And sqlReader.Read()
                If sqlReader.GetString(1).Trim = txtBenutzer.Text.Trim Then
                    bolNochDa = True
                    Exit While
                Else
                    strBenutzerVor = sqlReader.GetString(1)
                End If
            End While
            If bolNochDa Then
                DatenLesen(strBenutzerVor)
            End If
            sqlReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Moves to the user after the one shown: on a match, one extra row is read and its name is
    ''' loaded. With A, B, C and C shown, no further row exists, so strBenutzerNach keeps the
    ''' current name and C is reloaded. If no row matches, nothing is loaded.
    ''' </summary>
    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click

        Dim strBenutzer As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim bolNochDa As Boolean
        Dim strBenutzerNach As String

        strBenutzer = SqlStringBenutzer()

        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()
        Try
            sqlCom.Connection = sqlConn
            sqlCom.CommandText = strBenutzer
            sqlReader = sqlCom.ExecuteReader()
            bolNochDa = False
            strBenutzerNach = txtBenutzer.Text.Trim
            While bolNochDa = False And sqlReader.Read()
                If sqlReader.GetString(1).Trim = txtBenutzer.Text.Trim Then
                    If sqlReader.Read() Then
                        strBenutzerNach = sqlReader.GetString(1)
                    End If
                    bolNochDa = True
                    Exit While
                End If
            End While
            If bolNochDa Then
                DatenLesen(strBenutzerNach)
            End If
            sqlReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the name from the first row of the SqlStringBenutzer list; the loop exits after one
    ''' row, and an empty list leaves the form unchanged.
    ''' </summary>
    Private Sub btnFirst1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFirst1.Click

        Dim strBenutzer As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim bolNochDa As Boolean
        Dim strBenutzerNach As String

        strBenutzer = SqlStringBenutzer()

        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()
        Try
            sqlCom.Connection = sqlConn
            sqlCom.CommandText = strBenutzer
            sqlReader = sqlCom.ExecuteReader()
            bolNochDa = False
            strBenutzerNach = txtBenutzer.Text.Trim
            While bolNochDa = False And sqlReader.Read()
                strBenutzerNach = sqlReader.GetString(1)
                bolNochDa = True
                Exit While
            End While
            If bolNochDa Then
                DatenLesen(strBenutzerNach)
            End If
            sqlReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the whole list and keeps the last name seen. Unlike the other navigation handlers, it
    ''' calls DatenLesen even when the list is empty; DatenLesen then receives the trimmed current
    ''' name.
    ''' </summary>
    Private Sub btnLast1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLast1.Click

        Dim strBenutzer As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim strBenutzerBis As String

        strBenutzer = SqlStringBenutzer()

        sqlConn.ConnectionString = myConnectionString
        sqlConn.Open()
        Try
            sqlCom.Connection = sqlConn
            sqlCom.CommandText = strBenutzer
            sqlReader = sqlCom.ExecuteReader()
            strBenutzerBis = txtBenutzer.Text.Trim
            While sqlReader.Read()
                strBenutzerBis = sqlReader.GetString(1)
            End While
            DatenLesen(strBenutzerBis)
            sqlReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
        End Try
        sqlConn.Close()
        sqlConn.Dispose()

    End Sub

    ''' <summary>
    ''' Every tab switch goes through FunkStop. When it returns True, the switch is undone: back to
    ''' the detail tab if an edit is pending (btnNeu1 shows "Speichern"), otherwise to TabPage3.
    ''' Each allowed switch resets CancelButton and AcceptButton, so Escape and Enter act on that
    ''' tab's own buttons.
    ''' </summary>
    Private Sub TabControl1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.Click

        Dim strBenutzerName As String
        Dim intZeile As Integer
        Dim intNr As Integer

        If TabControl1.SelectedIndex = 0 Then            ' Tab Benutzer
            If Not FunkStop() Then
                Cursor.Current = Cursors.AppStarting
                Me.CancelButton = Me.btnClose
                Me.AcceptButton = Me.btnOK
                ' intZeilenNr is reset to 0, so after the grid is repopulated, its first row is
                ' selected whenever the grid has at least one row. Column 1 becomes the current
                ' cell.
                intZeilenNr = 0
                PopulateDataGrid()
                FormatDataGrid()
                intNr = DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember).Count
                If intZeilenNr < intNr Then
                    DataGridBenutzer.CurrentCell = DataGridBenutzer.Rows(intZeilenNr).Cells(1)
                    DataGridBenutzer.Rows(intZeilenNr).Selected = True
                End If
            Else
                If Me.btnNeu1.Text = "Speichern" Then
                    Me.TabControl1.SelectedTab = Me.TabPage2
                Else
                    Me.TabControl1.SelectedTab = Me.TabPage3
                End If
            End If
        ElseIf TabControl1.SelectedIndex = 1 Then                    ' Tab Details Benutzer
            If Not FunkStop() Then
                Cursor.Current = Cursors.AppStarting
                Me.CancelButton = Me.btnClose1
                Me.AcceptButton = Me.btnNeu1
                FelderNeu()
                ' Loads the user in the grid's current row, or the first row when there is no
                ' valid current cell but the grid is not empty. Column 1 holds the user name.
                ' FelderNeu runs first, so an empty grid leaves the fields blank.
                intNr = DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember).Count
                intZeile = DataGridBenutzer.CurrentCellAddress.Y
                If intZeile >= 0 And intZeile < intNr Then
                    strBenutzerName = DataGridBenutzer.Item(1, intZeile).Value
                    DatenLesen(strBenutzerName)
                ElseIf intNr > 0 Then
                    strBenutzerName = DataGridBenutzer.Item(1, 0).Value
                    DatenLesen(strBenutzerName)
                End If
                ToolStripStatusLabel2.Text = ""
            Else
                ' From the details tab, a blocked switch always goes to TabPage3, without the
                ' pending-edit check the other tabs make.
                Me.TabControl1.SelectedTab = Me.TabPage3
            End If
        ElseIf TabControl1.SelectedIndex = 2 Then        ' Tab Status
            Cursor.Current = Cursors.AppStarting
            If Not FunkStop() Then
                Me.CancelButton = Me.btnClose2
                Me.AcceptButton = Me.btnSave2
                ' The rights grid is rebuilt on every visit to the status tab.
                PopulateStatusGrid()
                Seite2Sperren()
                Me.Text = "Status bearbeiten"
            Else
                If Me.btnNeu1.Text = "Speichern" Then
                    Me.TabControl1.SelectedTab = Me.TabPage2
                Else
                    Me.TabControl1.SelectedTab = Me.TabPage3
                End If
            End If
            ToolStripStatusLabel2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' The caption decides the action. With "Abbrechen", the pending edit is dropped, browse mode
    ''' is restored and strBenutzerAlt is read back; btnNeu1_Click stores that name when Neu is
    ''' pressed. Otherwise the form closes.
    ''' </summary>
    Private Sub btnClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose1.Click

        If Me.btnClose1.Text = "Abbrechen" Then
            strMode = ""
            Seite1Sperren()
            DatenLesen(strBenutzerAlt)
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where it is attached with AddHandler or called
    ''' directly. It resets the caption and rebuilds the user grid.
    ''' </summary>
    Private Sub txtBenutzerName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Text = "Benutzer bearbeiten"
        PopulateDataGrid()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Empties txtBenutzerName before rebuilding the grid, so the grid is loaded with that box
    ''' blank.
    ''' </summary>
    Private Sub btnAlle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlle.Click

        txtBenutzerName.Text = ""
        Me.Text = "Benutzer bearbeiten"
        PopulateDataGrid()

    End Sub

    ''' <summary>
    ''' Has two roles, chosen by the caption. In edit mode it saves through DatenSpeichern and keeps
    ''' the detail tab selected when saving fails; after a successful save, strMode is cleared. In
    ''' browse mode it starts a new entry.
    ''' </summary>
    Private Sub btnNeu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNeu1.Click

        If Me.btnNeu1.Text = "Speichern" Then
            If Not DatenSpeichern() Then
                Me.TabPage2.Show()
                Me.TabControl1.SelectedTab = Me.TabPage2
            Else
                strMode = ""
            End If
        Else
            ' The current name is kept in strBenutzerAlt so that Abbrechen can reload it.
            ' Seite1Geaendert must run while strMode is still empty; setting "Neu" first would
            ' make it skip the button switch.
            strBenutzerAlt = txtBenutzer.Text
            strBenutzerMut = ""
            FelderNeu()
            Seite1Geaendert()
            strMode = "Neu"
            txtBenutzer.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Deletes a user after confirmation. The name comes from the grid when strTabWoher is "Seite1"
    ''' and from the detail field otherwise. The administrator (StatusFlag 1) and unknown names are
    ''' rejected. Settings rows go first, then the user row; then a remaining user of the company is
    ''' loaded and the page returns to browse mode.
    ''' </summary>
    Private Sub btnDelete1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete1.Click
        ' Lösche Benutzer

        Dim strBenutzer As String = ""
        ' The local intZeilenNr and sqlString shadow the members of the same names used elsewhere
        ' in the form, so this handler leaves those members unchanged.
        Dim intZeilenNr As Integer
        Dim intAnzahl As Integer
        Dim sqlString As String
        Dim sqlConn As New SqlClient.SqlConnection
        Dim sqlAdapter As New SqlClient.SqlDataAdapter
        Dim sqlCom As New SqlClient.SqlCommand
        Dim sqlCom2 As New SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim intStatusTemp As Integer

        Dim bolNochDa As Boolean

        If strTabWoher = "Seite1" Then
            intAnzahl = DataGridBenutzer.BindingContext(DataGridBenutzer.DataSource, DataGridBenutzer.DataMember).Count
            intZeilenNr = DataGridBenutzer.CurrentCellAddress.Y
            ' With no current cell (row -1) and a non-empty grid, the first row is used. An empty
            ' grid, or a row index at or past the count, ends with a message.
            If Not (intZeilenNr >= 0 And intZeilenNr < intAnzahl) Then
                If intZeilenNr < 0 And intAnzahl > 0 Then
                    intZeilenNr = 0
                Else
                    MsgBox("Bitte einen Benutzer wählen!", MsgBoxStyle.Exclamation, "SIEMI")
                    Exit Sub
                End If
            End If
            If intZeilenNr >= 0 And intZeilenNr < intAnzahl Then
                strBenutzer = DataGridBenutzer.Item(1, intZeilenNr).Value
            End If
        Else
            strBenutzer = txtBenutzer.Text.Trim
        End If
        ' Sets the shared intMitarbeiterId from the chosen name before anything is deleted.
        intMitarbeiterId = MitarbeiterIdLesen(strBenutzer)

        ' Nachfragen, ob wirklich löschen
        If MsgBox("Soll der Benutzer '" & strBenutzer & "' definitiv gelöscht werden?", _
            MsgBoxStyle.YesNo, "SIEMI") = MsgBoxResult.Yes Then

            Cursor.Current = Cursors.AppStarting

            ' Benutzer
            sqlString = "Select StatusFlag FROM mBenutzer Where BenutzerName = @BenutzerName"
            If myDatabase = "MSSQL" Then
                ' Sql Verbindung herstellen.
                sqlConn.ConnectionString = myConnectionString
                sqlConn.Open()
                Try
                    sqlCom.Connection = sqlConn
                    sqlCom.CommandText = sqlString
                    sqlCom.Parameters.Clear()
                    sqlCom.Parameters.AddWithValue("@BenutzerName", If(strBenutzer, ""))
                    sqlReader = sqlCom.ExecuteReader()
                    ' If several rows match, the loop leaves the last StatusFlag in intStatusTemp.
                    ' A NULL flag counts as 0, so only a stored 1 blocks the delete.
                    If sqlReader.HasRows Then
                        While sqlReader.Read()
                            If sqlReader.IsDBNull(0) Then
                                intStatusTemp = 0
                            Else
                                intStatusTemp = sqlReader.GetInt32(0)
                            End If
                        End While
                        sqlCom.Dispose()

                        If intStatusTemp = 1 Then
                            MsgBox("Der Administrator kann nicht gelöscht werden!", MsgBoxStyle.Information, "SIEMI")
                            sqlConn.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("Benutzer nicht vorhanden!", MsgBoxStyle.Exclamation, "SIEMI")
                        sqlCom.Dispose()
                        sqlConn.Close()
                        Exit Sub
                    End If
                    sqlReader.Close()

                    ' The id is fetched before the user row is deleted; the mEinstellungen rows
                    ' are matched by this id, while the mBenutzer row is matched by name.
                    intBenutzerId = BenutzerIdLesen(strBenutzer)

                    'Benutzereinstellungen löschen
                    sqlString = "DELETE FROM mEinstellungen Where BenutzerId = @BenutzerId"
                    ' A failed settings delete only shows a message; the user row is still deleted
                    ' below.
                    Try
                        sqlCom2.Connection = sqlConn
                        sqlCom2.CommandText = sqlString
                        sqlCom2.Parameters.AddWithValue("@BenutzerId", intBenutzerId)
                        sqlCom2.ExecuteNonQuery()
                        sqlCom2.Dispose()
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    End Try
                Catch ex As Exception
                    MsgBox("Fehler beim Löschen der Benutzereinstellungen: " & ex.Message, MsgBoxStyle.Critical, "SIEMI")
                    sqlConn.Close()
                    Exit Sub
                End Try

                sqlString = "DELETE FROM mBenutzer Where BenutzerName = @BenutzerName"
                Try
                    sqlCom.Connection = sqlConn
                    sqlCom.CommandText = sqlString
                    sqlCom.Parameters.Clear()
                    sqlCom.Parameters.AddWithValue("@BenutzerName", If(strBenutzer, ""))
                    sqlCom.ExecuteNonQuery()
                    sqlCom.Dispose()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                ' The fields are cleared first, so they stay blank if neither of the following
                ' queries finds a user.
                FelderNeu()

                ' Picks the user shown after the delete. The first query lists the company's names
                ' below the deleted one in ascending order and loads its first row, which is the
                ' smallest remaining name: deleting C from A, B, C loads A. Only when no smaller
                ' name exists does the second query load the first name above it: deleting A loads
                ' B.
                Try
                    sqlString = "SELECT mBenutzer.BenutzerName FROM mBenutzer " _
                            & "WHERE BenutzerName < @BenutzerName" _
                            & " AND mBenutzer.FirmaId = @FirmaId" _
                            & " order by BenutzerName"
                    sqlCom.Connection = sqlConn
                    sqlCom.CommandText = sqlString
                    sqlCom.Parameters.Clear()
                    sqlCom.Parameters.AddWithValue("@BenutzerName", If(strBenutzer, ""))
                    sqlCom.Parameters.AddWithValue("@FirmaId", gFirma)
                    sqlReader = sqlCom.ExecuteReader()
                    If sqlReader.HasRows Then
                        bolNochDa = False
                        While sqlReader.Read()
                            strBenutzer = sqlReader.GetString(0)
                            bolNochDa = True
                            Exit While
                        End While
                        If bolNochDa Then
                            DatenLesen(strBenutzer)
                        End If
                        sqlCom.Dispose()

                    Else
                        sqlReader.Close()
                        sqlString = "SELECT mBenutzer.BenutzerName FROM mBenutzer " _
                                & "WHERE BenutzerName > @BenutzerName" _
                                & " AND mBenutzer.FirmaId = @FirmaId" _
                                & " order by BenutzerName"
                        sqlCom.Connection = sqlConn
                        sqlCom.CommandText = sqlString
                        sqlCom.Parameters.Clear()
                        sqlCom.Parameters.AddWithValue("@BenutzerName", If(strBenutzer, ""))
                        sqlCom.Parameters.AddWithValue("@FirmaId", gFirma)
                        sqlReader = sqlCom.ExecuteReader()
                        bolNochDa = False
                        While bolNochDa = False And sqlReader.Read()
                            strBenutzer = sqlReader.GetString(0)
                            bolNochDa = True
                        End While
                        If bolNochDa Then
                            DatenLesen(strBenutzer)
                        End If
                        sqlCom.Dispose()
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
                End Try

                sqlConn.Close()
                sqlConn.Dispose()

                ' A completed delete ends in browse mode, whatever the edit state was before.
                Seite1Sperren()
            ElseIf myDatabase = "Pervasive" Then
            End If

            Cursor.Current = Cursors.Default

        End If

    End Sub

#Region "Tabelle Status"

    ''' <summary>
    ''' Builds one grid row per mMenu2 entry with MenuId above 0, ordered by MenuLevel. The level
    ''' string decides which of three columns gets the display text: Hauptmenü, Untermenü or
    ''' Untermenü 2. The Admin column is always -1, and the nine user-group columns come from
    ''' funkStatus for each group and menu id. The row count ends up in the status bar text.
    ''' </summary>
    Private Sub PopulateStatusGrid()

        Dim sqlString As String
        Dim strMenuAn As String
        Dim strMenuUn As String
        Dim strMenuUn2 As String
        Dim intId As Integer
        Dim intAnzeige As Integer
        Dim sqlConn As SqlClient.SqlConnection
        Dim sqlCom As SqlClient.SqlCommand
        Dim sqlReader As SqlClient.SqlDataReader
        Dim intZeilenNr As Integer = 0

        If myDatabase = "MSSQL" Then
            sqlString = "SELECT MenuId,Anzeige,Anzeige,Anzeige,MenuLevel,Ziel " _
                        & " FROM mMenu2 " _
                        & " WHERE MenuId > 0" _
                        & " ORDER BY mMenu2.MenuLevel"
            sqlConn = New SqlClient.SqlConnection
            sqlCom = New SqlClient.SqlCommand

            ' Sql Verbindung herstellen.
            With sqlConn
                .ConnectionString = myConnectionString
                .Open()
            End With

            ' Populate Grid Abfrage erstellen.
            sqlCom.Connection = sqlConn
            sqlCom.CommandText = sqlString

            Dim intAdmin As Integer
            Dim intUser1 As Integer
            Dim intUser2 As Integer
            Dim intUser3 As Integer
            Dim intUser4 As Integer
            Dim intUser5 As Integer
            Dim intUser6 As Integer
            Dim intUser7 As Integer
            Dim intUser8 As Integer
            Dim intUser9 As Integer

            ' Ausgabe der Spalten
            Dim sqlLevel As String
            Try
                sqlReader = sqlCom.ExecuteReader()
                DataGridStatus.Rows.Clear()
                While sqlReader.Read()
                    intId = sqlReader.GetInt32(0)
                    ' A NULL MenuLevel is replaced by the literal "100000", so the Mid tests below
                    ' still have six characters to read.
                    If sqlReader.IsDBNull(4) Then
                        sqlLevel = "100000"
                    Else
                        sqlLevel = sqlReader.GetString(4)
                    End If
                    ' Characters 3-4 and 5-6 of the level choose the column. For example, "010000"
                    ' with no Ziel goes to Hauptmenü. "010200" fails the first test and has "00"
                    ' at 5-6, so it goes to Untermenü, and "010203" goes to Untermenü 2. An entry
                    ' that has a Ziel but "00" at 3-6 lands in Untermenü.
                    If sqlReader.IsDBNull(5) And Mid(sqlLevel, 3, 2) = "00" Then
                        strMenuAn = sqlReader.GetString(1)
                        strMenuUn = ""
                        strMenuUn2 = ""
                    Else
                        strMenuAn = ""
                        If Mid(sqlLevel, 5, 2) = "00" Then
                            strMenuUn = sqlReader.GetString(1)
                            strMenuUn2 = ""
                        Else
                            strMenuUn = ""
                            strMenuUn2 = sqlReader.GetString(1)
                        End If
                    End If
                    ' The values go into Rows.Add in the column order that FormatStatusGrid
                    ' labels: id first, then the three menu columns, Admin, and User1 to User9.
                    intAdmin = -1
                    intUser1 = CInt(funkStatus("User1", intId, "SIEMI"))
                    intUser2 = CInt(funkStatus("User2", intId, "SIEMI"))
                    intUser3 = CInt(funkStatus("User3", intId, "SIEMI"))
                    intUser4 = CInt(funkStatus("User4", intId, "SIEMI"))
                    intUser5 = CInt(funkStatus("User5", intId, "SIEMI"))
                    intUser6 = CInt(funkStatus("User6", intId, "SIEMI"))
                    intUser7 = CInt(funkStatus("User7", intId, "SIEMI"))
                    intUser8 = CInt(funkStatus("User8", intId, "SIEMI"))
                    intUser9 = CInt(funkStatus("User9", intId, "SIEMI"))
                    If intId > 0 Then
                        DataGridStatus.Rows.Add(intId, strMenuAn, strMenuUn, strMenuUn2, intAdmin, intUser1, intUser2, intUser3, intUser4, intUser5, intUser6, intUser7, intUser8, intUser9)
                        intZeilenNr = intZeilenNr + 1
                    End If

                End While
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "SIEMI")
            End Try

            With sqlConn
                .Close()
                .Dispose()
            End With

            ' sqlReader stays Nothing when ExecuteReader throws, hence the check before closing
            ' it.
            If sqlReader IsNot Nothing Then
                sqlReader.Close()
            End If
        ElseIf myDatabase = "Pervasive" Then
        End If

        ' A count of 0 gives "Keine Einträge gefunden", 1 gives "1 Eintrag gefunden", and larger
        ' counts use the plural, e.g. "3 Einträge gefunden".
        If intZeilenNr = 0 Then
            ToolStripStatusLabel2.Text = "Keine Einträge gefunden"
        ElseIf intZeilenNr > 1 Then
            ToolStripStatusLabel2.Text = intZeilenNr & " Einträge gefunden"
        Else
            ToolStripStatusLabel2.Text = intZeilenNr & " Eintrag gefunden"
        End If

        SqlConnection1.Close()

    End Sub

    ''' <summary>
    ''' Column 0, the menu id, is hidden. Each width comes from intSpaltenStatus at the column's own
    ''' index, so that array needs entries up to index 13 and the grid needs at least 14 columns
    ''' once any exist.
    ''' </summary>
    Private Sub FormatStatusGrid()

        With DataGridStatus

            ' Formatierung, sobald genügend Spalten vorhanden.
            If .ColumnCount > 0 Then

                ' Formatiere Kopfdaten.
                .Columns(0).Visible = False
                .Columns(1).HeaderText = "Hauptmenü"
                .Columns(1).Width = intSpaltenStatus(1)
                .Columns(2).HeaderText = "Untermenü"
                .Columns(2).Width = intSpaltenStatus(2)
                .Columns(3).HeaderText = "Untermenü 2"
                .Columns(3).Width = intSpaltenStatus(3)
                .Columns(4).HeaderText = "Admin"
                .Columns(4).Width = intSpaltenStatus(4)
                .Columns(5).HeaderText = "User1"
                .Columns(5).Width = intSpaltenStatus(5)
                .Columns(6).HeaderText = "User2"
                .Columns(6).Width = intSpaltenStatus(6)
                .Columns(7).HeaderText = "User3"
                .Columns(7).Width = intSpaltenStatus(7)
                .Columns(8).HeaderText = "User4"
                .Columns(8).Width = intSpaltenStatus(8)
                .Columns(9).HeaderText = "User5"
                .Columns(9).Width = intSpaltenStatus(9)
                .Columns(10).HeaderText = "User6"
                .Columns(10).Width = intSpaltenStatus(10)
                .Columns(11).HeaderText = "User7"
                .Columns(11).Width = intSpaltenStatus(11)
                .Columns(12).HeaderText = "User8"
                .Columns(12).Width = intSpaltenStatus(12)
                .Columns(13).HeaderText = "User9"
                .Columns(13).Width = intSpaltenStatus(13)

            End If

        End With

    End Sub

#End Region

End Class
