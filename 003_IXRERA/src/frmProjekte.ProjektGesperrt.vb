Partial Public Class frmProjekte

    ''' <summary>True when the stored project is locked (Gesperrt = "1").</summary>
    Private Function ProjektGesperrt(ByVal intProjekteId As Integer) As Boolean
        Dim objWert As Object = LesenWert("SELECT Gesperrt from mProjekte where ProjekteId = @ProjekteId", "@ProjekteId", intProjekteId)
        Return objWert IsNot Nothing AndAlso CStr(objWert).Trim = "1"
    End Function

End Class
