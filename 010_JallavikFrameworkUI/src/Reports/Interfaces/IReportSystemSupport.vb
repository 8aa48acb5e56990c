Namespace Reports.Interfaces

    ''' <summary>
    ''' A window or page that prints, previews and exports its object through its report manager.
    ''' </summary>
    Public Interface IReportSystemSupportBase

        ''' <summary>
        ''' The report manager of the object shown.
        ''' </summary>
        Property ReportManager() As absReportMan

        ''' <summary>
        ''' Prints the report.
        ''' </summary>
        Function PrintMe() As Boolean

        ''' <summary>
        ''' Shows the report's preview.
        ''' </summary>
        Function PrintPreview() As Boolean

        ''' <summary>
        ''' Exports the report to a file.
        ''' </summary>
        Function ExportMe() As Boolean

        ''' <summary>
        ''' Sends the report by mail.
        ''' </summary>
        Function ShareMe() As Boolean

    End Interface

    ''' <summary>
    ''' A window that also shares its report and takes the report's parameters from the caller.
    ''' </summary>
    Public Interface IReportSystemSupportExtended

        ''' <summary>
        ''' Sends the report by mail.
        ''' </summary>
        Function ShareMe() As Boolean

        ''' <summary>
        ''' Prints the report with the given parameters.
        ''' </summary>
        Function PrintMe(ByVal args As Events.ReportManagerParametersCancelEventArgs) As Boolean

        ''' <summary>
        ''' Shows the report's preview with the given parameters.
        ''' </summary>
        Function PrintPreview(ByVal args As Events.ReportManagerParametersCancelEventArgs) As Boolean

        ''' <summary>
        ''' Exports the report with the given parameters.
        ''' </summary>
        Function ExportMe(ByVal args As Events.ReportManagerParametersCancelEventArgs) As Boolean

    End Interface

End Namespace
