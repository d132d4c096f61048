' Runs a full SQL Server backup of the current database (myDB, over myConnectionString) into a
' folder the user picks, can then truncate and shrink that database's log, and lists backup files
' found in the folder. The folder path and the state of cbCheckSicherung persist in HKCU under
' Software\IXRERA\DateiFirmaSichern: Load reads them and FormClosing writes them back.
' InfoSicherungsdatei refreshes the file details after loading, after each backup, after choosing
' a folder and when the folder box loses focus.
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.SqlClient
Public Class frmFirmaSichern
    ''' <summary>
    ''' Backup folder read from the registry; left empty when the value is missing or cannot be
    ''' read.
    ''' </summary>
    Dim strPfadBackup As String

    Private Sub frmFirmaSichern_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim boolCheckSicherung As Boolean = False

        ' Any error while reading jumps to L0; a False result from funcRegistry also falls through
        ' to L0. Either way the form starts with an empty path and an unchecked box.
        On Error GoTo L0
        If funcRegistry("CurrentUser", "DateiFirmaSichern", "PfadBackup", "IXRERA") = True Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\DateiFirmaSichern", True)
            strPfadBackup = regKey.GetValue("PfadBackup")
            ' SetValue in FormClosing stores the Boolean as the text "True" or "False", which VB
            ' converts back to a Boolean here.
            boolCheckSicherung = regKey.GetValue("CheckSicherung")
            regKey.Close()
            regKey = Nothing
            GoTo L1
        End If
L0:     ' ##### Fehlerbehandlung

        strPfadBackup = ""
        boolCheckSicherung = False
L1:

        txtOrdner.Text = strPfadBackup
        If boolCheckSicherung = True Then
            cbCheckSicherung.Checked = True
        Else
            cbCheckSicherung.Checked = False
        End If
        InfoSicherungsdatei()
    End Sub

    Private Sub frmFirmaSichern_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim regKey As Microsoft.Win32.RegistryKey
        regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\IXRERA\DateiFirmaSichern", True)
        regKey.SetValue("PfadBackup", txtOrdner.Text)
        regKey.SetValue("CheckSicherung", cbCheckSicherung.Checked)
        regKey.Close()
    End Sub

    Private Sub btnBackup_Click(sender As System.Object, e As System.EventArgs) Handles btnBackup.Click
        Dim blnFehler As Boolean = False
        Dim strPfadDatenbank As String
        Dim strNameBackup As String
        Dim strNameLog As String
        Dim strBefehl As String


        Try
            ' Only a minimal length check: "C:\" (3 characters) passes, while "C:" is rejected.
            If txtOrdner.Text.Trim.Length > 2 Then

                Cursor.Current = Cursors.WaitCursor

                ' Plain concatenation, so the folder must end in a backslash, e.g. "D:\Sich\" &
                ' "Firma" & ".BAK" gives "D:\Sich\Firma.BAK". BACKUP TO DISK writes on the SQL
                ' Server machine, so the path is resolved there.
                strPfadDatenbank = txtOrdner.Text.Trim & myDB.Trim & ".BAK"
                strNameBackup = myDB & "-Vollständig Datenbank Sichern"
                strNameLog = myDB.Trim & "_Log"

                Dim cnSSG As SqlConnection
                Dim cmdSSG As SqlCommand

                cnSSG = New SqlConnection
                cmdSSG = New SqlCommand

                cnSSG.ConnectionString = myConnectionString
                cnSSG.Open()

                ' INIT overwrites the backup sets already in the file, so each run replaces the
                ' previous backup. STATS = 10 reports progress every 10 percent.
                strBefehl = "BACKUP DATABASE @Datenbank TO DISK = @Pfad WITH NOFORMAT, INIT,  NAME = @Name, SKIP, NOREWIND, NOUNLOAD,  STATS = 10"

                Try
                    cmdSSG.Connection = cnSSG
                    cmdSSG.CommandText = strBefehl
                    cmdSSG.Parameters.AddWithValue("@Datenbank", myDB)
                    cmdSSG.Parameters.AddWithValue("@Pfad", strPfadDatenbank)
                    cmdSSG.Parameters.AddWithValue("@Name", strNameBackup)
                    cmdSSG.ExecuteNonQuery()
                    cmdSSG.Dispose()

                Catch ex As Exception
                    MsgBox("Die Datensicherung konnte nicht ertellt werden! Bitte überprüfen, ob das angegebene Verzeichnis vorhanden ist.", MsgBoxStyle.Critical, "SIEMI")
                    blnFehler = True
                End Try


                ' The log step runs only after a successful backup, and only when the shrink box
                ' is ticked.
                If blnFehler = False And cbshrinkfile.Checked = True Then
                    '------- Komprimieren der LOG-Datei 

                    strBefehl = String.Format("backup log [{0}] with truncate_only  dbcc shrinkfile(N'{1}', 10)", myDB.Replace("]", "]]"), strNameLog.Replace("'", "''"))
                    ' Identifiers are escaped by doubling, e.g. a database named A]B becomes
                    ' [A]]B]. The log file is addressed by the logical name "<db>_Log" with a
                    ' target size of 10 MB.
                    Try
                        cmdSSG.Connection = cnSSG
                        cmdSSG.CommandText = strBefehl
                        cmdSSG.ExecuteNonQuery()
                        cmdSSG.Dispose()
                    Catch ex As Exception
                        MsgBox("Die Datenkomprimierung konnte nicht durchgeführt werden!", MsgBoxStyle.Critical, "SIEMI")
                        blnFehler = True
                    End Try
                End If


                ' Reached after both inner Try blocks whatever their outcome. If Open itself
                ' fails, the outer Catch handles it instead.
                cnSSG.Close()
                cnSSG.Dispose()

                If blnFehler = False Then
                    If cbshrinkfile.Checked = True Then
                        MsgBox("Die Datensicherung und Komprimierung wurden erfolgreich ausgeführt!", MsgBoxStyle.Information, "SIEMI")
                    Else
                        MsgBox("Die Datensicherung wurde erfolgreich erstellt!", MsgBoxStyle.Information, "SIEMI")
                    End If
                End If

                InfoSicherungsdatei()
            Else
                MsgBox("Bitte ein gültiges Verzeichnis wählen!", MsgBoxStyle.Critical, "SIEMI")
            End If

        Catch ex As Exception
            MsgBox("Die Datensicherung konnte nicht erstellt werden!", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnQuit.Click
        Close()
    End Sub

    Private Sub btnDokPfad_Click(sender As System.Object, e As System.EventArgs) Handles btnDokPfad.Click
        Cursor.Current = Cursors.AppStarting

        Dim FBD As New FolderBrowserDialog

        ' The dialog opens at the folder already entered.
        FBD.SelectedPath = txtOrdner.Text.Trim

        If (FBD.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' The trailing backslash is what lets the file name be appended directly in
            ' btnBackup_Click and InfoSicherungsdatei.
            txtOrdner.Text = FBD.SelectedPath & "\"
        End If

        InfoSicherungsdatei()

    End Sub

    Private Sub InfoSicherungsdatei()
        Dim strDatei As String
        Dim dtmZeit As Date
        Dim int64Groesse As Int64
        Dim fiSicherung As FileInfo

        ' The same ".BAK" name the backup writes: file names under Mono tell case apart.
        strDatei = txtOrdner.Text.Trim & myDB & ".BAK"
        txtDatenbank.Text = strDatei
        If File.Exists(strDatei) Then
            dtmZeit = File.GetLastWriteTime(strDatei)
            txtDatum.Text = dtmZeit.ToString
            Dim fi As New FileInfo(strDatei)
            ' Math.Round rounds halves to even, e.g. 1536 bytes gives 1.5 and rounds to 2, while
            ' 2560 bytes gives 2.5 and also rounds to 2.
            int64Groesse = Math.Round(fi.Length / 1024, 0)
            txtGroesse.Text = FormatNumber(int64Groesse, 0) & " KB"
            txtInfo.Clear()
        Else
            txtDatum.Text = "Datei nicht vorhanden"
            txtGroesse.Text = "Datei nicht vorhanden"
        End If
        txtInfo.Text = "Sicherungsdateien im Backup-Verzeichnis" & vbCrLf
        txtInfo.Text &= "---------------------------------------" & vbCrLf
        If System.IO.Directory.Exists(txtOrdner.Text) = True Then
            Dim d As New DirectoryInfo(txtOrdner.Text)
            For Each fiSicherung In d.GetFiles
                ' Lists only files whose names start with "SIEMI", ignoring case.
                If Mid$(fiSicherung.Name.ToUpper, 1, 5) = "SIEMI" Then

                    ' The name is padded with spaces and cut to 70 characters so the date and size
                    ' columns line up; longer names are truncated.
                    txtInfo.Text &= Mid$(fiSicherung.Name + Space(80), 1, 70) & " " & fiSicherung.LastWriteTime & "  " & FormatNumber(fiSicherung.Length / 1024, 0) & " KB" & vbCrLf
                End If
            Next
        Else
            ' Runs on every refresh while the folder does not exist, including the refresh at load
            ' when no path is stored yet.
            MsgBox("Bitte ein gültiges Verzeichnis wählen!", MsgBoxStyle.Critical, "SIEMI")
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the display for a path typed by hand, once focus leaves the box.
    ''' </summary>
    Private Sub txtOrdner_Leave(sender As System.Object, e As System.EventArgs) Handles txtOrdner.Leave
        InfoSicherungsdatei()
    End Sub


End Class
