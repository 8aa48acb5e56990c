' A class written from its callers: every report class of this library
' creates one with New clReportClassHelper(Me) and reads its parameters, DataSetSource and
' TranslateReport through it. The framework holds the base (absReportClassHelper) and each report
' library the class bound to its report engine, as with absReportMan and clReportMan.

Imports CrystalDecisions.CrystalReports.Engine
Imports Jallavik.Framework.UI.Reports

''' <summary>
''' The parameters and the translation of one report: the values set on the report go here, and
''' TranslateReport applies the localisation tables among them to the report.
''' </summary>
Public Class clReportClassHelper
    Inherits absReportClassHelper

    Private ReadOnly rptReport As ReportDocument

    Public Sub New(ByVal rpt As ReportDocument)
        MyBase.New()
        rptReport = rpt
    End Sub

    ''' <summary>
    ''' Translates the report title (its row is named after the report) and builds the report's
    ''' formulas from the formula localisation table. False when the report could not be changed.
    ''' </summary>
    Public Overrides Function TranslateReport() As Boolean
        If rptReport Is Nothing Then Return False
        Try
            rptReport.SummaryInfo.ReportTitle = Me.TranslateSingleValue(rptReport.Name, rptReport.SummaryInfo.ReportTitle)
            Return Me.TranslateReportFormula() >= 0
        Catch ex As Exception
            Jallavik.Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets the formula sName of the report, and of each of its subreports that has one, to
    ''' sFormula; returns how many formulas were set.
    ''' </summary>
    Public Overrides Function AssignSingleFormula(ByVal sName As String, ByVal sFormula As String, ByVal sReportName As String) As Integer
        If rptReport Is Nothing OrElse String.IsNullOrEmpty(sName) Then Return 0
        rptReport.DataDefinition.FormulaFields(sName).Text = sFormula
        Dim iCount As Integer = 1
        For Each subRpt As ReportDocument In rptReport.Subreports
            For Each fld As FormulaFieldDefinition In subRpt.DataDefinition.FormulaFields
                If String.Equals(fld.Name, sName, StringComparison.OrdinalIgnoreCase) Then
                    fld.Text = sFormula
                    iCount += 1
                End If
            Next
        Next
        Return iCount
    End Function

End Class
