''' <summary>
''' Edits one row of mTextkonserven for the current company (gFirma). DatenLesen loads the row whose
''' Code equals strSuche into the code, text and count fields, and DatenLoeschen clears them for a
''' new entry. The save button validates, then uses intTextKonsId to choose the path: above zero it
''' updates that row, zero inserts a new one. Both paths reject a code already used by another row
''' of the same company, then run a parameterised statement on a new SQL Server connection. The
''' other handlers select field contents on entry or first click, run the spell checker on the text
''' box and open the form's help topic.
''' </summary>
Public Class frmTextKons
    ''' <summary>
    ''' Code that DatenLesen looks up; Nothing is sent as an empty string.
    ''' </summary>
    Public strSuche As String

    ''' <summary>
    ''' Id of the loaded row; 0 after DatenLoeschen or when the row's id is NULL, which makes
    ''' btnSpeichern insert instead of update.
    ''' </summary>
    Dim intTextKonsId As Integer
    ''' <summary>
    ''' TabIndex of the field last left or clicked; the mouse-click handlers compare against it so
    ''' only the first click into a field selects its whole content.
    ''' </summary>
    Dim intLastField As Integer = 0

    Private Sub frmTextKons_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With gWoerterbuchAus at 0 the helper sets up spell checking on UltraSpellChecker; any
        ' other value applies settings built with False to txtKommentar only.
        If gWoerterbuchAus = 0 Then
            'Rechtschreibprüfung initialisieren
            UltraSpellChecker_deutsch(UltraSpellChecker)
        Else
            UltraSpellChecker.SetSpellCheckerSettings(txtKommentar, New Infragistics.Win.UltraWinSpellChecker.SpellCheckerSettings(False))
        End If
    End Sub

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click
        Dim updatedDate As String
        Dim strCheck As String
        Dim strDefault As String

        Cursor.Current = Cursors.AppStarting

        ' Insert path stores this stamp, the current date and time held in the String variable.
        updatedDate = Date.Now

        'Plausibilitätsprüfung
        If DatenUeberpruefung() = False Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If intTextKonsId > 0 Then
            'UPDATE Datensatz
            If myDatabase = "MSSQL" Then
                '*****************************
                'Hier MS SQL Prozedere starten
                '*****************************
                updatedDate = Date.Today
                'Eindeutigkeit der Konserve überprüfen
                strCheck = "SELECT TextKonservenId,Code from mTextkonserven where Code = @Code AND"
                strCheck = strCheck & " FirmaId = " & gFirma
                ' Excluding the row's own id lets a record keep its code; only another row of the
                ' same company with that code counts as a duplicate.
                strCheck = strCheck & " AND TextKonservenId <> " & intTextKonsId

                If myDatabase = "MSSQL" Then
                    Dim SQLConnectionCheck As New SqlClient.SqlConnection
                    Dim SQLcmdCheck As New SqlClient.SqlCommand
                    Dim myCheck As New SqlClient.SqlCommand

                    'Verbindung öffnen
                    SQLConnectionCheck.ConnectionString = myConnectionString
                    SQLConnectionCheck.Open()

                    myCheck.Connection = SQLConnectionCheck
                    myCheck.CommandText = strCheck
                    ' The check uses the trimmed text directly while the write passes it through
                    ' fncText, so both compare the same value only if fncText returns its input
                    ' unchanged; the VarChar size of 10 truncates longer codes in both.
                    myCheck.Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = txtCode.Text.Trim

                    ' ExecuteScalar returns the TextKonservenId of the first match; with no match
                    ' it yields Nothing, which is not greater than 0, so saving continues.
                    If myCheck.ExecuteScalar > 0 Then
                        'Textkonserve ist nicht eindeutig
                        Me.Refresh()
                        MsgBox("Code für Textkonserve bereits vorhanden!", MsgBoxStyle.Critical)
                        SQLConnectionCheck.Close()
                        ' Returning here keeps the form open so the user can change the code.
                        Exit Sub
                    End If

                    strDefault = "UPDATE mTextkonserven Set Code = @Code, "
                    strDefault = strDefault & " FirmaId = @FirmaId, "
                    strDefault = strDefault & " Text = @Text, "
                    strDefault = strDefault & " Anzahl = @Anzahl, "
                    strDefault = strDefault & " UpdatedBy = @Updatedby, "
                    strDefault = strDefault & " UpdatedDate = @UpdatedDate "
                    ' The row key is appended as a literal; all edited values travel as
                    ' parameters.
                    strDefault = strDefault & " Where TextKonservenId = " & intTextKonsId

                    'SQL Statements zuordnen
                    With SQLcmdCheck
                        Try
                            .Connection = SQLConnectionCheck
                            .CommandText = strDefault
                            .Parameters.Add("@Code", SqlDbType.VarChar, 10, "Code").Value = fncText(txtCode.Text.Trim)
                            .Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                            ' Update stores the trimmed text; the insert path stores
                            ' txtKommentar.Text as typed.
                            .Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = txtKommentar.Text.Trim
                            .Parameters.Add("@Anzahl", SqlDbType.Float, 6, "Anzahl").Value = uneAnzahl.Value
                            .Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                            .Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = updatedDate
                            .ExecuteNonQuery()
                            ' DialogResult becomes OK only after ExecuteNonQuery succeeds; on an
                            ' exception the message is shown and the result is not set here.
                            DialogResult = DialogResult.OK
                            .Dispose()
                        Catch exec As Exception
                            MsgBox("Fehler beim Updaten der Leistung: " & exec.Message, MsgBoxStyle.Critical, "NORRATIA")
                        End Try
                    End With

                    SQLConnectionCheck.Close()
                    SQLConnectionCheck.Dispose()

                    'Abmelden und Verbindung schliessen
                    SQLConnectionCheck.Close()
                End If

            End If
        Else
            'Eindeutigkeit des Artikelcodes überprüfen
            strCheck = "SELECT TextKonservenId,Code from mTextkonserven where Code = @Code AND"
            strCheck = strCheck & " FirmaId = " & gFirma

            If myDatabase = "MSSQL" Then
                Dim SQLConnectionCheck As New SqlClient.SqlConnection
                Dim SQLcmdCheck As New SqlClient.SqlCommand
                Dim myCheck As New SqlClient.SqlCommand

                'Verbindung öffnen
                SQLConnectionCheck.ConnectionString = myConnectionString
                SQLConnectionCheck.Open()

                myCheck.Connection = SQLConnectionCheck
                myCheck.CommandText = strCheck
                myCheck.Parameters.Add("@Code", SqlDbType.VarChar, 10).Value = txtCode.Text.Trim

                ' Same duplicate test as the update path, but across all rows of the company
                ' because no row exists yet.
                If myCheck.ExecuteScalar > 0 Then
                    'Artikel ist nicht eindeutig
                    Me.Refresh()
                    MsgBox("Code für Textkonserve bereits vorhanden!", MsgBoxStyle.Critical)
                    SQLConnectionCheck.Close()
                    Exit Sub
                End If

                'Default auf Insert
                strDefault = "Insert Into mTextkonserven (FirmaId, Code, Text, Anzahl, UpdatedBy, UpdatedDate)"
                strDefault = strDefault & " Values (@FirmaId, @Code, @Text, @Anzahl, @UpdatedBy, @UpdatedDate) "

                'SQL Statements zuordnen
                With SQLcmdCheck
                    Try
                        .Connection = SQLConnectionCheck
                        .CommandText = strDefault
                        .Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        .Parameters.Add("@Code", SqlDbType.VarChar, 10, "Code").Value = fncText(txtCode.Text.Trim)
                        .Parameters.Add("@Text", SqlDbType.VarChar, 3000, "Text").Value = txtKommentar.Text
                        .Parameters.Add("@Anzahl", SqlDbType.Float, 0, "Anzahl").Value = uneAnzahl.Value
                        .Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        .Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = updatedDate
                        .ExecuteNonQuery()
                        DialogResult = DialogResult.OK
                    Catch exec As Exception
                        MsgBox(exec.Message, MsgBoxStyle.Critical)
                    End Try
                End With

                'Abmelden und Verbindung schliessen
                SQLConnectionCheck.Close()

            End If
        End If

        'Formular schliessen
        Me.Close()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Setting Cancel on a modally shown form closes it without writing anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each matching row overwrites the fields, so with several matches the last one read is shown;
    ''' with none, the fields and intTextKonsId keep their current values. NULL columns become empty
    ''' text or 0.
    ''' </summary>
    Public Sub DatenLesen()
        Dim strSQL As String

        strSQL = "SELECT TextKonservenId, Code, Text, Anzahl "
        strSQL = strSQL & " FROM mTextKonserven "
        strSQL = strSQL & "WHERE Code = @Code AND FirmaId = " & gFirma

        If myDatabase = "MSSQL" Then
            Dim SQLConnection1 As New SqlClient.SqlConnection
            Dim SQLcmd As New SqlClient.SqlCommand
            Dim dr As SqlClient.SqlDataReader

            SQLConnection1.ConnectionString = myConnectionString
            SQLConnection1.Open()

            SQLcmd.Connection = SQLConnection1
            SQLcmd.CommandText = strSQL
            SQLcmd.Parameters.AddWithValue("@Code", If(strSuche, ""))

            dr = SQLcmd.ExecuteReader
            Try
                While dr.Read
                    If dr.IsDBNull(0) Then
                        intTextKonsId = 0
                    Else
                        intTextKonsId = dr.GetInt32(0)
                    End If

                    If dr.IsDBNull(1) Then
                        txtCode.Text = ""
                    Else
                        txtCode.Text = dr.GetString(1)
                    End If

                    If dr.IsDBNull(2) Then
                        txtKommentar.Text = ""
                    Else
                        txtKommentar.Text = dr.GetString(2)
                    End If

                    If dr.IsDBNull(3) Then
                        uneAnzahl.Value = 0
                    Else
                        ' GetDouble needs Anzahl to arrive as a float column; any other type
                        ' throws, which the Catch below shows as a message.
                        uneAnzahl.Value = dr.GetDouble(3)
                    End If
                End While
                dr.Close()
            Catch exec As Exception
                MsgBox(exec.Message)
            Finally
                ' Finally releases the reader and connection on the error path as well as after a
                ' normal read.
                dr.Close()
                SQLConnection1.Close()
                SQLConnection1.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns False after showing a message when the code is empty, or when both text and count
    ''' are empty; otherwise True.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean
        Dim blnSave As Boolean = True

        'Textkonservencode muss erfasst sein
        If txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code für Textkonserve erfassen!", MsgBoxStyle.Critical)
            blnSave = False
            DatenUeberpruefung = blnSave
            Exit Function
        End If

        'Nur Bezeichnung wird akzeptiert als leere Konserve
        If txtKommentar.Text.Trim.Length = 0 And uneAnzahl.Value = 0 Then
            MsgBox("Bitte Bezeichnung oder Anzahl für Textkonserve erfassen!", MsgBoxStyle.Critical)
            blnSave = False
            DatenUeberpruefung = blnSave
            Exit Function
        End If
        'Rückgabewert
        DatenUeberpruefung = blnSave

    End Function

    Private Sub Hilfe(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' Topic file is the form's Name plus ".htm", e.g. "frmTextKons.htm" while Name is
        ' unchanged.
        Dim strTopic As String = Me.Name + ".htm"
        Help.ShowHelp(mdiNORRATIA, HilfeDatei, HelpNavigator.Topic, strTopic)
    End Sub

    ''' <summary>
    ''' Resets the form to the new-record state; intTextKonsId 0 makes the next save an insert.
    ''' </summary>
    Public Sub DatenLoeschen()
        txtCode.Text = ""
        txtKommentar.Text = ""
        uneAnzahl.Value = 0
        intTextKonsId = 0
    End Sub

    ''' <summary>
    ''' Shared by txtCode and uneAnzahl; SelectAll is called late-bound on whichever control raised
    ''' the event.
    ''' </summary>
    Private Sub txtCode_AfterEnterEditMode(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.AfterEnterEditMode, uneAnzahl.AfterEnterEditMode
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Records the TabIndex of the code or text box being left, for the click handlers below.
    ''' </summary>
    Private Sub on_leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCode.Leave, txtKommentar.Leave
        intLastField = sender.tabindex
    End Sub

    ''' <summary>
    ''' Example: leaving txtCode sets intLastField to its TabIndex; the first click into uneAnzahl
    ''' differs, so all its text is selected and intLastField takes uneAnzahl's TabIndex; a second
    ''' click matches and leaves caret placement to the editor.
    ''' </summary>
    Private Sub uneAnzahl_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneAnzahl.MouseClick
        If intLastField <> sender.tabindex Then
            ' The type test lets the handler also serve an UltraTextEditor, selecting through its
            ' Editor in the same way.
            If TypeOf (sender) Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                With CType(sender, Infragistics.Win.UltraWinEditors.UltraNumericEditor)
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            Else
                With CType(sender, Infragistics.Win.UltraWinEditors.UltraTextEditor)
                    .Editor.SelectionStart = 0
                    .Editor.SelectionLength = .Editor.TextLength
                End With
            End If
            intLastField = sender.tabindex
        End If
    End Sub
    Private Sub txtKommentar_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtKommentar.MouseClick
        ' Same first-click rule as for uneAnzahl, using the late-bound SelectAll.
        If intLastField <> sender.tabindex Then
            sender.selectall()
            intLastField = sender.tabindex
        End If
    End Sub

    ''' <summary>
    ''' Entering txtKommentar by keyboard or mouse selects all its text.
    ''' </summary>
    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKommentar.Enter
        sender.selectall()
    End Sub

    Private Sub btnValidieren_Click(sender As Object, e As EventArgs) Handles btnValidieren.Click
        ' Opens the spell-check dialog over txtKommentar only; the code field is not checked.
        UltraSpellChecker.ShowSpellCheckDialog(txtKommentar)

    End Sub

End Class
