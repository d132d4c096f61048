Imports System.IO
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

''' <summary>Small .docx files written with the Open XML SDK for the tests.</summary>
Friend Module TestDocs
    ''' <summary>Writes a .docx whose paragraphs are the given texts; Nothing stands for a page break.</summary>
    Function MakeDocx(ParamArray paragraphs As String()) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "h6test_" & Guid.NewGuid.ToString("N") & ".docx")
        Using doc = WordprocessingDocument.Create(path, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
            Dim body As New W.Body
            For Each p In paragraphs
                If p Is Nothing Then
                    body.AppendChild(New W.Paragraph(New W.Run(New W.Break With {.Type = W.BreakValues.Page})))
                Else
                    body.AppendChild(New W.Paragraph(New W.Run(New W.Text(p))))
                End If
            Next
            doc.AddMainDocumentPart().Document = New W.Document(body)
            doc.PackageProperties.Title = "Testtitel"
        End Using
        Return path
    End Function
End Module
