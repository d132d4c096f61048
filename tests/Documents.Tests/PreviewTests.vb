Imports System.IO
Imports GemBox.Document

' frmAdressen's document preview: page count and one page as PNG.
Public Class PreviewTests

    <Fact>
    Public Sub Preview_CountsPagesAndRendersTheChosenPageWithText()
        Dim path = MakeDocx("Seite eins", Nothing, "Seite zwei")
        Try
            ComponentInfo.SetLicense("FREE-LIMITED-KEY")
            Dim document = DocumentModel.Load(path, LoadOptions.DocxDefault)
            Assert.Equal(2, document.GetPaginator.Pages.Count)
            Dim imageStream As New MemoryStream
            document.Save(imageStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 1})
            Using img = New Bitmap(Image.FromStream(imageStream))
                Dim dark = 0
                For y = 0 To img.Height - 1 Step 2
                    For x = 0 To img.Width - 1 Step 2
                        If img.GetPixel(x, y).GetBrightness < 0.5 Then dark += 1
                    Next
                Next
                Assert.True(dark > 10, "page 2 shows no text")
            End Using
            Assert.Throws(Of ArgumentOutOfRangeException)(Sub() document.Save(New MemoryStream, New ImageSaveOptions(ImageSaveFormat.Png) With {.PageNumber = 2}))
        Finally
            File.Delete(path)
        End Try
    End Sub

End Class
