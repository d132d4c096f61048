Partial Public Class frmFakturenBearbeiten

    'Variante ohne Total der nicht MWST-pflichtigen Beträge
    Private Function BillingCalculations(ByVal ds As DataSet, ByVal strfilter As String, ByRef dblTotal As Double) As Boolean
        Dim dblTotalX As Double = 0
        Return BillingCalculations(ds, strfilter, dblTotal, dblTotalX)
    End Function

    'Linie unter ein Total ohne MWST-Satz: ab der Spalte nach dem Text (Code bzw. Betrag)
    Public Sub InsertUnterstreichen(strText As String)
        InsertUnterstreichen(strText, 1)
    End Sub

End Class
