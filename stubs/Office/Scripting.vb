' Stand-in for the Windows Scripting Runtime's FileSystemObject (COM, not to be had here).
' frmAdressen creates one on every tab click and never uses it, so it has no members.
Namespace OfficeStandIns.Scripting
    <System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject
    End Class
End Namespace
