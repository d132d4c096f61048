' Stand-in for the Sage 50 tax code object (Sage 50 is a host program and is not rebuilt): reads
' the tax codes of the client's Steuern.txt (see SageAblage.vb).
Option Strict Off
Option Explicit On

Namespace Global.SesamFibuSDK
    Public Class OSteuer
        Implements Steuer

        Private ReadOnly _mandant As OMandant

        Friend Sub New(ByVal mandant As OMandant)
            _mandant = mandant
        End Sub

        ''' <summary>The tax code last read successfully.</summary>
        Friend Property SteuerID As String = ""

        ''' <summary>0 when the client has the tax code, 1 when not.</summary>
        Public Function Lesen(ByVal SteuerID As String) As Short Implements Steuer.Lesen
            If SageAblage.Suchen(SageAblage.Lesen(_mandant.Ordner, "Steuern.txt"), "SteuerID", SteuerID) < 0 Then Return 1
            Me.SteuerID = SteuerID.Trim
            Return 0
        End Function

    End Class
End Namespace
