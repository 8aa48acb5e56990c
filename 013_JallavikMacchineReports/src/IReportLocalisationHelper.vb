' Declares a contract of three subs, each taking a sColonna string alongside a Crystal Reports
' ReportClass, a ReportDefinition, or a DataTable.
Imports System
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data 

Public Interface IReportLocalisationHelper
    Sub TranslateSingleReport(ByVal rpt As ReportClass, ByVal sColonna As String)
    Sub TranslateSingleReport(ByVal def As ReportDefinition, ByVal sColonna As String)
    Sub TranslateReport(ByVal tableLoc As DataTable, ByVal sColonna As String)
End Interface
