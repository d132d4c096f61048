' Stand-in for the Sage 50 accounting program (a host program, not rebuilt here): the store of
' the stand-in classes OMandant, OKonto, OSteuer, OBeleg, OAdres and OPkSet. Each client
' (Mandant) is a folder below the folder that the environment variable IXRERA_SAGE50 names
' (default: <home>/IXRERA/Sage50). A client folder holds text files, one record per line as
' Name=Wert fields separated by tabs:
'   Konten.txt   KontoNr=...  (accounts; Bezeichnung optional)
'   Steuern.txt  SteuerID=... (tax codes)
'   Adressen.txt the addresses (OAdres fields)
'   PK.txt       the personal accounts (OPkSet fields)
'   Buchungen.txt the posted voucher lines (BelegNr, Datum, IstHaben, KtoID, KstID, Text,
'                Betrag, BetragFW, Steuerbetrag, SteuerID)
Imports System.Globalization
Imports System.IO
Imports System.Reflection

Namespace Global.SesamFibuSDK
    Friend NotInheritable Class SageAblage

        ''' <summary>The folder holding the client folders.</summary>
        Friend Shared Function Wurzel() As String
            Dim strPfad As String = Environment.GetEnvironmentVariable("IXRERA_SAGE50")
            If String.IsNullOrEmpty(strPfad) Then
                strPfad = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "IXRERA", "Sage50")
            End If
            Return strPfad
        End Function

        ''' <summary>
        ''' The client folder for a client path: a folder below the root keeps its place; any
        ''' other path (e.g. a Windows path) names the client by its last part; an empty path
        ''' takes the first client folder. Nothing when there is no such folder.
        ''' </summary>
        Friend Shared Function MandantOrdner(ByVal strPfad As String) As String
            Dim strWurzel As String = Wurzel()
            If Not Directory.Exists(strWurzel) Then Return Nothing
            strPfad = If(strPfad, "").Trim
            If strPfad.Length = 0 Then
                Dim arrOrdner() As String = Directory.GetDirectories(strWurzel)
                If arrOrdner.Length = 0 Then Return Nothing
                Array.Sort(arrOrdner, StringComparer.OrdinalIgnoreCase)
                Return arrOrdner(0)
            End If
            If Directory.Exists(strPfad) AndAlso Path.GetFullPath(strPfad).StartsWith(Path.GetFullPath(strWurzel)) Then Return Path.GetFullPath(strPfad)
            Dim strName As String = strPfad.TrimEnd("\"c, "/"c)
            strName = strName.Substring(Math.Max(strName.LastIndexOf("\"c), strName.LastIndexOf("/"c)) + 1)
            If strName.Length = 0 Then Return Nothing
            Dim strOrdner As String = Path.Combine(strWurzel, strName)
            If Directory.Exists(strOrdner) Then Return strOrdner
            Return Nothing
        End Function

        Friend Shared Function Lesen(ByVal strOrdner As String, ByVal strDatei As String) As List(Of Dictionary(Of String, String))
            Dim lstSaetze As New List(Of Dictionary(Of String, String))
            Dim strDateiPfad As String = Path.Combine(strOrdner, strDatei)
            If Not File.Exists(strDateiPfad) Then Return lstSaetze
            For Each strZeile As String In File.ReadAllLines(strDateiPfad, System.Text.Encoding.UTF8)
                If strZeile.Trim.Length = 0 Then Continue For
                Dim dicSatz As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                For Each strFeld As String In strZeile.Split(ControlChars.Tab)
                    Dim intGleich As Integer = strFeld.IndexOf("="c)
                    If intGleich > 0 Then dicSatz(strFeld.Substring(0, intGleich).Trim) = Demaskieren(strFeld.Substring(intGleich + 1))
                Next
                lstSaetze.Add(dicSatz)
            Next
            Return lstSaetze
        End Function

        Friend Shared Sub Schreiben(ByVal strOrdner As String, ByVal strDatei As String, ByVal lstSaetze As List(Of Dictionary(Of String, String)))
            Dim lstZeilen As New List(Of String)
            For Each dicSatz In lstSaetze
                lstZeilen.Add(Zeile(dicSatz))
            Next
            File.WriteAllLines(Path.Combine(strOrdner, strDatei), lstZeilen, New System.Text.UTF8Encoding(False))
        End Sub

        Friend Shared Sub Anhaengen(ByVal strOrdner As String, ByVal strDatei As String, ByVal lstSaetze As IEnumerable(Of Dictionary(Of String, String)))
            Dim lstZeilen As New List(Of String)
            For Each dicSatz In lstSaetze
                lstZeilen.Add(Zeile(dicSatz))
            Next
            File.AppendAllLines(Path.Combine(strOrdner, strDatei), lstZeilen, New System.Text.UTF8Encoding(False))
        End Sub

        ''' <summary>Index of the first record whose field has this value (compared as text), or -1.</summary>
        Friend Shared Function Suchen(ByVal lstSaetze As List(Of Dictionary(Of String, String)), ByVal strFeld As String, ByVal strWert As String) As Integer
            For i As Integer = 0 To lstSaetze.Count - 1
                If lstSaetze(i).ContainsKey(strFeld) AndAlso String.Equals(lstSaetze(i)(strFeld).Trim, If(strWert, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        ''' <summary>The public read-write properties of the object as a record.</summary>
        Friend Shared Function AusObjekt(ByVal obj As Object) As Dictionary(Of String, String)
            Dim dicSatz As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each prop As PropertyInfo In obj.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If prop.CanRead AndAlso prop.CanWrite AndAlso prop.GetIndexParameters.Length = 0 Then
                    dicSatz(prop.Name) = AlsText(prop.GetValue(obj, Nothing))
                End If
            Next
            Return dicSatz
        End Function

        ''' <summary>Sets the object's public read-write properties from the record.</summary>
        Friend Shared Sub InObjekt(ByVal dicSatz As Dictionary(Of String, String), ByVal obj As Object)
            For Each prop As PropertyInfo In obj.GetType.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                If prop.CanRead AndAlso prop.CanWrite AndAlso prop.GetIndexParameters.Length = 0 AndAlso dicSatz.ContainsKey(prop.Name) Then
                    prop.SetValue(obj, Wert(dicSatz(prop.Name), prop.PropertyType), Nothing)
                End If
            Next
        End Sub

        Friend Shared Function AlsText(ByVal objWert As Object) As String
            If objWert Is Nothing Then Return ""
            If TypeOf objWert Is Date Then Return CDate(objWert).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ToString(objWert, CultureInfo.InvariantCulture)
        End Function

        Friend Shared Function Wert(ByVal strText As String, ByVal typ As Type) As Object
            If typ Is GetType(String) Then Return strText
            If strText.Length = 0 Then Return If(typ.IsValueType, Activator.CreateInstance(typ), Nothing)
            If typ Is GetType(Date) Then Return Date.ParseExact(strText, "yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ChangeType(strText, typ, CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Zeile(ByVal dicSatz As Dictionary(Of String, String)) As String
            Dim lstFelder As New List(Of String)
            For Each kvp In dicSatz
                lstFelder.Add(kvp.Key & "=" & Maskieren(kvp.Value))
            Next
            Return String.Join(ControlChars.Tab, lstFelder)
        End Function

        ' Backslash, tab and line breaks inside a value are written as \\, \t, \n and \r.
        Private Shared Function Maskieren(ByVal strWert As String) As String
            Return If(strWert, "").Replace("\", "\\").Replace(ControlChars.Tab, "\t").Replace(ControlChars.Lf, "\n").Replace(ControlChars.Cr, "\r")
        End Function

        Private Shared Function Demaskieren(ByVal strWert As String) As String
            Dim sb As New System.Text.StringBuilder
            Dim i As Integer = 0
            While i < strWert.Length
                If strWert(i) = "\"c AndAlso i + 1 < strWert.Length Then
                    Select Case strWert(i + 1)
                        Case "t"c : sb.Append(ControlChars.Tab)
                        Case "n"c : sb.Append(ControlChars.Lf)
                        Case "r"c : sb.Append(ControlChars.Cr)
                        Case Else : sb.Append(strWert(i + 1))
                    End Select
                    i += 2
                Else
                    sb.Append(strWert(i))
                    i += 1
                End If
            End While
            Return sb.ToString
        End Function

    End Class
End Namespace
