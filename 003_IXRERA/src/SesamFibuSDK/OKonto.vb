' Stand-in for the Sage 50 account object (Sage 50 is a host program and is not rebuilt): reads
' the accounts of the client's Konten.txt (see SageAblage.vb).
Option Strict Off
Option Explicit On

Namespace Global.SesamFibuSDK
    Public Class OKonto
        Implements Konto

        Private ReadOnly _mandant As OMandant

        Friend Sub New(ByVal mandant As OMandant)
            _mandant = mandant
        End Sub

        Public Property KontoNr As String = "" Implements Konto.KontoNr

        ''' <summary>0 when the client has the account (KontoNr is then set), 1 when not.</summary>
        Public Function Lesen(ByVal KontoNr As String) As Short Implements Konto.Lesen
            If SageAblage.Suchen(SageAblage.Lesen(_mandant.Ordner, "Konten.txt"), "KontoNr", KontoNr) < 0 Then Return 1
            Me.KontoNr = KontoNr.Trim
            Return 0
        End Function

        ''' <summary>
        ''' The account list is not shown: the account given is taken as chosen when the client
        ''' has it (0), otherwise nothing is chosen (1).
        ''' </summary>
        Public Function Browser(ByVal KontoNr As String) As Short Implements Konto.Browser
            Return Lesen(KontoNr)
        End Function

    End Class
End Namespace
