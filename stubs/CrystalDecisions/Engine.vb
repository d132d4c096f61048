' Stand-in for the Crystal Reports runtime, namespace CrystalDecisions.CrystalReports.Engine.
' Crystal Reports is a report engine that can't be had here and no report layout is recreated:
' Load only checks that the report file exists (the .rpt files shipped are blank placeholders),
' the document keeps the DataSet and the parameters the program hands it, and the viewer,
' ExportToDisk and PrintToPrinter present exactly that content plainly: the parameters as lines,
' then the rows of each table, then the same for each subreport (see ReportText.vb).
' PrintToPrinter prints on the default printer where one is installed. Where none is (as on this
' machine), it writes the PDF into the folder that the environment variable IXRERA_PRINT_DIR
' names (default: <home>/IXRERA-Druck) as <report>_<date>_<time>.pdf.
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class LoadSaveReportException
        Inherits Exception
        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PaperSize As PaperSize
        Public Property PaperSource As PaperSource
        Public Property PrinterDuplex As PrinterDuplex
    End Class

    Public Class ReportDocument
        Implements IDisposable

        Friend ReportName As String
        Friend Data As DataSet
        Friend ReadOnly Parameters As New List(Of KeyValuePair(Of String, Object))
        Friend ReadOnly Subreports As New List(Of ReportDocument)
        ''' <summary>The PDF that the last PrintToPrinter wrote when no printer exists (else Nothing).</summary>
        Friend LastPrintFile As String

        Public ReadOnly Property PrintOptions As New PrintOptions

        Friend ReadOnly Property IsLoaded As Boolean
            Get
                Return ReportName IsNot Nothing
            End Get
        End Property

        Public Sub Load(filename As String)
            If String.IsNullOrEmpty(filename) OrElse Not IO.File.Exists(filename) Then
                Throw New LoadSaveReportException("Der Bericht konnte nicht geladen werden: " & filename)
            End If
            Close()
            ReportName = IO.Path.GetFileNameWithoutExtension(filename.Replace("\"c, "/"c))
        End Sub

        Public Sub SetDataSource(dataSet As DataSet)
            Data = dataSet
        End Sub

        Public Sub SetParameterValue(name As String, val As Object)
            Parameters.RemoveAll(Function(p) String.Equals(p.Key, name, StringComparison.OrdinalIgnoreCase))
            Parameters.Add(New KeyValuePair(Of String, Object)(name, val))
        End Sub

        Public Function OpenSubreport(subreportName As String) As ReportDocument
            Dim found = Subreports.FirstOrDefault(Function(s) String.Equals(s.ReportName, subreportName, StringComparison.OrdinalIgnoreCase))
            If found Is Nothing Then
                found = New ReportDocument With {.ReportName = subreportName}
                Subreports.Add(found)
            End If
            Return found
        End Function

        Public Sub ExportToDisk(formatType As ExportFormatType, fileName As String)
            ReportText.WritePdf(Me, fileName)
        End Sub

        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            LastPrintFile = Nothing
            If ReportText.HasPrinter() Then
                ReportText.Print(Me, nCopies, collated, startPageN, endPageN)
            Else
                Dim folder = Environment.GetEnvironmentVariable("IXRERA_PRINT_DIR")
                If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "IXRERA-Druck")
                IO.Directory.CreateDirectory(folder)
                LastPrintFile = IO.Path.Combine(folder, If(ReportName, "Bericht") & "_" & Date.Now.ToString("yyyyMMdd_HHmmss_fff") & ".pdf")
                ReportText.WritePdf(Me, LastPrintFile)
            End If
        End Sub

        Public Sub Close()
            ReportName = Nothing
            Data = Nothing
            Parameters.Clear()
            Subreports.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace
