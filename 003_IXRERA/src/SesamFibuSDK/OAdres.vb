' Stand-in for the Sage 50 address object (Sage 50 is a host program and is not rebuilt): the
' addresses are the records of the client's Adressen.txt (see SageAblage.vb), keyed by ID.
Option Strict Off
Option Explicit On

Namespace Global.SesamFibuSDK
    Public Class OAdres
        Implements Adresse

        Private ReadOnly _mandant As OMandant

        Friend Sub New(ByVal mandant As OMandant)
            _mandant = mandant
        End Sub

        Public Property ID As String = "" Implements Adresse.ID
        Public Property Code As String = "" Implements Adresse.Code
        Public Property Anrede As String = "" Implements Adresse.Anrede
        Public Property Briefanrede As String = "" Implements Adresse.Briefanrede
        Public Property Firma As String = "" Implements Adresse.Firma
        Public Property SortID As String = "" Implements Adresse.SortID
        Public Property Strasse As String = "" Implements Adresse.Strasse
        Public Property Land As String = "" Implements Adresse.Land
        Public Property PLZ As String = "" Implements Adresse.PLZ
        Public Property Ort As String = "" Implements Adresse.Ort
        Public Property Sprache As String = "" Implements Adresse.Sprache
        Public Property Telefon1 As String = "" Implements Adresse.Telefon1
        Public Property Telefon2 As String = "" Implements Adresse.Telefon2
        Public Property Telefon3 As String = "" Implements Adresse.Telefon3
        Public Property Telefon4 As String = "" Implements Adresse.Telefon4
        Public Property Zusatz1 As String = "" Implements Adresse.Zusatz1
        Public Property Zusatz2 As String = "" Implements Adresse.Zusatz2
        Public Property EMail As String = "" Implements Adresse.EMail
        Public Property Homepage As String = "" Implements Adresse.Homepage

        ''' <summary>0 when the address exists (its fields are then loaded), 1 when not.</summary>
        Public Function Lesen(ByVal AdressID As String) As Short Implements Adresse.Lesen
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "Adressen.txt")
            Dim intPos As Integer = SageAblage.Suchen(lstSaetze, "ID", AdressID)
            If intPos < 0 Then Return 1
            SageAblage.InObjekt(lstSaetze(intPos), Me)
            Return 0
        End Function

        ''' <summary>
        ''' The address list is not shown: the address given is taken as chosen when the client has
        ''' it (0), otherwise nothing is chosen (1).
        ''' </summary>
        Public Function Browser(ByVal AdressID As String) As Short
            Return Lesen(AdressID)
        End Function

        ''' <summary>Information on the address read: 0 is its ID ("" when none was read).</summary>
        Public Function Info(ByVal Index As Integer) As String
            If Index <> 0 Then Throw New NotSupportedException("Nur Info(0) (ID) ist in der Sage 50 Nachbildung vorhanden.")
            Return ID
        End Function

        ''' <summary>Saves the fields over the stored address with this ID; 1 when there is none.</summary>
        Public Function Schreiben() As Short Implements Adresse.Schreiben
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "Adressen.txt")
            Dim intPos As Integer = SageAblage.Suchen(lstSaetze, "ID", ID)
            If intPos < 0 Then Return 1
            lstSaetze(intPos) = SageAblage.AusObjekt(Me)
            SageAblage.Schreiben(_mandant.Ordner, "Adressen.txt", lstSaetze)
            Return 0
        End Function

        ''' <summary>Stores the address as a new one; 1 when the ID is empty or already used.</summary>
        Public Function Einfügen() As Short
            Dim lstSaetze = SageAblage.Lesen(_mandant.Ordner, "Adressen.txt")
            If ID.Trim.Length = 0 OrElse SageAblage.Suchen(lstSaetze, "ID", ID) >= 0 Then Return 1
            lstSaetze.Add(SageAblage.AusObjekt(Me))
            SageAblage.Schreiben(_mandant.Ordner, "Adressen.txt", lstSaetze)
            Return 0
        End Function

    End Class
End Namespace
