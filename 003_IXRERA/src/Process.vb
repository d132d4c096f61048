' Mono 6.8 on Linux finds the desktop's opener (xdg-open) for Process.Start with UseShellExecute, but
' then never starts it, so no document, folder, e-mail or web link opens. The program's
' Process.Start calls reach this Process first: where the shell start fails that way, it hands the
' target to xdg-open, or to lp for the verb "print", as the shell does on Windows. Everything else
' is System.Diagnostics.Process.
Public Class Process
    Inherits System.Diagnostics.Process

    Public Shared Shadows Function Start(fileName As String) As Process
        Return Start(New ProcessStartInfo(fileName))
    End Function

    Public Shared Shadows Function Start(startInfo As ProcessStartInfo) As Process
        Dim started As New Process With {.StartInfo = startInfo}
        Try
            DirectCast(started, System.Diagnostics.Process).Start()
        Catch ex As System.ComponentModel.Win32Exception When startInfo.UseShellExecute AndAlso startInfo.Verb <> "runas" AndAlso Environment.OSVersion.Platform = PlatformID.Unix
            ' A Windows path (backslashes) that Mono finds through MONO_IOMAP goes on as the file's own path.
            Dim target = startInfo.FileName
            If IO.File.Exists(target) OrElse IO.Directory.Exists(target) Then target = IO.Path.GetFullPath(target.Replace("\"c, "/"c))
            ' A web address without its scheme ("www.…", as a homepage is stored) is a link for the Windows shell.
            If target.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then target = "http://" & target
            started.StartInfo = New ProcessStartInfo(If(startInfo.Verb = "print", "lp", "xdg-open"), """" & target & """") With {.UseShellExecute = False}
            DirectCast(started, System.Diagnostics.Process).Start()
        End Try
        Return started
    End Function
End Class
