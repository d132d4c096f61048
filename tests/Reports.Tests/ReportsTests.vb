Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ExpertPdf.MergePdf
Imports PigDocument = UglyToad.PdfPig.PdfDocument

Public Class ReportsTests
    Implements IDisposable

    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "reports-tests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    Private Function LoadedReport() As ReportDocument
        Dim rptFile = Path.Combine(mDir, "adr2.rpt")
        File.WriteAllBytes(rptFile, New Byte() {})
        Dim rpt As New ReportDocument
        rpt.Load(rptFile)
        Dim ds As New DataSet
        Dim t = ds.Tables.Add("AddressPrintRpt")
        t.Columns.Add("Name") : t.Columns.Add("Ort")
        For i = 1 To 80
            t.Rows.Add("Muster" & i, "Bern" & i)
        Next
        rpt.SetDataSource(ds)
        rpt.SetParameterValue("Zeile1", "Adressliste")
        rpt.SetParameterValue("NoRecords", 3)
        Dim subDs As New DataSet
        subDs.Tables.Add("Fakturen").Columns.Add("FakturenNummer")
        subDs.Tables(0).Rows.Add("F-4711")
        rpt.OpenSubreport("fak_subR").SetDataSource(subDs)
        Return rpt
    End Function

    Private Shared Function PdfText(file As String) As String
        Using doc = PigDocument.Open(file)
            Return String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
        End Using
    End Function

    <Fact>
    Public Sub LoadOfMissingFileOrFolderThrows()
        Dim rpt As New ReportDocument
        Assert.Throws(Of LoadSaveReportException)(Sub() rpt.Load(Path.Combine(mDir, "fehlt.rpt")))
        Assert.Throws(Of LoadSaveReportException)(Sub() rpt.Load(mDir))
    End Sub

    <Fact>
    Public Sub ExportedPdfHoldsParametersRowsAndSubreportOnSeveralPages()
        Dim pdf = Path.Combine(mDir, "out.pdf")
        LoadedReport().ExportToDisk(ExportFormatType.PortableDocFormat, pdf)
        Dim text = PdfText(pdf)
        Assert.Contains("Zeile1: Adressliste", text)
        Assert.Contains("NoRecords: 3", text)
        Assert.Contains("Name: Muster1 | Ort: Bern1", text)
        Assert.Contains("Name: Muster80 | Ort: Bern80", text)
        Assert.Contains("FakturenNummer: F-4711", text)
        Using doc = PigDocument.Open(pdf)
            Assert.True(doc.NumberOfPages > 1)
        End Using
    End Sub

    <Fact>
    Public Sub PrintWithoutPrinterWritesPdfIntoPrintFolder()
        Environment.SetEnvironmentVariable("IXRERA_PRINT_DIR", Path.Combine(mDir, "druck"))
        Try
            LoadedReport().PrintToPrinter(1, False, 0, 0)
        Finally
            Environment.SetEnvironmentVariable("IXRERA_PRINT_DIR", Nothing)
        End Try
        Dim printed = Directory.GetFiles(Path.Combine(mDir, "druck"), "adr2_*.pdf").Single()
        Assert.Contains("Name: Muster80 | Ort: Bern80", PdfText(printed))
    End Sub

    <Fact>
    Public Sub MergeAppendsAllPagesInOrder()
        Dim a = Path.Combine(mDir, "a.pdf"), b = Path.Combine(mDir, "b.pdf"), merged = Path.Combine(mDir, "m.pdf")
        WritePages(a, 300, 2)
        WritePages(b, 400, 1)
        Dim merge As New PDFMerge(New PdfDocumentOptions With {.PdfCompressionLevel = PDFCompressionLevel.Best})
        merge.AppendPDFFile(b)
        merge.AppendPDFFile(a)
        merge.SaveMergedPDFToFile(merged)
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(merged, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Assert.Equal({400.0, 300.0, 300.0}, doc.Pages.Cast(Of PdfSharp.Pdf.PdfPage).Select(Function(p) Math.Round(p.Width.Point)).ToArray())
        End Using
    End Sub

    Private Shared Sub WritePages(file As String, width As Double, count As Integer)
        Using doc As New PdfSharp.Pdf.PdfDocument()
            For i = 1 To count
                doc.AddPage().Width = PdfSharp.Drawing.XUnit.FromPoint(width)
            Next
            doc.Save(file)
        End Using
    End Sub
End Class
