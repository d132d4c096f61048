' Licence stand-in: the maker's licence key computation is not to be had, and no key may be
' made here. fncFirmaSchluesselNeu therefore derives no key: it answers a new random value on every
' call, so no licence key entered or stored, blank ones included, ever matches (frmLogin,
' frmFirmaBearbeitenName).
Partial Module ModuleTools

    Public Function fncFirmaSchluesselNeu(ByVal strFirma As String, ByVal bolFristen As Boolean, ByVal intAnzGRNA As Integer, ByVal intAnzGRJU As Integer,
                                          ByVal bolSpezial As Boolean, ByVal strAnzMit As String, ByVal intPlaetzeNA As Integer, ByVal intPlaetzeJU As Integer,
                                          ByVal bolBnA As Boolean, ByVal bolVST As Boolean, ByVal bolPendenzen As Boolean, ByVal bolTaxware As Boolean,
                                          ByVal strVersion As String) As String
        Return Guid.NewGuid().ToString()
    End Function

End Module
