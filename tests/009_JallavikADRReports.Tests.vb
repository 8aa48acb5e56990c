Imports System.IO
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Reports
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports.Enums
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>009: the ADR substances report of the ONU list (frmManONU, from mnuFileReportONU).</summary>
    Public Class ADRReportsTests

        <Fact>
        Public Sub ReportONU_ExportsTheSubstancesItIsGiven()
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            Dim rptManager As New clReportMan("ONU", "it")
            ' The program finds this library next to itself (the manager's scan of its folder, AddReportTypes()).
            ' The ONU list offers only its own reports in the program's language.
            Dim sReports As String() = rptManager.TipoReport.Tables("TipoReport").Rows.Cast(Of DataRow)().Select(Function(r) r("NomeClasse").ToString()).ToArray()
            Assert.Equal(New String() {"rptMateria"}, sReports)

            Dim dsADR As New adrfuDataSet()
            For Each item In {New With {.ID = 10, .ONU = "1203", .DS = "BENZINA"}, New With {.ID = 11, .ONU = "1090", .DS = "ACETONE"}}
                Dim row As adrfuDataSet.ONURow = dsADR.ONU.NewONURow()
                row.ID = item.ID
                row.ONU = item.ONU
                row.ONUDS = item.DS
                dsADR.ONU.AddONURow(row)
            Next
            rptManager.ReportParameter("LocaleDestination") = Nothing

            Dim sFile As String = Path.Combine(NewTempFolder("rpt009"), "materie.html")
            Assert.True(rptManager.ExportReport("rptMateria", dsADR, sFile, ExportFormatType.HTML40))

            Dim sHtml As String = File.ReadAllText(sFile)
            Assert.Contains("<p>Report: rptMateria</p>", sHtml)
            Assert.Contains("<h2>ONU</h2>", sHtml)
            Assert.Contains("<td>1203</td>", sHtml)
            Assert.Contains("<td>BENZINA</td>", sHtml)
            Assert.Contains("<td>ACETONE</td>", sHtml)
        End Sub

    End Class

End Namespace
