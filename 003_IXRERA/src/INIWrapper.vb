Imports System.IO
Imports System.Text

''' <summary>
''' Reads values from INI files (the invoice templates) the way the Windows profile functions do:
''' [section] lines, key=value lines, names compared without regard to case, the first match
''' wins, blanks around names and values and one pair of enclosing quotes are removed, and lines
''' starting with ";" are comments.
''' </summary>
Public Class INIWrapper

    ''' <summary>
    ''' Value of the key in the section, "" for "key=". Nothing when the file, section or key is
    ''' missing, so callers can test it with IsNothing or "= Nothing", and a numeric target gets 0.
    ''' </summary>
    Public Shared Function GetINIValue(ByVal strPfad As String, ByVal strSektion As String, ByVal strSchluessel As String) As String
        If Not File.Exists(strPfad) Then Return Nothing
        Dim bolInSektion As Boolean = False
        For Each strZeile As String In LeseZeilen(strPfad)
            Dim strText As String = strZeile.Trim
            If strText.Length = 0 OrElse strText.StartsWith(";") Then Continue For
            If strText.StartsWith("[") Then
                Dim intEnde As Integer = strText.IndexOf("]"c)
                If intEnde > 0 Then bolInSektion = String.Equals(strText.Substring(1, intEnde - 1).Trim, strSektion.Trim, StringComparison.OrdinalIgnoreCase)
                Continue For
            End If
            Dim intGleich As Integer = strText.IndexOf("="c)
            If bolInSektion AndAlso intGleich > 0 AndAlso String.Equals(strText.Substring(0, intGleich).Trim, strSchluessel.Trim, StringComparison.OrdinalIgnoreCase) Then
                Dim strWert As String = strText.Substring(intGleich + 1).Trim
                If strWert.Length >= 2 AndAlso ((strWert.StartsWith("""") AndAlso strWert.EndsWith("""")) OrElse (strWert.StartsWith("'") AndAlso strWert.EndsWith("'"))) Then
                    strWert = strWert.Substring(1, strWert.Length - 2)
                End If
                Return strWert
            End If
        Next
        Return Nothing
    End Function

    ' The templates are ANSI (Windows-1252) files; a file that is valid UTF-8 (with or without BOM)
    ' is read as UTF-8.
    Private Shared Function LeseZeilen(ByVal strPfad As String) As String()
        Dim arrBytes() As Byte = File.ReadAllBytes(strPfad)
        Dim strInhalt As String
        Try
            strInhalt = New UTF8Encoding(False, True).GetString(arrBytes)
            If strInhalt.Length > 0 AndAlso strInhalt(0) = ChrW(&HFEFF) Then strInhalt = strInhalt.Substring(1)
        Catch ex As DecoderFallbackException
            Try
                strInhalt = Encoding.GetEncoding(1252).GetString(arrBytes)
            Catch ex2 As Exception
                strInhalt = Encoding.GetEncoding(28591).GetString(arrBytes)
            End Try
        End Try
        Return strInhalt.Split(New String() {vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
    End Function

End Class
