' Part of the Crystal Reports stand-in (see Engine.vb): turns a ReportDocument's content into
' plain lines (report name, parameters, rows of each table, subreports), wraps them into pages and
' writes them as a PDF through PDFsharp or prints them through System.Drawing.Printing.
' PDFsharp needs a font resolver on Linux: DejaVu Sans is read from the folder that the
' environment variable IXRERA_FONT_DIR names (default /usr/share/fonts/truetype/dejavu, Debian
' package fonts-dejavu-core), else from the system's fonts folder.
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>
    ''' Renders a report document as plain lines instead of the report's designed layout. Paragraphs
    ''' lists the heading, the parameters, each table's rows and then each subreport. Paginate wraps
    ''' these lines using whatever width-measuring function it is given and splits them into pages.
    ''' WritePdf then draws the pages with PDFsharp, or Print sends them to the default printer
    ''' through System.Drawing.Printing.
    ''' </summary>
    Friend Class ReportLine
        Public Text As String
        Public Bold As Boolean
        Public Sub New(text As String, Optional bold As Boolean = False)
            Me.Text = text : Me.Bold = bold
        End Sub
    End Class

    Friend Module ReportText
        Private Const FontFamily As String = "DejaVu Sans"
        Private Const FontSize As Double = 9

        ''' <summary>The content, one entry per paragraph (not yet wrapped).</summary>
        Friend Function Paragraphs(doc As ReportDocument, Optional heading As String = "Bericht ") As List(Of ReportLine)
            Dim result As New List(Of ReportLine)
            If Not doc.IsLoaded Then Return result
            result.Add(New ReportLine(heading & doc.ReportName, True))
            For Each p In doc.Parameters
                result.Add(New ReportLine(p.Key & ": " & FormatValue(p.Value)))
            Next
            If doc.Data IsNot Nothing Then
                For Each table As DataTable In doc.Data.Tables
                    result.Add(New ReportLine(""))
                    result.Add(New ReportLine(TableHeading(table), True))
                    For Each row As DataRow In table.Rows
                        result.Add(New ReportLine(RowText(row)))
                    Next
                Next
            End If
            For Each s In doc.Subreports
                result.Add(New ReportLine(""))
                result.AddRange(Paragraphs(s, "Unterbericht "))
            Next
            Return result
        End Function

        Friend Function TableHeading(table As DataTable) As String
            Return "Tabelle " & table.TableName & " (" & table.Rows.Count & " Datensätze)"
        End Function

        ''' <summary>"Column: value" for each column that holds a value, separated by " | ".</summary>
        Friend Function RowText(row As DataRow) As String
            If row.RowState = DataRowState.Deleted Then Return ""
            Dim parts As New List(Of String)
            For Each col As DataColumn In row.Table.Columns
                Dim s = FormatValue(row(col))
                If s.Length > 0 Then parts.Add(col.ColumnName & ": " & s)
            Next
            Return String.Join(" | ", parts)
        End Function

        Friend Function FormatValue(v As Object) As String
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            If TypeOf v Is Date Then
                Dim d = CDate(v)
                Return If(d.TimeOfDay = TimeSpan.Zero, d.ToString("dd.MM.yyyy"), d.ToString("dd.MM.yyyy HH:mm"))
            End If
            If TypeOf v Is Byte() Then Return "(" & CType(v, Byte()).Length & " Bytes)"
            Return Convert.ToString(v).Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ").Trim()
        End Function

        ''' <summary>Wraps the paragraphs at word boundaries (long words are cut) and splits them into pages.</summary>
        Friend Function Paginate(paras As List(Of ReportLine), measure As Func(Of String, Boolean, Double), width As Double, linesPerPage As Integer) As List(Of List(Of ReportLine))
            Dim lines As New List(Of ReportLine)
            For Each p In paras
                Dim current = ""
                For Each word In p.Text.Split(" "c)
                    Dim candidate = If(current.Length = 0, word, current & " " & word)
                    If measure(candidate, p.Bold) <= width Then
                        current = candidate
                        Continue For
                    End If
                    If current.Length > 0 Then lines.Add(New ReportLine(current, p.Bold))
                    current = word
                    While current.Length > 1 AndAlso measure(current, p.Bold) > width
                        Dim n = current.Length - 1
                        While n > 1 AndAlso measure(current.Substring(0, n), p.Bold) > width
                            n -= 1
                        End While
                        lines.Add(New ReportLine(current.Substring(0, n), p.Bold))
                        current = current.Substring(n)
                    End While
                Next
                lines.Add(New ReportLine(current, p.Bold))
            Next
            Dim pages As New List(Of List(Of ReportLine))
            For i = 0 To lines.Count - 1 Step linesPerPage
                pages.Add(lines.GetRange(i, Math.Min(linesPerPage, lines.Count - i)))
            Next
            If pages.Count = 0 Then pages.Add(New List(Of ReportLine))
            Return pages
        End Function

        ''' <summary>
        ''' Every PDF is A4, set in 9-point DejaVu Sans with a page counter at the foot, whatever
        ''' the report file defines, unlike Crystal Reports, which renders the designed report.
        ''' </summary>
        Friend Sub WritePdf(doc As ReportDocument, fileName As String)
            EnsureFontResolver()
            Dim regular As New XFont(FontFamily, FontSize, XFontStyleEx.Regular)
            Dim bold As New XFont(FontFamily, FontSize, XFontStyleEx.Bold)
            Const margin As Double = 40, lineHeight As Double = 12
            Using pdf As New PdfDocument()
                pdf.Info.Title = If(doc.ReportName, "")
                Dim first = pdf.AddPage()
                first.Size = PdfSharp.PageSize.A4
                Dim width = first.Width.Point - 2 * margin
                Dim perPage = CInt(Math.Floor((first.Height.Point - 2 * margin - 2 * lineHeight) / lineHeight))
                Dim pages As List(Of List(Of ReportLine))
                Using measureGfx = XGraphics.CreateMeasureContext(New XSize(first.Width.Point, first.Height.Point), XGraphicsUnit.Point, XPageDirection.Downwards)
                    pages = Paginate(Paragraphs(doc), Function(t, b) measureGfx.MeasureString(t, If(b, bold, regular)).Width, width, perPage)
                End Using
                For i = 0 To pages.Count - 1
                    Dim page = If(i = 0, first, pdf.AddPage())
                    page.Size = PdfSharp.PageSize.A4
                    Using gfx = XGraphics.FromPdfPage(page)
                        Dim y = margin
                        For Each l In pages(i)
                            If l.Text.Length > 0 Then gfx.DrawString(l.Text, If(l.Bold, bold, regular), XBrushes.Black, margin, y, XStringFormats.TopLeft)
                            y += lineHeight
                        Next
                        gfx.DrawString("Seite " & (i + 1) & " / " & pages.Count, regular, XBrushes.Black, margin, page.Height.Point - margin, XStringFormats.TopLeft)
                    End Using
                Next
                pdf.Save(fileName)
            End Using
        End Sub

        Friend Function HasPrinter() As Boolean
            Try
                Return PrinterSettings.InstalledPrinters.Count > 0
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Sub Print(doc As ReportDocument, nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim pages As List(Of List(Of ReportLine)) = Nothing
            Dim index = 0
            Using regular As New Font("Arial", CSng(FontSize)), bold As New Font("Arial", CSng(FontSize), FontStyle.Bold), pd As New PrintDocument()
                pd.DocumentName = If(doc.ReportName, "Bericht")
                pd.PrinterSettings.Copies = CShort(Math.Max(1, nCopies))
                pd.PrinterSettings.Collate = collated
                AddHandler pd.PrintPage,
                    Sub(sender, e)
                        Dim area = e.MarginBounds
                        Dim lineHeight = regular.GetHeight(e.Graphics)
                        If pages Is Nothing Then
                            pages = Paginate(Paragraphs(doc), Function(t, b) e.Graphics.MeasureString(t, If(b, bold, regular)).Width, area.Width, Math.Max(1, CInt(Math.Floor(area.Height / lineHeight)) - 2))
                            index = If(startPageN > 0, Math.Min(startPageN, pages.Count) - 1, 0)
                        End If
                        Dim y As Single = area.Top
                        For Each l In pages(index)
                            e.Graphics.DrawString(l.Text, If(l.Bold, bold, regular), Brushes.Black, area.Left, y)
                            y += lineHeight
                        Next
                        e.Graphics.DrawString("Seite " & (index + 1) & " / " & pages.Count, regular, Brushes.Black, area.Left, area.Bottom - lineHeight)
                        index += 1
                        Dim last = If(endPageN > 0, Math.Min(endPageN, pages.Count), pages.Count)
                        e.HasMorePages = index < last
                    End Sub
                pd.Print()
            End Using
        End Sub

        Private ReadOnly FontLock As New Object

        Private Sub EnsureFontResolver()
            SyncLock FontLock
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuFontResolver()
            End SyncLock
        End Sub

        ''' <summary>Resolves every family to DejaVu Sans (regular or bold).</summary>
        Private Class DejaVuFontResolver
            Implements IFontResolver

            Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
                Return New FontResolverInfo(If(isBold, "DejaVuSans-Bold", "DejaVuSans"))
            End Function

            Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
                Dim folders As New List(Of String)
                Dim configured = Environment.GetEnvironmentVariable("IXRERA_FONT_DIR")
                If Not String.IsNullOrEmpty(configured) Then folders.Add(configured)
                folders.Add("/usr/share/fonts/truetype/dejavu")
                folders.Add(Environment.GetFolderPath(Environment.SpecialFolder.Fonts))
                For Each folder In folders
                    Dim path = System.IO.Path.Combine(folder, faceName & ".ttf")
                    If System.IO.File.Exists(path) Then Return System.IO.File.ReadAllBytes(path)
                Next
                Throw New System.IO.FileNotFoundException("Schrift " & faceName & ".ttf nicht gefunden (IXRERA_FONT_DIR).")
            End Function
        End Class
    End Module

End Namespace
