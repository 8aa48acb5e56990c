' The keys of the report parameters (used with ToString as the
' names in the report manager's and report classes' parameter dictionaries), as their callers name
' them, and the report's own parameter names.
Namespace Reports.Enums

    ''' <summary>
    ''' Names of the parameters handed to a report (the dictionary key is the member's name).
    ''' </summary>
    Public Enum enDefaultReportParameters
        LocaleDestination
        FormulaLocalisationTable
        reportname
        localedatasourcefield
        datasetsource
        MainDataSource
        Localisation
        FormulaTable
        FormulaFilter
        PARAMID_LOCALREPORTDATASOURCE
        Formula
        Title
        Context
        X
        LocalReportDataSource
        UserSelectedHFATreeNodes
        SchedeGUIDList
        SelectedCards
        SchedeSelezionate
        SetFormula
        ReportLanguage
        LocalReportFormula
        LocalReportFormulaFilter
        ReportDataSource
        ReportLocale
        LocaleReportDataSource
        ReportLocaleVBFunction
        ReportLocaleFormulas
        UserReportFormula
        LocalReportFormulaName
        ReportLocaleName
        DBStringsTable
        LocaleColumn
        DataSourceOriginal
        DataSetTranslator
        ReportResourceBaseName
        LocaleTable
        LocaleXPATHSourceColumn
        EDRP_FORMULA
        EDRP_LOCALE
        LocaleTables
        LocaleOrdering
        CampoCultureInfo
        FormulaFields
        FormatFields
        ' The data context (adrman) that a document hands to its report: the documents and the reports that read it
        ' name it each in its own way, and all these names are that one parameter
        PARAMID_CACHEDATA = Context
        DataContext = Context
        CurrentParent = Context
        adrmanDoc = Context
        DataSource = Context
        ParameterMainEntity = Context
        ReportDbContext = Context
        MainEntityForQuery = Context
        ReportParam1 = Context
        MainEntityAccessor = Context
        ADRManager = Context
        MasterEntity = Context
    End Enum

    ''' <summary>
    ''' Names of the values a report keeps about itself.
    ''' </summary>
    Public Enum enReportParameterType
        ClassName
    End Enum

End Namespace
