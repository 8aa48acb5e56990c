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

        ''' <summary>The conformity report docFTVR1s001, which the report list offers for CR2 documents (docFTVR.CR2), on a CR2 document.</summary>
        <Fact>
        Public Sub ConformityReport1_OnACR2Document_ListsItsRequirements()
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            Dim ds As New cemfuDataSet() With {.EnforceConstraints = False}
            Dim gDoc = Guid.NewGuid()
            Dim ft = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            ft.GUID = gDoc : ft.Tipo = "CR2"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(ft)
            Dim req = ds.Requisito.NewRequisitoRow()
            req.GUID = Guid.NewGuid() : req.GUIDP_Norma = Guid.NewGuid() : req.Tipo = "REQ" : req.Titolo = "Protezioni fisse" : req.NodoSX = 1
            ds.Requisito.AddRequisitoRow(req)
            Dim scheda = ds.docFTVRScheda.NewdocFTVRSchedaRow()
            scheda.GUID = Guid.NewGuid() : scheda.GUIDP_DOC = gDoc : scheda.Applicabile = 1
            ds.docFTVRScheda.AdddocFTVRSchedaRow(scheda)
            Dim rel = ds.relVRSchedaRequisito.NewrelVRSchedaRequisitoRow()
            rel.GUIDP_VRScheda = scheda.GUID : rel.GUID_Requisito = req.GUID
            ds.relVRSchedaRequisito.AddrelVRSchedaRequisitoRow(rel)
            ' The header of the document is already loaded, as the document window hands it over.
            Dim header = ds.ReportHeaderViewer.NewReportHeaderViewerRow()
            header.DocGUID = gDoc : header.MacchinaGUID = Guid.NewGuid() : header.AziendaRagioneSociale = "Officine Rossi"
            ds.ReportHeaderViewer.AddReportHeaderViewerRow(header)

            Dim rpt As New docFTVR1s001()
            rpt.Parameter("DataSetSource") = ds
            Assert.True(rpt.ExecuteQuery())
            Assert.Equal(1, ds.docFTVR1View.Rows.Count)
            Assert.Equal("Protezioni fisse", ds.docFTVR1View.Rows(0)("RequisitoTitolo"))
        End Sub

    End Class

End Namespace
