' Starts the update batch file in the application's startup folder when the update button is
' clicked, requesting elevation on newer Windows versions.
Imports System.Data.SqlClient
Imports IXRERA.SqlClient
Imports system.data.common
Imports GemBox.Document
Imports GemBox.Document.Tables
Imports epmergepdf
Imports System.Management
Partial Public Class mdiSIEMI
    Inherits System.Windows.Forms.Form

    Private Sub tblUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tblUpdate.Click
        Try
            Dim InstallDirectory As String = Application.StartupPath + "\UpdateSIEMI.bat"
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo()

            startInfo.FileName = InstallDirectory
            '---med admin-rechte ausführen---
            If System.Environment.OSVersion.Version.Major >= 6 Then
                ' Elevation is only requested when the OS major version is 6 or higher.
                startInfo.Verb = "runas"
            End If
            startInfo.Arguments = ""
            startInfo.WindowStyle = ProcessWindowStyle.Normal
            ' Shell execution is required for the runas verb to take effect.
            startInfo.UseShellExecute = True
            startInfo.RedirectStandardInput = False

            ' Close frees the process handle without waiting for the update to finish.
            System.Diagnostics.Process.Start(startInfo).Close()

        Catch ex As Exception
            ' Any start failure, such as a missing batch file or a declined elevation prompt,
            ' shows this message.
            MsgBox("Updateprüfung fehlgeschlagen! Bitte kontaktieren Sie Ihren Administrator.", MsgBoxStyle.Critical, "SIEMI")
        End Try
    End Sub
End Class
