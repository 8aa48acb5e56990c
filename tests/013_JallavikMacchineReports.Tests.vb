Imports System.IO
Imports System.Text
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Reports
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>013: the machinery program's report of its event log, as the log window (frmGlobalLogger) makes it.</summary>
    Public Class MacchineReportsTests

        <Fact>
        Public Sub EventLogReport_ExportsTheEventsItIsGivenAsPdf()
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            Dim rptManager As New clReportMan("EventLog", "it")
            ' The program finds this library next to itself (AddReportTypes of its folder).
            Assert.True(rptManager.AddReportTypes(GetType(clReportMan).Assembly.Location, True))
            Dim rowReport As DataRow = rptManager.ChooseReportFromNomeClasse("rptEventLog")
            Assert.NotNull(rowReport)

            Dim dsCEM As New cemfuDataSet()
            dsCEM.fraEventLog.AddfraEventLogRow(7, New Date(2026, 3, 4, 10, 30, 0), 412, "Database non raggiungibile", "timeout", 0, 2, "CEM", "PC-01", "mario")
            dsCEM.fraEventLog.AddfraEventLogRow(8, New Date(2026, 3, 4, 10, 31, 0), 413, "Stampa annullata", "", 0, 1, "CEM", "PC-01", "mario")
            rptManager.Parameters = New ReportManagerParametersCancelEventArgs(rowReport, dsCEM)

            Dim sFile As String = Path.Combine(NewTempFolder("rpt013"), "EventLog.pdf")
            Assert.True(rptManager.ExportReport(sFile, ExportFormatType.PortableDocFormat))

            Dim sPdf As String = Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(sFile))
            Assert.StartsWith("%PDF-", sPdf)
            ' The PDF export names the report after its file and bookmarks the table it was given.
            Assert.Contains("(EventLog.pdf)", sPdf)
            Assert.Contains("/Title (fraEventLog)", sPdf)
            Assert.Contains("(fraEventLog \(2 rows\))", sPdf)
            Assert.Contains("Database non raggiungibile", sPdf)
            Assert.Contains("Stampa annullata", sPdf)
        End Sub

    End Class

End Namespace
