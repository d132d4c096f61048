' Stand-in for the FE_Symmetric cipher, which the program only ever uses to decrypt its licence
' data (the licensed number of employees). The licence check stays in force: this stand-in
' decrypts nothing and makes no key. DecryptData answers "0" (a licensed count of none) for every
' input and never throws. There is no EncryptData: nothing calls it.
Namespace FE_SymmetricNamespace

    Public Class FE_Symmetric

        Public Function DecryptData(ByVal key As String, ByVal data As String) As String
            Return "0"
        End Function

    End Class

End Namespace
