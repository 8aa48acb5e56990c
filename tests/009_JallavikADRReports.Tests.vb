' Checks two report paths of the ADR library. The first test starts the application and builds a
' report manager for the ONU list. It fills an in-memory dataset with two ONU rows, exports the
' single offered report to an HTML file, and searches the text for the report name, the section
' heading and the row values. The second test adds three staff rows for two documents to a
' database context, has a subclass of the annual report order them into a view table, and compares
' each group row and total.
Imports System.IO
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Reports
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Reports.Enums
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>009: the ADR substances report of the ONU list (frmManONU, from mnuFileReportONU).</summary>
    Public Class ADRReportsTests

        <Fact>
        Public Sub ReportONU_ExportsTheSubstancesItIsGiven()
            ' Starts the shared UiTestApp instance with no arguments before any report object is
            ' created.
            BaseApp.Current(GetType(UiTestApp)).Start(New String() {})
            ' The manager is built for the ONU list with the language code "it", and the next
            ' assertion expects exactly one report class name from it.
            Dim rptManager As New clReportMan("ONU", "it")
            ' The program finds this library next to itself (the manager's scan of its folder, AddReportTypes()).
            ' The ONU list offers only its own reports in the program's language.
            Dim sReports As String() = rptManager.TipoReport.Tables("TipoReport").Rows.Cast(Of DataRow)().Select(Function(r) r("NomeClasse").ToString()).ToArray()
            ' An exact array match, so any extra row in the TipoReport table fails the test, and
            ' so does a different class name.
            Assert.Equal(New String() {"rptMateria"}, sReports)

            Dim dsADR As New adrfuDataSet()
            ' Two anonymous items with IDs 10 and 11, each turned into a typed ONURow and added to
            ' the dataset's ONU table.
            For Each item In {New With {.ID = 10, .ONU = "1203", .DS = "BENZINA"}, New With {.ID = 11, .ONU = "1090", .DS = "ACETONE"}}
                Dim row As adrfuDataSet.ONURow = dsADR.ONU.NewONURow()
                row.ID = item.ID
                row.ONU = item.ONU
                row.ONUDS = item.DS
                dsADR.ONU.AddONURow(row)
            Next
            ' The parameter is set to Nothing before exporting, so the export runs without a value
            ' for it.
            rptManager.ReportParameter("LocaleDestination") = Nothing

            Dim sFile As String = Path.Combine(NewTempFolder("rpt009"), "materie.html")
            ' ExportReport answers with a success flag, and HTML40 output is what the checks below
            ' read as plain text.
            Assert.True(rptManager.ExportReport("rptMateria", dsADR, sFile, ExportFormatType.HTML40))

            Dim sHtml As String = File.ReadAllText(sFile)
            ' Only fragments are checked, so the markup around them may change freely; the 1090
            ' cell is not checked, only its description.
            Assert.Contains("<p>Report: rptMateria</p>", sHtml)
            Assert.Contains("<h2>ONU</h2>", sHtml)
            Assert.Contains("<td>1203</td>", sHtml)
            Assert.Contains("<td>BENZINA</td>", sHtml)
            Assert.Contains("<td>ACETONE</td>", sHtml)
        End Sub

        ''' <summary>The staff page of the annual report (rptDocRelazioneMod05) as it groups the staff of the reports in the context.</summary>
        Private Class StaffPage
            Inherits rptDocRelazioneMod05
            ''' <summary>
            ''' Exposes the protected proOrderRowsForCR, which fills the given view table from the
            ''' staff rows reachable through the context.
            ''' </summary>
            Public Sub Build(adr As adrman, table As adrmanDataSet.DocRelazioneDipendenteViewDataTable)
                proOrderRowsForCR(adr, table)
            End Sub
        End Class

        <Fact>
        Public Sub ReportMod05_StaffOfTwoReports_EachReportKeepsItsOwnNamesAndTotal()
            ' A main database and a connection are named for this test, keeping its rows apart
            ' from other tests' databases.
            Dim cnn = AdrEntitiesTests.MainConnection("rpt009-staff", AdrEntitiesTests.NewMainDatabase("rpt009-staff"))
            ' Fixed Guids let the rows be mapped back to A and B when the result is read.
            Dim gDocA As New Guid("00000000-0000-0000-0000-000000000001")
            Dim gDocB As New Guid("00000000-0000-0000-0000-000000000002")
            Dim table As New adrmanDataSet.DocRelazioneDipendenteViewDataTable()
            Using adr As adrman = cnn.DbContextFactory.Create()
                ' Document A gets orders 1 and 2, and B gets order 1; all three share one task
                ' description, so each document forms a single group.
                For Each item In {New With {.Doc = gDocA, .Nome = "Rossi", .Ordine = 1}, New With {.Doc = gDocA, .Nome = "Bianchi", .Ordine = 2}, New With {.Doc = gDocB, .Nome = "Verdi", .Ordine = 1}}
                    adr.DocRelazioneDipendente.Add(New DocRelazioneDipendente With {.GUID = Guid.NewGuid(), .GUIDP_Doc = item.Doc, .TipoMansione_DS = "Autista", .Dipendente_Nominativo = item.Nome, .Ordine = CByte(item.Ordine)})
                Next
                Dim rpt As New StaffPage()
                ' The build runs while the context is still open, before the Using block disposes
                ' it.
                rpt.Build(adr, table)
            End Using

            ' Each report gets its own group row and its own total (names in column 0).
            Dim rows = table.Rows.Cast(Of adrmanDataSet.DocRelazioneDipendenteViewRow)().Select(Function(r) String.Format("{0}|{1}|{2}", If(r.GUIDP_DocRelazione = gDocA, "A", "B"), r.TipoMansione_DS, r.Dipendente_NominativoC0.Replace(Environment.NewLine, ","))).ToArray()
            ' Worked example: A's two names, in order 1 then 2, are joined by line breaks into one
            ' group row, followed by a total row of 2; B has one name and a total of 1.
            Assert.Equal(New String() {"A|Autista|Rossi,Bianchi", "A|Totale|2", "B|Autista|Verdi", "B|Totale|1"}, rows)
        End Sub

    End Class

End Namespace
