' Used by absReportMan and frmTipoReport in
' this part; the report manager events of 010 name them Reports.Enums.*; the report classes of 009
' and 013 implement Reports.Interfaces.IReportWithExtendedFunctions and name its Enums flags.
Namespace Jallavik.Framework.UI.Reports.Enums

    ''' <summary>State of the report engine on this machine.</summary>
    Public Enum enReportManagerStatus
        Installed = 0
        Uninstalled = 1
        RuntimeMissing = 2
        ActiveXDisabled = 3
        ReportLibrariesFailure = 4
        ReportLibrariesAvailable = 5
    End Enum

    ''' <summary>File format of a report export; the values are those of the report engine's export formats.</summary>
    Public Enum ExportFormatType
        NoFormat = 0
        CrystalReport = 1
        RichText = 2
        WordForWindows = 3
        Excel = 4
        PortableDocFormat = 5
        HTML32 = 6
        HTML40 = 7
        ExcelRecord = 8
    End Enum

End Namespace

Namespace Jallavik.Framework.UI.Reports

    ''' <summary>Reads the description of a report library file into sPreview; False when it is no report library.</summary>
    Public Delegate Function GetReportLibraryPreview(ByVal sFileName As String, ByRef sPreview As String) As Boolean

    ''' <summary>Installs a report library file; False when it fails.</summary>
    Public Delegate Function InstallReportLibrary(ByVal sFileName As String) As Boolean

End Namespace

Namespace Jallavik.Framework.UI.Reports.Enums

    ''' <summary>
    ''' What a report class can do beyond showing its data (flags). The report manager acts on the
    ''' first four (parameters, query, translation, custom methods, in that order). The report
    ''' manager gives the report its data set unless DataSourceManagedExternally is set; on a refresh
    ''' the preview runs the query again when QueryGenerator is set.
    ''' </summary>
    <Flags()>
    Public Enum enReportExtendedFunctionType As Integer
        None = 0
        Parameters = 1
        QueryGenerator = 2
        AutoTranslate = 4
        JallavikCustomMethods = 8
        DataSourceManagedExternally = 16
        RunInQueue = 32
        DataSetTypeView = 64
        AutoAssignDataSource = 128
        AssignDefaultDataSet = 256
        AssignDefaultLayoutPage = 512
        LoadOptionsFromString = 1024
        SaveOptionsToString = 2048
    End Enum

End Namespace

Namespace Jallavik.Framework.UI.Reports.Interfaces

    ''' <summary>
    ''' A report that takes named parameters, builds its own data (ExecuteQuery), translates itself
    ''' and runs named custom methods; the report manager drives these steps in that order.
    ''' </summary>
    Public Interface IReportWithExtendedFunctions
        Default Property Parameter(ByVal sName As String) As Object
        ReadOnly Property SupportedFunctions As Enums.enReportExtendedFunctionType
        Function ExecuteQuery() As Boolean
        Function AutoTranslate() As Boolean
        Function EvokeCustomMethod(ByVal sMethodName As String) As Boolean
    End Interface

End Namespace
