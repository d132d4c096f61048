' A dialog for editing one currency record in table mWaehrung (code and factor) for the firm in
' gFirma. A caller either sets strSuche and calls DatenLesen to load a record, which also stores
' its WaehrungId, or calls DatenLoeschen to blank the inputs. The save button validates the code
' and rejects a code that another row of the same firm already uses. It then updates the loaded
' row when intWaehrungId is above zero and inserts a new row otherwise. Database work runs only
' when myDatabase is "MSSQL". The editor event handlers share intLastField to decide when a click
' selects the whole field text.
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinEditors

Public Class frmWaehrung

    ''' <summary>
    ''' The currency code that DatenLesen looks up; Nothing is sent as an empty string.
    ''' </summary>
    Public strSuche As String
    ''' <summary>
    ''' Zero means no record is loaded, so a save inserts; a positive value makes a save update that
    ''' row.
    ''' </summary>
    Private intWaehrungId As Integer
    ''' <summary>
    ''' Tab index of the last field left or clicked, starting at 0; compared in
    ''' uneFaktor_MouseClick.
    ''' </summary>
    Private intLastField As Integer

    Private Sub frmWaehrung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Each row matching the code and firm overwrites the id and fields, so with several matches
    ''' the last row wins. With no match, the fields and intWaehrungId keep their earlier values.
    ''' WaehrungFlag is selected but not read.
    ''' </summary>
    Public Sub DatenLesen()

        Dim strSql As String

        strSql = "SELECT WaehrungId, Code, Faktor, WaehrungFlag " & _
                " FROM mWaehrung " & _
                "WHERE Code = @Code " & _
                "AND FirmaId = " & gFirma

        If myDatabase = "MSSQL" Then
            Dim mySqlConnection As New SqlConnection
            Dim mySqlCommand As New SqlCommand
            Dim myReader As SqlDataReader

            mySqlConnection.ConnectionString = myConnectionString
            mySqlConnection.Open()

            mySqlCommand.Connection = mySqlConnection
            mySqlCommand.CommandText = strSql
            mySqlCommand.Parameters.AddWithValue("@Code", If(strSuche Is Nothing, "", strSuche))
            myReader = mySqlCommand.ExecuteReader
            Try
                While myReader.Read()
                    If myReader.IsDBNull(0) = True Then
                        intWaehrungId = 0
                    Else
                        intWaehrungId = myReader.GetInt32(0)
                    End If
                    If myReader.IsDBNull(1) = True Then
                        txtCode.Text = ""
                    Else
                        txtCode.Text = myReader.GetString(1)
                    End If
                    If myReader.IsDBNull(2) = True Then
                        ' A NULL factor is shown as 0.
                        uneFaktor.Value = 0
                    Else
                        uneFaktor.Value = myReader.GetValue(2)
                    End If

                End While
                myReader.Close()
            Catch ex As Exception
                ' A read error is only shown in a message; Finally closes the reader and the
                ' connection either way.
                MsgBox(ex.Message)
            Finally
                myReader.Close()
                mySqlConnection.Close()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Returns False only for a blank or whitespace-only code. For example, "  " trims to length 0,
    ''' which shows the message and returns False.
    ''' </summary>
    Private Function DatenUeberpruefung() As Boolean

        '***** Beim Speichern die Daten kontrollieren
        Dim blnZurück As Boolean = True

        If txtCode.Text.Trim.Length = 0 Then
            MsgBox("Bitte Code für Währung erfassen!", MsgBoxStyle.Critical)
            blnZurück = False
        End If

        Return blnZurück

    End Function

    Private Sub btnSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpeichern.Click

        Dim strSql As String
        Dim strDatum As String

        System.Windows.Forms.Cursor.Current = Cursors.AppStarting

        ' One timestamp is taken per save and written as UpdatedDate in both the update and the
        ' insert.
        strDatum = Date.Now

        If DatenUeberpruefung() = True Then
            If intWaehrungId > 0 Then
                If myDatabase = "MSSQL" Then
                    '***** Lesen, ob die Währung bereits vorhanden ist.
                    strSql = "SELECT WaehrungId,Code from mWaehrung " & _
                    "where Code = @Code AND"
                    strSql = strSql & " FirmaId = " & gFirma
                    ' The loaded row is excluded, so re-saving record 5 with its own code "EUR"
                    ' finds no conflict. Another row in the firm with "EUR" does conflict.
                    strSql = strSql & " AND WaehrungId <> " & intWaehrungId
                    If myDatabase = "MSSQL" Then

                        Dim mySqlConnection As New SqlConnection
                        Dim mySqlCommand As New SqlCommand
                        Dim mySqlCommandLesen As New SqlCommand

                        mySqlConnection.ConnectionString = myConnectionString
                        mySqlConnection.Open()

                        mySqlCommandLesen.Connection = mySqlConnection
                        mySqlCommandLesen.CommandText = strSql
                        mySqlCommandLesen.Parameters.AddWithValue("@Code", txtCode.Text.Trim)

                        ' ExecuteScalar yields the first column of the first row, the conflicting
                        ' WaehrungId. A positive id stops the save and leaves the dialog open for
                        ' correction.
                        If mySqlCommandLesen.ExecuteScalar > 0 Then
                            Me.Refresh()
                            MsgBox("Währung bereits vorhanden!", MsgBoxStyle.Critical)
                            mySqlConnection.Close()
                            Exit Sub
                        End If

                        strSql = "UPDATE mWaehrung " & _
                        "Set Code = @Code," & _
                        " FirmaId = " & gFirma & "," & _
                        " Faktor = @Faktor," & _
                        " UpdatedBy = " & gUserId & "," & _
                        " UpdatedDate = @UpdatedDate"
                        strSql = strSql & " Where WaehrungId = " & intWaehrungId

                        Try
                            mySqlCommand.Connection = mySqlConnection
                            mySqlCommand.CommandText = strSql
                            ' The stored code is trimmed and passed through fncText as a VarChar
                            ' of size 10.
                            mySqlCommand.Parameters.Add("@Code", SqlDbType.VarChar, 10, "Code").Value = fncText(txtCode.Text.Trim)
                            mySqlCommand.Parameters.Add("@Faktor", SqlDbType.Float, 0, "Faktor").Value = uneFaktor.Value
                            mySqlCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
                            mySqlCommand.ExecuteNonQuery()
                            ' OK is set only when the statement ran without an exception. On
                            ' failure the message is shown and the form still closes at Me.Close
                            ' below.
                            Me.DialogResult = DialogResult.OK
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                        mySqlConnection.Close()
                    End If
                End If
            Else
                '***** Lesen, ob die Währung bereits vorhanden ist.
                strSql = "SELECT WaehrungId,Code from mWaehrung " & _
                "where Code = @Code AND"
                ' For a new record, any row in the firm with the same trimmed code counts as a
                ' duplicate.
                strSql = strSql & " FirmaId = " & gFirma
                If myDatabase = "MSSQL" Then
                    Dim mySqlConnection As New SqlConnection
                    Dim mySqlCommand As New SqlCommand
                    Dim mySqlCommandLesen As New SqlCommand

                    mySqlConnection.ConnectionString = myConnectionString
                    mySqlConnection.Open()

                    mySqlCommandLesen.Connection = mySqlConnection
                    mySqlCommandLesen.CommandText = strSql
                    mySqlCommandLesen.Parameters.AddWithValue("@Code", txtCode.Text.Trim)

                    If mySqlCommandLesen.ExecuteScalar > 0 Then
                        Me.Refresh()
                        MsgBox("Währungscode bereits vorhanden!", MsgBoxStyle.Critical)
                        mySqlConnection.Close()
                        Exit Sub
                    End If

                    strSql = "Insert Into mWaehrung (FirmaId, Code, Faktor, WaehrungFlag, UpdatedBy, UpdatedDate)"
                    strSql = strSql & " Values (@FirmaId, @Code, @Faktor, @WaehrungFlag, @UpdatedBy, @UpdatedDate) "

                    Try
                        mySqlCommand.Connection = mySqlConnection
                        mySqlCommand.CommandText = strSql
                        mySqlCommand.Parameters.Add("@FirmaId", SqlDbType.Int, 8, "FirmaId").Value = gFirma
                        mySqlCommand.Parameters.Add("@Code", SqlDbType.VarChar, 10, "Code").Value = fncText(txtCode.Text)
                        mySqlCommand.Parameters.Add("@Faktor", SqlDbType.Float, 0, "Faktor").Value = uneFaktor.Value
                        ' New currencies always start with WaehrungFlag 0.
                        mySqlCommand.Parameters.Add("@WaehrungFlag", SqlDbType.Int, 8, "WaehrungFlag").Value = 0

                        mySqlCommand.Parameters.Add("@Updatedby", SqlDbType.Int, 8, "UpdatedBy").Value = gUserId
                        mySqlCommand.Parameters.Add("@UpdatedDate", SqlDbType.DateTime, 0, "UpdatedDate").Value = strDatum
                        mySqlCommand.ExecuteNonQuery()
                        Me.DialogResult = DialogResult.OK
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Critical)
                    End Try
                    mySqlConnection.Close()
                End If
            End If
            ' Reached after both branches unless a duplicate caused Exit Sub. It closes the form
            ' whether or not the database write succeeded.
            Me.Close()
        End If
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ' ****************************************************************************
    Private Sub Hilfe(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' ****************************************************************************
        ' Zweck:        Lesen der Hilfe                                             *
        ' Parameter:                                                                *
        ' Rückgabe:                                                                 *
        ' ****************************************************************************
        Dim strThema As String

        ' The help topic is the form's Name plus ".htm", looked up in HilfeDatei with mdiSIEMI as
        ' parent.
        strThema = Me.Name & ".htm"
        Help.ShowHelp(mdiSIEMI, HilfeDatei, HelpNavigator.Topic, strThema)

    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click

        Me.Close()
        ' The caller sees Cancel, so no save is reported.
        Me.DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Only the inputs are cleared. intWaehrungId is kept, so after an earlier DatenLesen a save
    ''' still updates that row.
    ''' </summary>
    Public Sub DatenLoeschen()

        txtCode.Text = ""
        uneFaktor.Value = 0

    End Sub

    Private Sub on_enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uneFaktor.Enter
        ' Late-bound call that selects the whole factor text when focus enters the editor.
        sender.selectall()
    End Sub

    ''' <summary>
    ''' Selects all text only when the clicked field differs from intLastField. For example, after
    ''' leaving txtCode, a click into uneFaktor selects everything and records its tab index. A
    ''' second click there then leaves the caret where the user put it.
    ''' </summary>
    Private Sub uneFaktor_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uneFaktor.MouseClick
        If intLastField <> sender.tabindex Then
            If TypeOf sender Is UltraNumericEditor Then
                Dim UltraNumericEditor1 As UltraNumericEditor = CType(sender, UltraNumericEditor)
                If UltraNumericEditor1 IsNot Nothing Then
                    UltraNumericEditor1.Editor.SelectionStart = 0
                    UltraNumericEditor1.Editor.SelectionLength = UltraNumericEditor1.Editor.TextLength
                End If
            Else
                ' A sender that is not a numeric editor is treated as a text editor; only
                ' uneFaktor is wired to this handler.
                Dim UltraTextEditor1 As UltraTextEditor = CType(sender, UltraTextEditor)
                If UltraTextEditor1 IsNot Nothing Then
                    UltraTextEditor1.Editor.SelectionStart = 0
                    UltraTextEditor1.Editor.SelectionLength = UltraTextEditor1.Editor.TextLength
                End If
            End If
            intLastField = sender.tabindex
        End If
    End Sub

    Private Sub txtCode_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
     txtCode.Leave, uneFaktor.Leave
        ' Recording the tab index on Leave means a click into the same field right after leaving
        ' it does not trigger the select-all in uneFaktor_MouseClick.
        intLastField = sender.tabindex
    End Sub

    Private Sub txtCode_AfterEnterEditMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
     txtCode.AfterEnterEditMode, uneFaktor.AfterEnterEditMode
        ' Both editors select their full text when editing starts, through a late-bound call on
        ' the sender.
        sender.selectAll()
    End Sub
End Class
