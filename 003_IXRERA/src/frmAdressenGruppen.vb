' Edits one address group of the current firm, whose code is a two-digit position from 01 to 40
' followed by one letter. A caller sets strCode and calls DatenLesen to load an existing group; a
' group not loaded this way is inserted on save. Speichern validates the input, rejects a code
' another group of the firm already has, and then updates or inserts the group row. When a loaded
' group's code changes, each address of the firm is first rewritten so that the letter in its
' 40-character group string moves to the new position. Database work runs only when myDatabase is
' MSSQL, and on success strCode holds the saved code and the dialog returns OK.
Imports System.Data.SqlClient
Imports Infragistics

Public Class frmAdressenGruppen
    ''' <summary>
    ''' Set by the caller before DatenLesen; after an OK result it holds the code just saved, e.g.
    ''' 05A.
    ''' </summary>
    Public strCode As String
    ''' <summary>
    ''' Stays 0 until DatenLesen finds a row; a value above zero makes Speichern update that row
    ''' instead of inserting one.
    ''' </summary>
    Dim intAdressenGruppenId As Int32
    ''' <summary>
    ''' Code as loaded, kept so Speichern can detect a changed code and find the addresses still
    ''' holding the old letter at the old position.
    ''' </summary>
    Dim strAltCode As String

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Blanks the three input boxes without touching the loaded id or the old code, so a later save
    ''' still targets the loaded group.
    ''' </summary>
    Public Sub DatenLoeschen()
        txtStelle.Text = ""
        txtCode.Text = ""
        txtBeschreibung.Text = ""
    End Sub

    Public Sub DatenLesen()
        Dim strSQL As String

        ' Remembered before the query so that a later code change can be compared against it.
        strAltCode = strCode
        strSQL = "Select AdressenGruppenId, Code, Beschreibung From mAdressenGruppen Where "
        strSQL = strSQL & " FirmaID = " & gFirma
        strSQL = strSQL & " AND Code = @Code"

        If myDatabase = "MSSQL" Then
            Dim myConnection As New SqlConnection()
            Dim myDataAdapter As New SqlDataAdapter
            myConnection.ConnectionString = myConnectionString
            Dim dtrReader As SqlDataReader
            Dim myCommand As New SqlCommand
            myConnection.Open()
            myCommand.Connection = myConnection
            myCommand.CommandText = (strSQL)
            ' A Nothing strCode is sent as an empty string instead of a null parameter.
            myCommand.Parameters.Add("@Code", SqlDbType.VarChar).Value = If(strCode, "")
            dtrReader = myCommand.ExecuteReader

            Try
                ' If no row matches, the id and the boxes keep their earlier values; with several
                ' rows the last one wins.
                While dtrReader.Read()
                    If dtrReader.IsDBNull(0) = True Then
                        intAdressenGruppenId = -1
                    Else
                        intAdressenGruppenId = dtrReader.GetInt32(0)
                    End If
                    If dtrReader.IsDBNull(1) = True Then
                        txtStelle.Text = ""
                        txtCode.Text = ""
                    Else
                        ' Splits the stored code, e.g. 05A gives Stelle 05 and letter A.
                        txtStelle.Text = Strings.Left(dtrReader.GetString(1), 2)
                        txtCode.Text = Mid(dtrReader.GetString(1), 3, 1)
                    End If
                    If dtrReader.IsDBNull(2) = True Then
                        txtBeschreibung.Text = ""
                    Else
                        txtBeschreibung.Text = dtrReader.GetString(2)
                    End If
                End While
                dtrReader.Close()
                myConnection.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnSpeichern_Click(sender As Object, e As System.EventArgs) Handles btnSpeichern.Click
        Dim strSQL, strSQL2 As String
        Dim strDateTime As String = Date.Now
        Dim intAdrId As Int32
        Dim strAdrCode As String
        Dim strAdrCode2 As String = ""

        If DatenUeberpruefung4() = True Then
            ' A loaded group is updated; anything else, including id 0 on a form that never loaded
            ' a row, is inserted.
            If intAdressenGruppenId > 0 Then
                strSQL2 = "SELECT AdressenGruppenId, Code from mAdressenGruppen where Code = @Code"
                ' Excludes the group's own row, so saving it with an unchanged code is not
                ' reported as a clash.
                strSQL2 = strSQL2 & " and AdressenGruppenId <> " & intAdressenGruppenId
                strSQL2 = strSQL2 & " and FirmaId = " & gFirma
                If myDatabase = "MSSQL" Then
                    Dim myConnection As New SqlConnection()
                    Dim myCommand As New SqlCommand()
                    Dim myCommand2 As New SqlCommand()
                    myConnection.ConnectionString = myConnectionString
                    myConnection.Open()
                    myCommand2.Connection = myConnection
                    myCommand2.CommandText = strSQL2
                    myCommand2.Parameters.Add("@Code", SqlDbType.VarChar).Value = txtStelle.Text.Trim & txtCode.Text.Trim.ToUpper
                    ' ExecuteScalar returns the first matching group id; with no match it returns
                    ' Nothing, which does not compare as above zero, so the save goes on.
                    If myCommand2.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Code bereits vorhanden!", MsgBoxStyle.Critical)
                        myConnection.Close()
                        Exit Sub
                    End If
                    myConnection.Close()

                    'Adressgruppen anpassen
                    If strAltCode.Trim <> txtStelle.Text.Trim & txtCode.Text.ToUpper.Trim Then

                        Dim dr As SqlDataReader

                        Dim strWo As String
                        Dim strAdrGr As String
                        Dim strHinten As String

                        Cursor.Current = Cursors.AppStarting

                        Dim dtrAdapter As New SqlDataAdapter
                        myConnection.ConnectionString = myConnectionString
                        myConnection.Open()

                        ' Loads every address of the firm, because membership is a single
                        ' character inside each group string, not a separate row.
                        strSQL2 = "Select AdressenId, AdressenGruppen from mAdressen where FirmaId = " & gFirma
                        myCommand.Connection = myConnection
                        myCommand.CommandText = strSQL2

                        dr = myCommand.ExecuteReader
                        Try
                            While dr.Read()
                                If dr.IsDBNull(0) = True Then
                                    intAdrId = -1
                                Else
                                    intAdrId = dr.GetInt32(0)
                                End If
                                If dr.IsDBNull(1) = True Then
                                    ' A missing group string is treated as 40 dots, meaning no
                                    ' memberships, so the rewrite can still index all 40
                                    ' positions.
                                    strAdrGr = "........................................"
                                Else
                                    strAdrGr = dr.GetString(1)
                                End If
                                ' A member has the old letter at the old Stelle. That position
                                ' becomes "." and the new letter goes to the new Stelle, so the
                                ' members keep the group when its Stelle changes too. Any other
                                ' address keeps its letters, but its row is still written back
                                ' with new UpdatedBy and UpdatedDate.
                                strAdrCode = Mid(strAdrGr, CInt(Strings.Left(strAltCode.Trim, 2)), 1)
                                If strAdrCode = Strings.Right(strAltCode.Trim, 1) Then
                                    ' Splits around the old position the same way as below, e.g.
                                    ' old Stelle 12: chars 1 to 11, a dot, then the last 28.
                                    strAdrGr = Strings.Left(strAdrGr, CInt(Strings.Left(strAltCode.Trim, 2)) - 1) & "." & Strings.Right(strAdrGr, 40 - CInt(Strings.Left(strAltCode.Trim, 2)))
                                End If
                                ' The group string has one character per position, 40 in all. For
                                ' Stelle 5: strWo is chars 1 to 4, strAdrCode2 is char 5, strHinten
                                ' is the last 35 chars, so 4 + 1 + 35 rebuilds 40.
                                strWo = Strings.Left(strAdrGr, CInt(txtStelle.Text.Trim) - 1)
                                ' Members get the new letter at the new position; others keep
                                ' whatever was there. The test uses the letter read before the dot
                                ' was set, so 05A to 05B turns A into a dot and then into B, and
                                ' 05A to 12B leaves a dot at 5 and B at 12.
                                strAdrCode2 = If(strAdrCode = Strings.Right(strAltCode.Trim, 1), txtCode.Text.ToUpper.Trim, Mid(strAdrGr, CInt(txtStelle.Text.Trim), 1))
                                strHinten = Strings.Right(strAdrGr, 40 - CInt(txtStelle.Text.Trim))
                                strAdrGr = strWo & strAdrCode2 & strHinten
                                ' Runs once per address, member or not, each time on its own
                                ' connection while this reader keeps the first one open.
                                AdressenGruppenUpdate(intAdrId, strAdrGr)
                            End While
                            dr.Close()
                        Catch ex As Exception
                            MsgBox(ex.Message)
                            ' The group keeps its old code and the dialog stays open, so
                            ' Speichern can rewrite the addresses still holding the old letter.
                            myConnection.Close()
                            Cursor.Current = Cursors.Default
                            Exit Sub
                        End Try
                        myConnection.Close()
                    End If
                    ' The group row itself is updated once the addresses were rewritten.
                    strSQL2 = "UPDATE mAdressenGruppen Set FirmaId = " & gFirma & ","
                    strSQL2 = strSQL2 & " Code = @Code,"
                    strSQL2 = strSQL2 & " Beschreibung = @Beschreibung,"
                    strSQL2 = strSQL2 & " UpdatedBy = '" & gUserId & "',"
                    strSQL2 = strSQL2 & " UpdatedDate = '" & strDateTime & "'"
                    strSQL2 = strSQL2 & " WHERE AdressenGruppenId = " & intAdressenGruppenId
                    Try
                        myCommand.Connection = myConnection
                        myCommand.CommandText = (strSQL2)
                        ' These parameters are added fresh; myCommand has none yet, because the
                        ' address reader query used none.
                        myCommand.Parameters.Add("@Code", SqlDbType.VarChar).Value = txtStelle.Text.Trim & txtCode.Text.ToUpper.Trim
                        myCommand.Parameters.Add("@Beschreibung", SqlDbType.VarChar).Value = txtBeschreibung.Text.Trim
                        ' Reopens the connection that was closed after the duplicate check or
                        ' after the address loop.
                        myConnection.Open()
                        myCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        myConnection.Close()
                        Cursor.Current = Cursors.Default
                        Exit Sub
                    End Try
                    myConnection.Close()
                    Cursor.Current = Cursors.Default
                End If
            Else

                If myDatabase = "MSSQL" Then
                    strSQL2 = "SELECT AdressenGruppenId, Code from mAdressenGruppen where Code = @Code"
                    strSQL2 = strSQL2 & " and FirmaId = " & gFirma

                    Dim myConnection As New SqlConnection()
                    Dim myCommand As New SqlCommand()
                    Dim myCommand2 As New SqlCommand()
                    myConnection.ConnectionString = myConnectionString
                    myConnection.Open()
                    myCommand2.Connection = myConnection
                    myCommand2.CommandText = strSQL2
                    myCommand2.Parameters.Add("@Code", SqlDbType.VarChar).Value = txtStelle.Text.Trim & txtCode.Text.Trim.ToUpper
                    ' For a new group, any existing group of the firm with the same code blocks
                    ' the insert.
                    If myCommand2.ExecuteScalar() > 0 Then
                        Me.Refresh()
                        MsgBox("Code bereits vorhanden!", MsgBoxStyle.Critical)
                        myConnection.Close()
                        Exit Sub
                    End If
                    strSQL = "INSERT INTO mAdressenGruppen (FirmaId, Code, Beschreibung, "
                    strSQL = strSQL & " UpdatedBy, UpdatedDate) "
                    strSQL = strSQL & " VALUES (@FirmaID, @Code, @Beschreibung, @UpdatedBy, @UpdatedDate)"

                    ' The declared sizes fit the data: three characters for a code such as 05A,
                    ' and up to 50 for the description.
                    myCommand.Parameters.Add("@FirmaID", SqlDbType.Int, 4, "FirmaID").Value = gFirma
                    myCommand.Parameters.Add("@Code", SqlDbType.VarChar, 3, "Code").Value = txtStelle.Text.Trim & txtCode.Text.Trim.ToUpper
                    myCommand.Parameters.Add("@Beschreibung", SqlDbType.VarChar, 50, "Beschreibung").Value = txtBeschreibung.Text.Trim
                    myCommand.Parameters.Add("@UpdatedBy", SqlDbType.Int, 0, "UpdatedBy").Value = gUserId
                    myCommand.Parameters.Add("@UpdatedDate", SqlDbType.SmallDateTime, 4, "UpdatedDate").Value = strDateTime

                    Try
                        myCommand.Connection = myConnection
                        myCommand.CommandText = (strSQL)
                        myCommand.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                        myConnection.Close()
                        Exit Sub
                    End Try
                    myConnection.Close()
                End If

            End If
            ' Published for the caller, who reads it after the OK result; it is the normalized
            ' code with an uppercase letter.
            strCode = txtStelle.Text.Trim & txtCode.Text.Trim.ToUpper
            ' Any error or duplicate above exits the Sub before this point, so OK is not returned
            ' after a failed write.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Writes one address's full group string and stamps it with the current user and time, on its
    ''' own connection. A failure is passed on, so the save stops before the group's code is changed.
    ''' </summary>
    Private Sub AdressenGruppenUpdate(intAdressenId As Int32, strAdrCode As String)
        Dim strSQL As String
        Dim strDateTime As String = Date.Now

        Dim myConnection As New SqlConnection()
        Dim myCommand As New SqlCommand()
        Dim myCommand2 As New SqlCommand()
        myConnection.ConnectionString = myConnectionString
        ' A separate connection is needed because Speichern's reader still holds the other one
        ' open, and a SqlConnection with an open reader cannot run another command.
        myConnection.Open()

        strSQL = "UPDATE mAdressen Set AdressenGruppen = @AdressenGruppen,"
        strSQL = strSQL & " UpdatedBy = " & gUserId & ","
        strSQL = strSQL & " UpdatedDate = '" & strDateTime & "'"
        strSQL = strSQL & " Where AdressenId = " & intAdressenId
        Try
            myCommand.Connection = myConnection
            myCommand.CommandText = strSQL
            myCommand.Parameters.Add("@AdressenGruppen", SqlDbType.VarChar).Value = strAdrCode
            myCommand.ExecuteNonQuery()
        Catch ex As Exception
            myConnection.Close()
            ' Rethrown to the Catch around the address loop, which shows the message and stops the
            ' save.
            Throw
        End Try
        myConnection.Close()
    End Sub

    ''' <summary>
    ''' Returns True only when Stelle and letter are filled and Stelle is a number from 1 to 40, the
    ''' range of positions in an address's 40-character group string, which the Left, Mid and Right
    ''' calls in Speichern depend on.
    ''' </summary>
    Private Function DatenUeberpruefung4() As Boolean
        Dim bCont As Boolean = True

        ' Each check shows its own message, and the first failing one skips the rest, e.g. 0 fails
        ' the lower bound and 41 the upper.
        If txtStelle.Text.Trim.Length = 0 Or txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Stelle und Code erfassen!", MsgBoxStyle.Critical)
            bCont = False
        ElseIf IsNumeric(txtStelle.Text.Trim) = False Then
            MsgBox("Bitte eine gültige Zahl eingeben!", MsgBoxStyle.Exclamation, "SIEMI")
            txtStelle.SelectAll()
            txtStelle.Focus()
            bCont = False
        ElseIf CInt(txtStelle.Text.Trim) < 1 Then
            MsgBox("Stelle muss zwischen 1 und 40 liegen!", MsgBoxStyle.Critical)
            bCont = False
        ElseIf CInt(txtStelle.Text) >= 41 Then
            MsgBox("Stelle muss zwischen 1 und 40 liegen!", MsgBoxStyle.Critical)
            bCont = False
        End If
        DatenUeberpruefung4 = bCont
    End Function

    Private Sub txtStelle_Leave(sender As Object, e As System.EventArgs) Handles txtStelle.Leave
        ' Pads a single digit, so 5 becomes 05 and the saved code keeps its letter at position 3,
        ' where DatenLesen reads it.
        If IsNumeric(txtStelle.Text.Trim) Then
            If txtStelle.Text.Length = 1 Then
                txtStelle.Text = 0 & txtStelle.Text
            End If
        End If
    End Sub

    Private Sub btnQuit_Click(sender As Object, e As System.EventArgs) Handles btnQuit.Click
        ' For a dialog shown modally, setting DialogResult closes it; Abort lets the caller tell a
        ' cancel from a save.
        Me.DialogResult = Windows.Forms.DialogResult.Abort
    End Sub

    Private Sub Hilfe(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim strAktForm As String
        strAktForm = Me.Name & ".htm"
        ' Opens the topic named after the form's Name plus .htm in the help file HilfeDatei, with
        ' mdiSIEMI as the parent form.
        Help.ShowHelp(My.Forms.mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strAktForm)
    End Sub
End Class
