' frmAusStaDok (Auswertungen > Dokumente) reads each .docx through CreateObject("Word.Application").
Public Class WordSearchTests

    <Fact>
    Public Sub DocumentSearch_FindsWordInDocxAsTheSearchWalksIt()
        Dim path = MakeDocx("Sehr geehrte Damen und Herren", "Die Rechnung 4711 ist fällig.")
        Try
            Dim objWordNEU As Object = CreateObject("Word.Application")
            Dim objWord As Object = objWordNEU.Documents().Open(path)
            Dim strFileContent As String = objWord.Range.Text
            objWord.Close()
            Assert.True(InStr(strFileContent.ToUpper, "RECHNUNG 4711") > 0)
            Assert.Equal(0, InStr(strFileContent.ToUpper, "MAHNUNG"))
        Finally
            IO.File.Delete(path)
        End Try
    End Sub

End Class
