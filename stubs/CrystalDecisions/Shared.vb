' Stand-in for Crystal Reports (CrystalDecisions.Shared): a small working replacement written for this project.
' Export settings and the parameter-field interface that the report manager and the generated
' report classes use. The formats are the ones the program asks for; what each one writes is
' described in ReportRenderer.vb.

Namespace CrystalDecisions.Shared

    ''' <summary>Output format of an export.</summary>
    Public Enum ExportFormatType
        NoFormat = 0
        CrystalReport
        RichText
        WordForWindows
        Excel
        PortableDocFormat
        HTML32
        HTML40
        ExcelRecord
    End Enum

    ''' <summary>Where an export goes.</summary>
    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile
    End Enum

    ''' <summary>Options of one export: format, destination and their details.</summary>
    Public Class ExportOptions
        Public Property ExportFormatType As ExportFormatType = ExportFormatType.NoFormat
        Public Property ExportDestinationType As ExportDestinationType = ExportDestinationType.NoDestination
        Public Property ExportDestinationOptions As Object
        Public Property ExportFormatOptions As Object

        Public Shared Function CreateDiskFileDestinationOptions() As DiskFileDestinationOptions
            Return New DiskFileDestinationOptions()
        End Function

        Public Shared Function CreatePdfFormatOptions() As PdfFormatOptions
            Return New PdfFormatOptions()
        End Function
    End Class

    ''' <summary>Destination of an export to a file.</summary>
    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = String.Empty
    End Class

    ''' <summary>PDF options; with CreateBookmarksFromGroupTree each table of the data becomes an outline entry.</summary>
    Public Class PdfFormatOptions
        Public Property CreateBookmarksFromGroupTree As Boolean
    End Class

    ''' <summary>The request a cached report is asked for (no fields: only passed through).</summary>
    Public Class RequestContext
    End Class

    ''' <summary>A parameter of a report.</summary>
    Public Interface IParameterField
        ReadOnly Property Name As String
        Property CurrentValue As Object
    End Interface

End Namespace
