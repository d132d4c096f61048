' Stand-in for Infragistics.Shared (Infragistics NetAdvantage for Windows Forms): ResourceCustomizer
' keeps the strings the program gives for the controls' own captions.
Namespace Infragistics.Shared

    ''' <summary>Strings set by name that replace a library's built-in captions.</summary>
    Public Class ResourceCustomizer
        Private ReadOnly mStrings As New Dictionary(Of String, String)(StringComparer.Ordinal)

        Public Sub SetCustomizedString(name As String, value As String)
            If value Is Nothing Then mStrings.Remove(name) Else mStrings(name) = value
        End Sub
        ''' <summary>The string set for <paramref name="name"/>, else Nothing.</summary>
        Public Function GetCustomizedString(name As String) As String
            Dim s As String = Nothing
            Return If(mStrings.TryGetValue(name, s), s, Nothing)
        End Function
        Public Sub ResetAllCustomizedStrings()
            mStrings.Clear()
        End Sub
    End Class

End Namespace
