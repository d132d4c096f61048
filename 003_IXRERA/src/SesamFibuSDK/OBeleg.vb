' Stand-in for the Sage 50 voucher object (Sage 50 is a host program and is not rebuilt): collects
' the booking lines of one voucher and, on Einfügen, appends them with the voucher number to the
' client's Buchungen.txt (see SageAblage.vb), where they can be read back.
Option Strict Off
Option Explicit On

Namespace Global.SesamFibuSDK
    Public Class OBeleg
        Private ReadOnly _mandant As OMandant
        Private ReadOnly _lstZeilen As New List(Of Dictionary(Of String, String))
        Private _intBelegNr As Integer = 0

        Friend Sub New(ByVal mandant As OMandant)
            _mandant = mandant
        End Sub

        Public Sub SetBelegNr(ByVal BelegNr As Integer)
            _intBelegNr = BelegNr
        End Sub

        Public Function Buchen(ByVal Datum As Date, ByVal IstHaben As Boolean, ByVal KtoID As String, ByVal Text As String, ByVal Betrag As Decimal) As Short
            Return Zeile(Datum, IstHaben, KtoID, "", Text, Betrag, 0, 0, Nothing)
        End Function

        Public Function Buchen2(ByVal Datum As Date, ByVal IstHaben As Boolean, ByVal KtoID As String, ByVal KstID As String, ByVal Text As String, ByVal Betrag As Decimal, ByVal BetragFW As Decimal) As Short
            Return Zeile(Datum, IstHaben, KtoID, KstID, Text, Betrag, BetragFW, 0, Nothing)
        End Function

        Public Function BuchenSt(ByVal Datum As Date, ByVal IstHaben As Boolean, ByVal KtoID As String, ByVal KstID As String, ByVal Text As String, ByVal Betrag As Decimal, ByVal BetragFW As Decimal, ByVal Steuerbetrag As Decimal, ByVal Steuer As Object) As Short
            Dim steuerCode As OSteuer = TryCast(Steuer, OSteuer)
            If steuerCode Is Nothing OrElse steuerCode.SteuerID.Length = 0 Then Return 2
            Return Zeile(Datum, IstHaben, KtoID, KstID, Text, Betrag, BetragFW, Steuerbetrag, steuerCode.SteuerID)
        End Function

        ''' <summary>
        ''' Posts the collected lines under the voucher number (the next free one if none was set).
        ''' Returns 0, or 3 when the voucher has no lines.
        ''' </summary>
        Public Function Einfügen(ByVal Mandant As Object) As Short
            If _lstZeilen.Count = 0 Then Return 3
            If _intBelegNr <= 0 Then _intBelegNr = _mandant.FreieBelegNr(0)
            For Each dicZeile In _lstZeilen
                dicZeile("BelegNr") = CStr(_intBelegNr)
            Next
            SageAblage.Anhaengen(_mandant.Ordner, "Buchungen.txt", _lstZeilen)
            _lstZeilen.Clear()
            Return 0
        End Function

        ' One booking line; 1 when the client has no such account.
        Private Function Zeile(ByVal Datum As Date, ByVal IstHaben As Boolean, ByVal KtoID As String, ByVal KstID As String, ByVal Text As String,
                               ByVal Betrag As Decimal, ByVal BetragFW As Decimal, ByVal Steuerbetrag As Decimal, ByVal SteuerID As String) As Short
            If SageAblage.Suchen(SageAblage.Lesen(_mandant.Ordner, "Konten.txt"), "KontoNr", KtoID) < 0 Then Return 1
            Dim dicZeile As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            dicZeile("BelegNr") = ""
            dicZeile("Datum") = SageAblage.AlsText(Datum)
            dicZeile("IstHaben") = SageAblage.AlsText(IstHaben)
            dicZeile("KtoID") = If(KtoID, "").Trim
            dicZeile("KstID") = If(KstID, "").Trim
            dicZeile("Text") = If(Text, "")
            ' Amounts travel as COM CURRENCY, so four decimals are kept.
            dicZeile("Betrag") = SageAblage.AlsText(Math.Round(Betrag, 4))
            dicZeile("BetragFW") = SageAblage.AlsText(Math.Round(BetragFW, 4))
            dicZeile("Steuerbetrag") = SageAblage.AlsText(Math.Round(Steuerbetrag, 4))
            dicZeile("SteuerID") = If(SteuerID, "")
            _lstZeilen.Add(dicZeile)
            Return 0
        End Function

    End Class
End Namespace
