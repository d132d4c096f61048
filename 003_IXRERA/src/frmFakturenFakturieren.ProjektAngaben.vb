Partial Public Class frmFakturenFakturieren

    ''' <summary>
    ''' True when the project's group string (ProjekteGruppen) has every group chosen in
    ''' strGruppen (40 characters, dots for positions not chosen).
    ''' </summary>
    Private Function ProjektInGruppe(ByVal strProjekteCode As String, ByVal strGruppen As String) As Boolean
        Dim objWert As Object = LesenWert("SELECT ProjekteGruppen from mProjekte where FirmaId = @FirmaId AND ProjekteCode = @ProjekteCode", "@FirmaId", gFirma, "@ProjekteCode", strProjekteCode.Trim)
        If objWert Is Nothing Then objWert = "........................................"
        Return GruppeErfuellt(CStr(objWert), strGruppen)
    End Function

    ''' <summary>
    ''' The project's remarks for invoicing ("Fak": Bemerkungen5 and 6, "Bem. Fakturierung") or
    ''' for reporting (otherwise: Bemerkungen3 and 4), joined by " / ". Empty ones are left out.
    ''' </summary>
    Private Function LesenBemerkungenProjekt(ByVal intProjekteId As Integer, ByVal strArt As String) As String
        Dim strRtn As String = ""
        Dim myConnection As New SqlClient.SqlConnection
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.ConnectionString = myConnectionString
        myConnection.Open()
        Try
            myCommand.Connection = myConnection
            If strArt = "Fak" Then
                myCommand.CommandText = "SELECT Bemerkungen5, Bemerkungen6 from mProjekte where ProjekteId = @ProjekteId"
            Else
                myCommand.CommandText = "SELECT Bemerkungen3, Bemerkungen4 from mProjekte where ProjekteId = @ProjekteId"
            End If
            myCommand.Parameters.AddWithValue("@ProjekteId", intProjekteId)
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader()
            If myReader.Read() Then
                For i As Integer = 0 To 1
                    If Not myReader.IsDBNull(i) AndAlso myReader.GetString(i).Trim.Length > 0 Then
                        If strRtn.Length > 0 Then strRtn &= " / "
                        strRtn &= myReader.GetString(i).Trim
                    End If
                Next
            End If
            myReader.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        myConnection.Close()
        Return strRtn
    End Function

End Class
