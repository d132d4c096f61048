' Stand-in for the Crystal Reports runtime, namespace CrystalDecisions.Windows.Forms: the report
' viewer control. It recreates no layout: it shows the ReportDocument's content plainly, the
' parameters as text lines and each table of its DataSet (and of its subreports) as a read-only
' grid, with two buttons to print (ReportDocument.PrintToPrinter) and to save a PDF
' (ReportDocument.ExportToDisk). The designer properties (Show*, ToolPanelView, formulas, ...) are
' kept and change nothing.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Windows.Forms

    ''' <summary>
    ''' Each assignment to ReportSource and each Zoom call disposes and rebuilds all controls in the
    ''' scrolling panel, scaling the panel's font by the zoom percentage. A source that is not a
    ''' loaded ReportDocument leaves the panel empty. Each resize of the panel sets every grid to
    ''' the panel's width.
    ''' </summary>
    Public Enum ToolPanelViewType
        None
    End Enum

    Public Class ReportViewer
        Inherits UserControl
    End Class

    Public Class CrystalReportViewer
        Inherits ReportViewer

        Private ReadOnly mTools As New ToolStrip
        Private ReadOnly mBody As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False}
        Private mSource As Object
        Private mZoom As Integer = 100

        Public Property ActiveViewIndex As Integer
        Public Property ShowGroupTreeButton As Boolean
        Public Property ShowLogo As Boolean
        Public Property ShowCloseButton As Boolean
        Public Property ShowRefreshButton As Boolean
        Public Property ShowParameterPanelButton As Boolean
        Public Property SelectionFormula As String
        Public Property ViewTimeSelectionFormula As String
        Public Property ToolPanelView As ToolPanelViewType

        Public Sub New()
            mTools.Items.Add("Drucken", Nothing, AddressOf PrintClick)
            mTools.Items.Add("PDF speichern", Nothing, AddressOf ExportClick)
            Controls.Add(mBody)
            Controls.Add(mTools)
            AddHandler mBody.Resize, Sub() FitWidths()
        End Sub

        Public Property ReportSource As Object
            Get
                Return mSource
            End Get
            Set(value As Object)
                mSource = value
                ShowReport()
            End Set
        End Property

        ''' <summary>1 (page width) and 2 (whole page) keep the normal size; larger values are percentages.</summary>
        Public Sub Zoom(zoomLevel As Integer)
            mZoom = If(zoomLevel > 2, zoomLevel, 100)
            ShowReport()
        End Sub

        Private ReadOnly Property Document As ReportDocument
            Get
                Dim doc = TryCast(mSource, ReportDocument)
                Return If(doc IsNot Nothing AndAlso doc.IsLoaded, doc, Nothing)
            End Get
        End Property

        Private Sub ShowReport()
            mBody.SuspendLayout()
            For Each c As Control In mBody.Controls.Cast(Of Control).ToList()
                c.Dispose()
            Next
            mBody.Controls.Clear()
            mBody.Font = New Font(Font.FontFamily, CSng(Font.SizeInPoints * mZoom / 100))
            If Document IsNot Nothing Then AddReport(Document, "Bericht ")
            mBody.ResumeLayout()
            FitWidths()
        End Sub

        Private Sub AddReport(doc As ReportDocument, heading As String)
            mBody.Controls.Add(New Label With {.UseMnemonic = False, .Text = heading & doc.ReportName, .AutoSize = True, .Font = New Font(mBody.Font, FontStyle.Bold), .Margin = New Padding(3, 8, 3, 3)})
            If doc.Parameters.Count > 0 Then
                mBody.Controls.Add(New Label With {.UseMnemonic = False, .AutoSize = True, .Text = String.Join(Environment.NewLine, doc.Parameters.Select(Function(p) p.Key & ": " & ReportText.FormatValue(p.Value)))})
            End If
            If doc.Data IsNot Nothing Then
                For Each table As DataTable In doc.Data.Tables
                    mBody.Controls.Add(New Label With {.UseMnemonic = False, .Text = ReportText.TableHeading(table), .AutoSize = True, .Font = New Font(mBody.Font, FontStyle.Bold), .Margin = New Padding(3, 8, 3, 3)})
                    Dim grid As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells, .RowHeadersVisible = False, .BackgroundColor = SystemColors.Window}
                    grid.Height = Math.Min(400, grid.ColumnHeadersHeight + Math.Max(1, table.Rows.Count) * grid.RowTemplate.Height + SystemInformation.HorizontalScrollBarHeight + 4)
                    mBody.Controls.Add(grid)
                    grid.DataSource = table
                Next
            End If
            For Each s In doc.Subreports
                AddReport(s, "Unterbericht ")
            Next
        End Sub

        Private Sub FitWidths()
            Dim w = Math.Max(100, mBody.ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 10)
            For Each grid In mBody.Controls.OfType(Of DataGridView)()
                grid.Width = w
            Next
        End Sub

        Private Sub PrintClick(sender As Object, e As EventArgs)
            If Document Is Nothing Then Return
            Try
                ' Prints one copy of all pages straight to the default printer without a print
                ' dialog, unlike the Crystal Reports viewer, whose print button lets the user
                ' choose the printer first.
                Document.PrintToPrinter(1, False, 0, 0)
                If Document.LastPrintFile IsNot Nothing Then MsgBox("Kein Drucker vorhanden, der Bericht wurde gespeichert: " & Document.LastPrintFile, MsgBoxStyle.Information)
            Catch ex As Exception
                MsgBox("Drucken: " & ex.Message, MsgBoxStyle.Critical)
            End Try
        End Sub

        Private Sub ExportClick(sender As Object, e As EventArgs)
            If Document Is Nothing Then Return
            Using dlg As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .FileName = Document.ReportName & ".pdf"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Try
                    Document.ExportToDisk(ExportFormatType.PortableDocFormat, dlg.FileName)
                Catch ex As Exception
                    MsgBox("PDF speichern: " & ex.Message, MsgBoxStyle.Critical)
                End Try
            End Using
        End Sub
    End Class

End Namespace
