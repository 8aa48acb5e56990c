' Declares members that translate Crystal Reports content, taking a ReportClass, a
' ReportDefinition or a DataTable, along with a string argument.
Imports CrystalDecisions.CrystalReports.Engine

Public Interface IReportLocalisationHelper
    Property LocalisationTable() As DataTable

    Sub TranslateSingleReport(ByVal rpt As ReportClass, ByVal sColonna As String)
    Sub TranslateSingleReport(ByVal def As ReportDefinition, ByVal sColonna As String)
    Sub TranslateReport(ByVal tableLoc As DataTable, ByVal sColonna As String)

End Interface
