' Stand-in for Infragistics.Shared (Infragistics NetAdvantage for Windows Forms): ResourceCustomizer,
' through which the program renames the spell check dialog's captions. The spell checker stand-in
' shows no dialog (see SpellChecker.vb), so the strings are not kept.
Namespace Infragistics.Shared

    ''' <summary>Strings set by name that replace a library's built-in captions.</summary>
    Public Class ResourceCustomizer
        Public Sub SetCustomizedString(name As String, value As String)
        End Sub
    End Class

End Namespace
