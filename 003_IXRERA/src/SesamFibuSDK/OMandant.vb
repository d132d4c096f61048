' Stand-in for the Sage 50 client object (COM ProgId FibuNT.Mandant); Sage 50 itself is a host
' program and is not rebuilt. Login opens a client folder of the store (see SageAblage.vb) and
' the Neu* factories hand out the stand-in objects working on that folder.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Namespace Global.SesamFibuSDK
    <ProgId("FibuNT.Mandant")>
    Public Class OMandant
        Private _strOrdner As String

        ''' <summary>The folder of the opened client ("" before a successful Login).</summary>
        Public ReadOnly Property Pfad As String
            Get
                Return If(_strOrdner, "")
            End Get
        End Property

        Friend ReadOnly Property Ordner As String
            Get
                If _strOrdner Is Nothing Then Throw New InvalidOperationException("Sage 50 Mandant ist nicht geöffnet (Login).")
                Return _strOrdner
            End Get
        End Property

        ''' <summary>
        ''' Opens the client that Pfad names (an empty path opens the first client). Returns 0 on
        ''' success, 1 when there is no such client folder. The password is not checked.
        ''' </summary>
        Public Function Login(ByVal Typ As Short, ByVal Pfad As Object, ByVal Passwort As Object) As Short
            Dim strOrdner As String = SageAblage.MandantOrdner(If(Pfad Is Nothing, "", CStr(Pfad)))
            If strOrdner Is Nothing Then Return 1
            _strOrdner = strOrdner
            Return 0
        End Function

        Public Function Login(ByVal Typ As Short, ByVal Pfad As Object) As Short
            Return Login(Typ, Pfad, "")
        End Function

        Public Function NeuBeleg() As Object
            Return New OBeleg(Me)
        End Function

        Public Function NeuKonto() As Object
            Return New OKonto(Me)
        End Function

        Public Function NeuSteuer() As Object
            Return New OSteuer(Me)
        End Function

        Public Function NeuPK() As Object
            Return New OPkSet(Me)
        End Function

        Public Function NeuAdresse() As Object
            Return New OAdres(Me)
        End Function

        ''' <summary>The voucher number itself when no posted voucher uses it yet, else the next free one.</summary>
        Public Function FreieBelegNr(ByVal BelegNr As Integer) As Integer
            Dim lstBelegNr As New List(Of Integer)
            For Each dicSatz In SageAblage.Lesen(Ordner, "Buchungen.txt")
                If dicSatz.ContainsKey("BelegNr") AndAlso IsNumeric(dicSatz("BelegNr")) Then lstBelegNr.Add(CInt(dicSatz("BelegNr")))
            Next
            If BelegNr > 0 AndAlso Not lstBelegNr.Contains(BelegNr) Then Return BelegNr
            Return If(lstBelegNr.Count = 0, 1, lstBelegNr.Max + 1)
        End Function

        ''' <summary>Number of personal accounts (PK) of the client.</summary>
        Public Function AnzPK() As Integer
            Return SageAblage.Lesen(Ordner, "PK.txt").Count
        End Function

    End Class
End Namespace
