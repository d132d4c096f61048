' Stand-in for GemBox.Document (commercial, not to be had here). Only what IXRERA calls: the licence
' call (checks nothing), the free-limit event, and the .docx preview of frmAdressen: load a .docx, count
' its pages and save one page as a PNG. It is a plain renderer: the paragraph text (read with
' DocumentFormat.OpenXml) is wrapped onto A4 pages and drawn with System.Drawing; no layout fidelity.
Imports System.Drawing.Imaging
Imports System.IO
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace GemBox.Document

    Public Enum FreeLimitReachedAction
        ContinueAsTrial
    End Enum

    Public Class FreeLimitReachedEventArgs
        Inherits EventArgs
        Public Property FreeLimitReachedAction As FreeLimitReachedAction
    End Class

    Public NotInheritable Class ComponentInfo
        ' The stand-in has no free limit, so this event is never raised.
        Public Shared Event FreeLimitReached As EventHandler(Of FreeLimitReachedEventArgs)

        Public Shared Sub SetLicense(serialKey As String)
        End Sub
    End Class

    Public Class LoadOptions
        Public Shared ReadOnly Property DocxDefault As New LoadOptions
    End Class

    Public Enum ImageSaveFormat
        Png
    End Enum

    Public Class ImageSaveOptions
        ' PNG is the only format the program asks for.
        Public Sub New(format As ImageSaveFormat)
        End Sub
        ''' <summary>Zero-based page to render.</summary>
        Public Property PageNumber As Integer
    End Class

    Public Class DocumentModelPaginator
        Public Sub New(pages As IList(Of DocumentModelPage))
            Me.Pages = New System.Collections.ObjectModel.ReadOnlyCollection(Of DocumentModelPage)(pages)
        End Sub
        Public ReadOnly Property Pages As System.Collections.ObjectModel.ReadOnlyCollection(Of DocumentModelPage)
    End Class

    Public Class DocumentModelPage
        Friend ReadOnly Lines As New List(Of PageLine)
    End Class

    Friend Class PageLine
        Public Text As String, Size As Single, Bold As Boolean, Y As Single
    End Class

    Public Class DocumentModel
        ' A4 at 96 dpi with 2.5 cm margins.
        Private Const PageW As Integer = 794, PageH As Integer = 1123, Margin As Integer = 94
        Private ReadOnly mPages As New List(Of DocumentModelPage)

        ''' <summary>
        ''' options is ignored and the file is always opened as .docx through Open XML, whereas
        ''' GemBox reads the format and load settings from the LoadOptions given.
        ''' </summary>
        Public Shared Function Load(path As String, options As LoadOptions) As DocumentModel
            Dim model As New DocumentModel
            Using doc = DocumentFormat.OpenXml.Packaging.WordprocessingDocument.Open(path, False)
                model.Layout(doc.MainDocumentPart.Document.Body)
            End Using
            Return model
        End Function

        Public Function GetPaginator() As DocumentModelPaginator
            Return New DocumentModelPaginator(mPages)
        End Function

        Public Sub Save(stream As Stream, options As ImageSaveOptions)
            If options.PageNumber < 0 OrElse options.PageNumber >= mPages.Count Then
                Throw New ArgumentOutOfRangeException("PageNumber", "The document has " & mPages.Count & " page(s).")
            End If
            Using bmp As New Bitmap(PageW, PageH), g = Graphics.FromImage(bmp), fmt = TabFormat()
                g.Clear(Color.White)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                For Each ln In mPages(options.PageNumber).Lines
                    Using f = MakeFont(ln.Size, ln.Bold)
                        g.DrawString(ln.Text, f, Brushes.Black, Margin, ln.Y, fmt)
                    End Using
                Next
                bmp.Save(stream, ImageFormat.Png)
            End Using
            ' The caller reads the image straight from the stream, so it is handed back rewound.
            If stream.CanSeek Then stream.Position = 0
        End Sub

        Private Shared Function MakeFont(size As Single, bold As Boolean) As Font
            Return New Font(FontFamily.GenericSansSerif, size, If(bold, FontStyle.Bold, FontStyle.Regular), GraphicsUnit.Point)
        End Function

        Private Shared Function TabFormat() As StringFormat
            Dim fmt = New StringFormat(StringFormat.GenericTypographic)
            fmt.SetTabStops(0, {48.0F})
            Return fmt
        End Function

        ' Breaks the body into wrapped lines and the lines into pages; an explicit page break starts a new page.
        Private Sub Layout(body As W.Body)
            ' Pages here ignore the document's own page size and margins, and only body paragraphs
            ' and table rows become text lines; GemBox lays out each section by its page setup and
            ' also renders headers, footers, images and styles.
            Dim page As New DocumentModelPage, y As Single = Margin
            mPages.Add(page)
            Using bmp As New Bitmap(1, 1), g = Graphics.FromImage(bmp), fmt = TabFormat()
                For Each block In body.ChildElements
                    Dim paras As IEnumerable(Of W.Paragraph)
                    If TypeOf block Is W.Paragraph Then
                        paras = {DirectCast(block, W.Paragraph)}
                    ElseIf TypeOf block Is W.Table Then
                        paras = block.Elements(Of W.TableRow).Select(Function(r) New W.Paragraph(New W.Run(New W.Text(String.Join(vbTab, r.Elements(Of W.TableCell).Select(Function(c) c.InnerText))))))
                    Else
                        Continue For
                    End If
                    For Each p In paras
                        Dim firstRun = p.Descendants(Of W.Run).FirstOrDefault
                        ' Only the first run's direct size and bold apply to the whole paragraph,
                        ' with no styles inherited, and every line is drawn in a generic
                        ' sans-serif font; GemBox formats each run by its own properties, styles
                        ' and font.
                        Dim rp = If(firstRun Is Nothing, Nothing, firstRun.RunProperties)
                        Dim size As Single = 11, bold As Boolean = False
                        If rp IsNot Nothing AndAlso rp.FontSize IsNot Nothing AndAlso rp.FontSize.Val IsNot Nothing Then Single.TryParse(rp.FontSize.Val.Value, size) : size /= 2
                        If size <= 0 Then size = 11
                        If rp IsNot Nothing AndAlso rp.Bold IsNot Nothing Then bold = rp.Bold.Val Is Nothing OrElse rp.Bold.Val.Value
                        Using f = MakeFont(size, bold)
                            Dim lineH = f.GetHeight(g)
                            For Each seg In Segments(p)
                                If seg Is Nothing Then
                                    page = New DocumentModelPage : mPages.Add(page) : y = Margin
                                    Continue For
                                End If
                                For Each ln In Wrap(g, f, fmt, seg)
                                    If y + lineH > PageH - Margin AndAlso page.Lines.Count > 0 Then
                                        page = New DocumentModelPage : mPages.Add(page) : y = Margin
                                    End If
                                    page.Lines.Add(New PageLine With {.Text = ln, .Size = size, .Bold = bold, .Y = y})
                                    y += lineH
                                Next
                            Next
                            y += lineH * 0.3F
                        End Using
                    Next
                Next
            End Using
        End Sub

        ' The text lines of a paragraph; Nothing stands for a page break.
        Private Shared Iterator Function Segments(p As W.Paragraph) As IEnumerable(Of String)
            Dim sb As New System.Text.StringBuilder
            For Each el In p.Descendants
                If TypeOf el Is W.Text Then
                    sb.Append(DirectCast(el, W.Text).Text)
                ElseIf TypeOf el Is W.TabChar OrElse TypeOf el Is W.PositionalTab Then
                    sb.Append(vbTab)
                ElseIf TypeOf el Is W.Break Then
                    Dim br = DirectCast(el, W.Break)
                    Yield sb.ToString : sb.Clear()
                    If br.Type IsNot Nothing AndAlso br.Type.Value = W.BreakValues.Page Then Yield Nothing
                ElseIf TypeOf el Is W.CarriageReturn Then
                    Yield sb.ToString : sb.Clear()
                End If
            Next
            Yield sb.ToString
        End Function

        ' Word-wraps one line of text to the page width.
        Private Shared Function Wrap(g As Graphics, f As Font, fmt As StringFormat, text As String) As List(Of String)
            Dim result As New List(Of String), width = PageW - 2 * Margin, line = ""
            For Each word In text.Split(" "c)
                Dim candidate = If(line.Length = 0, word, line & " " & word)
                If line.Length > 0 AndAlso g.MeasureString(candidate, f, PointF.Empty, fmt).Width > width Then
                    result.Add(line) : line = word
                Else
                    line = candidate
                End If
            Next
            result.Add(line)
            Return result
        End Function
    End Class

End Namespace
