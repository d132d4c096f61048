' Stand-in for the PDF merge library's ExpertPdf.MergePdf namespace (not to be had here). Only the
' members that ModuleTools.AnhangRapporte.vb calls. The merge itself is done by PDFsharp: every page of each
' appended file is imported in append order and the result is written to the given file.
' LicenseKey is accepted and checks nothing.
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Namespace ExpertPdf.MergePdf

    Public Enum PDFCompressionLevel
        Best
    End Enum

    Public Enum PDFPageOrientation
        Portrait
    End Enum

    Public Enum PdfPageSize
        A4
    End Enum

    Public Class PdfDocumentOptions
        Public Property PdfCompressionLevel As PDFCompressionLevel
        Public Property PdfPageSize As PdfPageSize
        Public Property PdfPageOrientation As PDFPageOrientation
    End Class

    Public Class DocumentInfo
        Public Property AuthorName As String
        Public Property CreatedDate As Date
    End Class

    Public Class PDFMerge
        Private ReadOnly mOptions As PdfDocumentOptions
        Private ReadOnly mFiles As New List(Of String)

        Public Sub New(options As PdfDocumentOptions)
            mOptions = options
        End Sub

        Public ReadOnly Property DocumentInfo As New DocumentInfo
        Public Property LicenseKey As String

        Public Sub AppendPDFFile(fileName As String)
            mFiles.Add(fileName)
        End Sub

        Public Sub SaveMergedPDFToFile(fileName As String)
            Using merged As New PdfDocument()
                If mOptions IsNot Nothing AndAlso mOptions.PdfCompressionLevel = PDFCompressionLevel.Best Then
                    merged.Options.CompressContentStreams = True
                    merged.Options.FlateEncodeMode = PdfFlateEncodeMode.BestCompression
                End If
                If DocumentInfo.AuthorName IsNot Nothing Then merged.Info.Author = DocumentInfo.AuthorName
                If DocumentInfo.CreatedDate <> Date.MinValue Then merged.Info.CreationDate = DocumentInfo.CreatedDate
                For Each f In mFiles
                    Using source = PdfReader.Open(f, PdfDocumentOpenMode.Import)
                        For Each page As PdfPage In source.Pages
                            merged.AddPage(page)
                        Next
                    End Using
                Next
                merged.Save(fileName)
            End Using
        End Sub
    End Class

End Namespace
