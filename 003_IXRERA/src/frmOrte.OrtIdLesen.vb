Partial Public Class frmOrte

    ''' <summary>Id of the place (dPost) with this name and postcode, 0 when there is none.</summary>
    Private Function OrtIdLesen(ByVal strOrt As String, ByVal strPLZ As String) As Integer
        Dim objWert As Object = LesenWert("SELECT Id from dPost where Ort = @Ort AND PLZ = @PLZ", "@Ort", strOrt.Trim, "@PLZ", strPLZ.Trim)
        If objWert Is Nothing Then Return 0
        Return CInt(objWert)
    End Function

End Class
