' A stand-in for CrystalDecisions.Shared (SAP Crystal Reports), not the real product: only the
' settings the program's code sets on a report's print and export options.
Namespace CrystalDecisions.Shared

    Public Enum PaperOrientation
        DefaultPaperOrientation = 0
    End Enum

    Public Enum PaperSize
        DefaultPaperSize = 0
    End Enum

    Public Enum PaperSource
        Upper = 1
    End Enum

    Public Enum PrinterDuplex
        [Default] = 0
    End Enum

    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        DiskFile = 1
    End Enum

    ''' <summary>Where ReportDocument.Export writes its file.</summary>
    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    ''' <summary>How ReportDocument.Export writes: the destination options, the destination kind and the format.</summary>
    Public Class ExportOptions
        Public Property DestinationOptions As Object
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
    End Class

    ''' <summary>A page request handed to FormatEngine.GetLastPageNumber.</summary>
    Public Class ReportPageRequestContext
    End Class

End Namespace
