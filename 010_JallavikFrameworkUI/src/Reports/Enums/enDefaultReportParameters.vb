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
    End Enum

    ''' <summary>
    ''' Names of the values a report keeps about itself.
    ''' </summary>
    Public Enum enReportParameterType
        ClassName
    End Enum

End Namespace
