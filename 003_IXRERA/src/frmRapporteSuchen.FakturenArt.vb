Partial Public Class frmRapporteSuchen

    ''' <summary>Report kind (FakturenArt) of the report with this id, "" when there is none.</summary>
    Private Function RapportFakturenArt(ByVal intRapporteId As Integer) As String
        Dim objWert As Object = LesenWert("SELECT FakturenArt from mRapporte where RapporteId = @RapporteId", "@RapporteId", intRapporteId)
        If objWert Is Nothing Then Return ""
        Return CStr(objWert)
    End Function

End Class
