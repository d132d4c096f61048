' Lets the user pick an SQL Server and database, stores that choice, and guards a restore from a
' backup file. The OK button writes server and database to the registry and the shared globals
' myServer and myDB, opens the database through StartDBSQL, and records the pair in the user's
' Firmen.txt list. FirmaLesen reads that same list back to set the globals before it looks up the
' company name, and DatenLoeschen relies on that lookup before it deletes records. The backup file
' path is chosen with a file dialog, saved to the registry when the form closes, and checked again
' by the restore button.
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports HashEncryption_Namespace
Imports INIFileInteropVB
Imports System.ComponentModel

Public Class frmFirmaOeffnen

    ''' <summary>
    ''' Fills the fields from the shared globals, so the dialog opens on the last server and
    ''' database in use.
    ''' </summary>
    Private Sub frmFirmaOeffnen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtDBName.Text = myDB
        txtServer.Text = myServer

        If gSIEMIStation = True Then
            pnlStammdaten.Visible = True
            ' With the panel shown, the form height runs to the panel's bottom edge plus two text
            ' box heights of margin.
            Me.Height = pnlStammdaten.Location.Y + pnlStammdaten.Size.Height + txtServer.Size.Height + txtServer.Size.Height
        Else
            pnlStammdaten.Visible = False
            ' 71 + 21 + 21 = 113, below MinimumSize height 180, so the form stays 180 high
            ' (Mono's Form does not hold a Height set in code to MinimumSize: Math.Max does).
            Me.Height = Math.Max(MinimumSize.Height, txtServer.Location.Y + txtServer.Size.Height + txtServer.Size.Height)

        End If

    End Sub

    ''' <summary>
    ''' Saves the backup path on every close, whether the form closes through OK, Quit or a wrong
    ''' restore password, so the next opening can show it again.
    ''' </summary>
    Private Sub frmFirmaOeffnen_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim rUser As RegistryKey
        rUser = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)

        rUser.SetValue("SicherungsDatei", txtSicherungsdatei.Text)
        rUser.Close()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sFile As String
        Dim strAccess As String() = {}
        Dim x As Integer = 0
        Dim c As Integer = 0
        Dim rUser As RegistryKey

        Cursor.Current = Cursors.AppStarting

        ' The registry is written before the connection test, so a server or database that fails
        ' to open is still remembered.
        rUser = Registry.CurrentUser.OpenSubKey("Software\IXRERA\Server", True)

        rUser.SetValue("Name", txtServer.Text.Trim())
        rUser.SetValue("Datenbank", txtDBName.Text.Trim())
        rUser.Close()

        myServer = txtServer.Text.Trim()
        myDB = txtDBName.Text.Trim()
        If StartDBSQL() = False Then
            Cursor.Current = Cursors.Default
            MsgBox("Datenbank konnte nicht geöffnet werden!", vbCritical)
            ' DialogResult None keeps the modal dialog open after the error, so the user can
            ' correct the entries.
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' With c still 0 this gives the array one slot, so the first line read can be stored at
        ' index 0; each stored line then grows it by one, leaving one spare slot at the end.
        ReDim Preserve strAccess(c)
        sFile = GetUserDataPath()
        sFile = sFile & "Firmen.txt"

        Dim myReadFile As TextReader
        Dim myWriteFile As TextWriter
        Dim strLine As String
        Dim strSingleLine As String
        Dim m As Integer
        Dim flagExists As Boolean

        ' Non-blank lines of Firmen.txt are gathered and c ends as their count. The file is then
        ' deleted and written again, which drops its blank lines.
        If File.Exists(sFile) Then
            myReadFile = File.OpenText(sFile)
            strLine = myReadFile.ReadLine()

            Do While Not strLine Is Nothing
                If strLine.Trim.Length > 0 Then
                    strAccess(x) = strLine
                    x += 1
                    ReDim Preserve strAccess(x)
                End If
                strLine = myReadFile.ReadLine()
            Loop
            myReadFile.Close()
            c = x
        Else
            c = 0
        End If

        If File.Exists(sFile) Then
            System.IO.File.Delete(sFile)
        End If

        flagExists = False
        myWriteFile = File.CreateText(sFile)

        If c = 0 Then
            strSingleLine = txtDBName.Text.Trim()
            strSingleLine = strSingleLine + ";" + txtServer.Text.Trim()
            strSingleLine = strSingleLine + ";" + "MSSQL"
            myWriteFile.WriteLine(strSingleLine)
        Else
            strSingleLine = txtDBName.Text.Trim()
            strSingleLine = strSingleLine + ";" + txtServer.Text.Trim()
            strSingleLine = strSingleLine + ";" + "MSSQL"

            If strAccess.Length > 0 Then
                For m = 0 To (c - 1)
                    ' Entries are compared trimmed and case-blind. For example, with "A;S1;MSSQL"
                    ' and "B;S2;MSSQL" in the file and b / s2 entered, the second line matches, so
                    ' nothing is appended and the file keeps its two lines.
                    If strAccess(m).ToUpper.Trim() = strSingleLine.ToUpper.Trim() Then
                        flagExists = True
                    End If
                    If strAccess(m).Trim.Length > 0 Then
                        myWriteFile.WriteLine(strAccess(m))
                    End If
                Next
            End If

            If flagExists = False Then
                myWriteFile.WriteLine(strSingleLine)
            End If

        End If
        myWriteFile.Close()

        Cursor.Current = Cursors.Default

        ' The database is opened a second time after the list is written, and its outcome alone
        ' decides between OK and Cancel.
        If StartDBSQL() = False Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Setting DialogResult on a modal form closes it, so no further code is needed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns True only when both deletes run without an exception on an MSSQL connection. An
    ''' empty company name or the Pervasive setting returns False without deleting anything.
    ''' </summary>
    Private Function DatenLoeschen() As Boolean

        Dim boolReturn As Boolean = False
        Dim strSQL As String

        ' FirmaLesen also resets myDB, myServer and myDatabase from Firmen.txt and reopens the
        ' database, so the delete targets the entry that matches the name in txtDBName.
        gFirmaName = FirmaLesen(2018)

        If gFirmaName = "" Then
            MessageBox.Show("Die Datenbank konnte nicht geöffnet werden!", "Restore", MessageBoxButtons.OK)
            DatenLoeschen = boolReturn
            Exit Function
        End If

        If myDatabase = "MSSQL" Then

            Dim sqlConnection As New SqlClient.SqlConnection
            Dim sqlCmd As New SqlClient.SqlCommand

            sqlConnection.ConnectionString = myConnectionString
            sqlConnection.Open()

            Try

                ' Only rows with a positive key are removed from the invoice and report tables. If
                ' the first delete fails, the second is skipped.
                strSQL = "Delete From mRechnung Where FakturenID >0 "
                sqlCmd.Connection = sqlConnection
                sqlCmd.CommandText = strSQL
                sqlCmd.ExecuteNonQuery()
                sqlCmd.Dispose()

                strSQL = "Delete From mRapporte Where RapporteId > 0 "
                sqlCmd.Connection = sqlConnection
                sqlCmd.CommandText = strSQL
                sqlCmd.ExecuteNonQuery()
                sqlCmd.Dispose()

                boolReturn = True

            Catch ex As Exception
                MsgBox("Fehler beim Löschen der Rapporte: " + ex.Message, vbCritical)

            Finally
                sqlCmd.Dispose()

                sqlConnection.Close()

            End Try


        ElseIf myDatabase = "Pervasive" Then

        End If

        DatenLoeschen = boolReturn

    End Function

    ''' <summary>
    ''' Gives the FirmaName of the last mFirma2012 row with Status "0" for the requested version. If
    ''' nothing is found, or the database fails to open, it shows a message and returns an empty
    ''' string.
    ''' </summary>
    Private Function FirmaLesen(ByVal intVersion As Integer) As String

        Dim strFirma As String = ""

        Dim strSQL As String

        Dim sFile As String
        sFile = GetUserDataPath()
        sFile = sFile & "Firmen.txt"

        Dim myReadFile As TextReader
        Dim strLine As String
        Dim strSearchData As String()
        'Open File , Read mode
        If File.Exists(sFile) Then
            myReadFile = File.OpenText(sFile)
            strLine = myReadFile.ReadLine()

            ' Every matching line overwrites the globals, so the last line whose first field
            ' equals the database name wins. Each used line needs at least three fields separated
            ' by semicolons.
            Do While Not strLine Is Nothing
                If strLine.Trim.Length > 0 Then
                    strSearchData = Split(strLine, ";")

                    If strSearchData(0).ToUpper.Trim() = txtDBName.Text.ToUpper.Trim() Then
                        myDB = strSearchData(0)
                        myServer = strSearchData(1)
                        myDatabase = strSearchData(2)

                    End If
                End If
                strLine = myReadFile.ReadLine()
            Loop
            myReadFile.Close()
        End If


        If StartDBSQL() = False Then
            MsgBox("Datenbank konnte nicht geöffnet werden!", MsgBoxStyle.Information)
            strFirma = ""
        Else
            ' A version of 0 queries Version = -2; any other value is used as is, so 2018 gives
            ' "where Version = 2018".
            If intVersion = 0 Then
                strSQL = "SELECT FirmaId, FirmaName, Status from mFirma2012 where Version = " & (intVersion - 2)
            Else
                strSQL = "SELECT FirmaId, FirmaName, Status from mFirma2012 where Version = " & (intVersion)
            End If


            If myDatabase = "MSSQL" Then

                Dim sqlConnection As New SqlClient.SqlConnection
                Dim sqlCmd As SqlClient.SqlCommand
                Dim sqlSRead As SqlClient.SqlDataReader
                Dim sqlAdapter As New SqlClient.SqlDataAdapter

                sqlConnection.ConnectionString = myConnectionString
                sqlConnection.Open()

                sqlCmd = New SqlClient.SqlCommand
                sqlCmd.Connection = sqlConnection
                sqlCmd.CommandText = strSQL

                Try
                    sqlSRead = sqlCmd.ExecuteReader()
                    Do While sqlSRead.Read
                        ' GetString needs Status stored as a string column. A later row with
                        ' Status "0" replaces an earlier one.
                        Select Case sqlSRead.GetString(2)
                            Case "0"
                                strFirma = sqlSRead.GetString(1)

                        End Select

                    Loop

                    sqlSRead.Close()
                    sqlSRead = Nothing
                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical)
                End Try
                sqlCmd.Dispose()
                sqlAdapter.Dispose()
                sqlConnection.Close()
                sqlConnection = Nothing

            End If
        End If

        If strFirma = "" Then
            MsgBox("Firma nicht gefunden!", MsgBoxStyle.Information)
        End If

        FirmaLesen = strFirma

    End Function

    ''' <summary>
    ''' Needs an existing backup file and a password derived from the database name in txtDBName. On
    ''' a match it asks for two confirmations, and a wrong password closes the form.
    ''' </summary>
    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click

        Dim strPasswort As String
        Dim strDBPassword As String
        Dim strInput As String
        Dim MyString As String
        Dim aInteger As Integer
        Dim HashEncryption1 As New HashEncryption_Namespace.HashEncryption
        Dim strFirma As String

        Dim strSicherungsdatei As String

        strSicherungsdatei = txtSicherungsdatei.Text

        If Not IO.File.Exists(strSicherungsdatei) Then
            MsgBox("Die Sicherungsdatei " & strSicherungsdatei & " kann nicht gelesen werden!", vbInformation + vbOKOnly, "SIEMI Information")
            Exit Sub
        End If

        strFirma = txtDBName.Text.Trim

        aInteger = strFirma.Trim.Length
        strPasswort = ""
        ' Builds the source string one position at a time. Positions 1, 3, 4, 7 and 8 add a fixed
        ' letter, and every other position adds its index followed by that character. For example,
        ' "AB" gives "S" then "2B", so "S2B". Only positions up to the name's length are used.
        For i = 1 To aInteger

            Select Case i
                Case 1
                    strPasswort = strPasswort & "S"
                Case 3
                    strPasswort = strPasswort & "I"
                Case 4
                    strPasswort = strPasswort & "E"
                Case 7
                    strPasswort = strPasswort & "M"
                Case 8
                    strPasswort = strPasswort & "I"
                Case Else
                    strPasswort = strPasswort & i & Mid(strFirma, i, 1)
            End Select

        Next

        MyString = BitConverter.ToString(HashEncryption1.Convert2ByteArray(strPasswort))
        strDBPassword = MyString

        ' BitConverter.ToString joins the bytes as hyphen-separated hex pairs, so characters 7
        ' through 14 hold the third, fourth and fifth bytes with the two hyphens between them.
        strInput = Mid(strDBPassword, 7, 8)

        ' The comparison is exact and case-sensitive against the text box, which is not trimmed.
        If txtPasswort.Text = strInput Then
            If MsgBox("Wollen Sie die vorhandene Datenbank " & myDB & " auf " & myServer & " überschreiben lassen?" & vbLf & "Achtung: Alle vorhandenen Daten werden dabei überschrieben!", vbYesNo) = MsgBoxResult.Yes Then

                If MsgBox("Sind Sie sicher, auch wenn alle vorhandenen Daten verloren gehen?" & vbLf & "Achtung: Die Rapporte werden dabei gelöscht!", vbYesNo) = MsgBoxResult.Yes Then

                    Cursor.Current = Cursors.AppStarting
                End If

            End If
        Else
            MessageBox.Show("Passwort falsch!", "Stammdaten einlesen", MessageBoxButtons.OK)
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' The chosen path only fills the text box. It is persisted when the form closes and is checked
    ''' for existence by the restore button.
    ''' </summary>
    Private Sub btnSicherungsDatei_Click(sender As Object, e As EventArgs) Handles btnSicherungsDatei.Click
        Dim oFD As New OpenFileDialog

        With oFD
            .CheckFileExists = True
            .DefaultExt = "BAK"
            .InitialDirectory = "C:\"
            .Multiselect = False
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Me.txtSicherungsdatei.Text = .FileName
            End If
        End With
    End Sub

End Class
