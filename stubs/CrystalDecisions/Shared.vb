' Stand-in for the Crystal Reports runtime, namespace CrystalDecisions.Shared: only the enums and
' option classes the program names. The export options are built by the BESR form but the export
' itself goes through ReportDocument.ExportToDisk, so these classes only carry their values.
Namespace CrystalDecisions.Shared

    Public Enum ExportFormatType
        PortableDocFormat
    End Enum

    Public Enum ExportDestinationType
        DiskFile
    End Enum

    Public Enum PaperSize
        PaperA4
    End Enum

    Public Enum PaperSource
        Auto
    End Enum

    Public Enum PrinterDuplex
        [Default]
    End Enum

    Public Class DiskFileDestinationOptions
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

End Namespace
