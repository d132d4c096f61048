' Stand-in for the Sage 50 personal account (PK) object (Sage 50 is a host program and is not
' rebuilt): the personal accounts are the records of the client's PK.txt (see SageAblage.vb),
' keyed by PkNr.
Option Strict Off
Option Explicit On

Namespace Global.SesamFibuSDK
    Public Class OPkSet

        Private ReadOnly _mandant As OMandant
        Private _intPosition As Integer = -1

        Friend Sub New(ByVal mandant As OMandant)
            _mandant = mandant
        End Sub

        Public Property PkNr As Integer
        Public Property PkIndex As String = ""
        Public Property AdressID As String = ""
        Public Property KontoNr As String = ""
        Public Property GKontoNr As String = ""
        Public Property IstKredi As Boolean
        Public Property Bezeichnung As String = ""
        Public Property Code As String = ""
        Public Property KundenNr As String = ""
        Public Property KontaktPerson As String = ""
        Public Property KontaktTelefon As String = ""
        Public Property BankId As String = ""
        Public Property BankKto As String = ""
        Public Property BankNr As String = ""
        Public Property EgIdent As String = ""
        Public Property Zahlungsart As Integer
        Public Property Zahlungsbedingung As String = ""
        Public Property Mahnlock As Integer
        Public Property DruckInfo As Integer
        Public Property BereinigtPer As Date
        Public Property Budget As Double
        Public Property Kreditlimite As Double
        Public Property Umsatz As Double
        Public Property Umsatz1 As Double
        Public Property Umsatz2 As Double
        Public Property Vortrag As Double
        Public Property VortragFW As Double

        ''' <summary>0 when the PK exists (its fields are then loaded), 1 when not.</summary>
        Public Function Lesen(ByVal PkNr As Integer) As Short
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "PK.txt")
            Dim intPos As Integer = SageAblage.Suchen(lstSaetze, "PkNr", CStr(PkNr))
            If intPos < 0 Then Return 1
            _intPosition = intPos
            SageAblage.InObjekt(lstSaetze(intPos), Me)
            Return 0
        End Function

        ''' <summary>
        ''' The PK list is not shown: the PK given is taken as chosen when the client has it (0, its
        ''' fields are then loaded), otherwise nothing is chosen (1).
        ''' </summary>
        Public Function Browser(ByVal PkNr As Integer) As Short
            Return Lesen(PkNr)
        End Function

        ''' <summary>Reads in stored order: 0 the first PK, 3 the next one. 1 when there is none.</summary>
        Public Function LesenRel(ByVal Modus As Integer) As Short
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "PK.txt")
            Dim intPos As Integer
            Select Case Modus
                Case 0 : intPos = 0
                Case 3 : intPos = _intPosition + 1
                Case Else : Return 1
            End Select
            If intPos < 0 OrElse intPos >= lstSaetze.Count Then Return 1
            _intPosition = intPos
            SageAblage.InObjekt(lstSaetze(intPos), Me)
            Return 0
        End Function

        ''' <summary>Binds the PK to a stored address; 1 when the client has no such address.</summary>
        Public Function SetAdressID(ByVal AdressID As String) As Short
            If SageAblage.Suchen(SageAblage.Lesen(_mandant.Ordner, "Adressen.txt"), "ID", AdressID) < 0 Then Return 1
            Me.AdressID = AdressID.Trim
            Return 0
        End Function

        ''' <summary>Sets the collective account; 1 when the client has no such account.</summary>
        Public Function SetKontoNr(ByVal KontoNr As String) As Short
            If SageAblage.Suchen(SageAblage.Lesen(_mandant.Ordner, "Konten.txt"), "KontoNr", KontoNr) < 0 Then Return 1
            Me.KontoNr = KontoNr.Trim
            Return 0
        End Function

        ''' <summary>Saves the fields over the stored PK with this PkNr; 1 when there is none.</summary>
        Public Function Schreiben() As Short
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "PK.txt")
            Dim intPos As Integer = SageAblage.Suchen(lstSaetze, "PkNr", CStr(PkNr))
            If intPos < 0 Then Return 1
            lstSaetze(intPos) = SageAblage.AusObjekt(Me)
            SageAblage.Schreiben(_mandant.Ordner, "PK.txt", lstSaetze)
            Return 0
        End Function

        ''' <summary>Stores the PK as a new one; 1 when the PkNr is not positive or already used.</summary>
        Public Function Einfügen() As Short
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "PK.txt")
            If PkNr <= 0 OrElse SageAblage.Suchen(lstSaetze, "PkNr", CStr(PkNr)) >= 0 Then Return 1
            lstSaetze.Add(SageAblage.AusObjekt(Me))
            SageAblage.Schreiben(_mandant.Ordner, "PK.txt", lstSaetze)
            Return 0
        End Function

    End Class
End Namespace
