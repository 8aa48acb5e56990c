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
    ''' first four (parameters, query, translation, custom methods, in that order); the report
    ''' classes of 009 and 013 name the same flags under several names, which stand here as equal
    ''' members. The report manager gives the report its data set unless DataSourceManagedExternally
    ''' (or UseOLEDBConnection) is set; on a refresh the preview runs the query again when
    ''' ClearAndPerformNewStatement (the query flag) is set.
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

        Parameter = Parameters
        ReportParameters = Parameters
        CustomReportParameters = Parameters
        UseReportNamedParameters = Parameters
        FunctionParameters = Parameters
        enFunctionGetDynamicParameters = Parameters
        enFunctionSetDynamicParameters = Parameters
        enFunctionSilentApplyParameters = Parameters

        ExecuteQuery = QueryGenerator
        QueryExecution = QueryGenerator
        QueryCapability = QueryGenerator
        ExecuteSafeQuery = QueryGenerator
        ExecuteMainQuery = QueryGenerator
        ExecuteDefaultQuery = QueryGenerator
        ReportQuery = QueryGenerator
        ClearAndPerformNewStatement = QueryGenerator
        __ExecuteQuery = QueryGenerator
        __ReportQuery = QueryGenerator

        Translation = AutoTranslate
        Translate = AutoTranslate
        TranslateReport = AutoTranslate
        TranslateReportDocument = AutoTranslate
        TranslateCaptions = AutoTranslate
        AutoTranslateReport = AutoTranslate
        AutoTranslationCapability = AutoTranslate
        ReportTranslate = AutoTranslate
        FunctionTranslations = AutoTranslate
        __TranslateReport = AutoTranslate

        ExecuteCustomMethod = JallavikCustomMethods
        CustomMethodEvocation = JallavikCustomMethods

        UseOLEDBConnection = DataSourceManagedExternally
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
