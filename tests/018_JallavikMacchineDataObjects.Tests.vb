Imports Xunit
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Framework.App

Namespace Jallavik.Tests

    ''' <summary>Tests of 018 JallavikMacchineDataObjects: the machinery program's data objects, without a server.</summary>
    Public Class MacchineDataObjectsTests

        ''' <summary>
        ''' The declaration's list of directives, as 005's DataObjectFactoryAssistant.FromView writes it back:
        ''' the factory's "docFTDCDato" data object runs Execute("FromView", technical file GUID) on a DataSet
        ''' that holds the saved rows and the view the user ticked. A ticked directive with no saved row is
        ''' added under the technical file, a saved one still ticked stays, one no longer ticked is deleted,
        ''' and rows of another language are left alone.
        ''' </summary>
        <Fact>
        Public Sub FromView_WritesTheTickedDirectivesBackToTheDeclaration()
            ' The data objects' companions run in the started program (017's smallest one).
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New cemfuDataSet()
            Dim gFT = Guid.NewGuid()

            Dim rowFT = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = gFT
            rowFT.Tipo = "DC3"
            rowFT.Localizzazione = "it"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            Dim rowDC = ds.docFTDC.NewdocFTDCRow()
            rowDC.GUID = gFT
            ds.docFTDC.AdddocFTDCRow(rowDC)

            ' Saved directives: 1 and 2 in Italian, 2 also in English.
            Dim gKept = AddSaved(ds, gFT, 1, "IT").GUID
            Dim gDropped = AddSaved(ds, gFT, 2, "IT").GUID
            Dim gOtherLanguage = AddSaved(ds, gFT, 2, "EN").GUID
            ds.AcceptChanges()

            ' The view: 1 and 3 ticked, 2 not.
            AddView(ds, 1, True)
            AddView(ds, 2, False)
            AddView(ds, 3, True)

            Using ocmd As New DataObjectCommand("FromView", gFT, "docFTDCDato")
                DocFTDCDato().Execute(ds, ocmd)
                Assert.True(CType(ocmd.ReturnValue, Boolean))
            End Using

            Assert.Equal(DataRowState.Unchanged, ds.docFTDCDato.FindByGUID(gKept).RowState)
            Dim deleted = ds.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Deleted).Single()
            Assert.Equal(gDropped, deleted("GUID", DataRowVersion.Original))
            Assert.Equal(DataRowState.Unchanged, ds.docFTDCDato.FindByGUID(gOtherLanguage).RowState)
            Dim added = ds.docFTDCDato.Select(Nothing, Nothing, DataViewRowState.Added).Cast(Of cemfuDataSet.docFTDCDatoRow)().Single()
            Assert.Equal(3, added.ID)
            Assert.Equal(gFT, added.GUIDP_docFTDC)
            Assert.Equal("IT", added.Localizzazione)
            Assert.Equal("CI3", added.CI)
            ' The view itself carries no pending changes afterwards.
            Assert.Null(ds.docFTDCDatoView.GetChanges())
        End Sub

        ''' <summary>
        ''' The other half, 005's DataObjectFactoryAssistant.ToView: Execute("ToView") lays the directives of
        ''' the catalog (ReportDC3Properties, current ones of the declaration's language) out in the view and
        ''' ticks those the declaration already holds, with the text and order saved there.
        ''' </summary>
        <Fact>
        Public Sub ToView_ListsTheCatalogAndTicksTheSavedDirectives()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New cemfuDataSet()
            Dim gFT = Guid.NewGuid()
            Dim rowFT = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = gFT
            rowFT.Tipo = "DC3"
            rowFT.Localizzazione = "IT"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            AddSaved(ds, gFT, 2, "IT").CI = "Mine"

            Dim catalog As New DataTable("ReportDC3Properties")
            For Each c In {"CI", "DS", "Tipo", "Locale", "TipoDocumento"}
                catalog.Columns.Add(c, GetType(String))
            Next
            catalog.Columns.Add("ID", GetType(Short))
            catalog.Columns.Add("Ordine", GetType(Short))
            catalog.Columns.Add("flObsoleto", GetType(Boolean))
            catalog.Columns.Add("dtInizio", GetType(Date))
            catalog.Columns.Add("dtFine", GetType(Date))
            catalog.Rows.Add("CI1", "DS1", "DIR", "IT", "DC3", 1S, 1S, False)
            catalog.Rows.Add("CI2", "DS2", "DIR", "IT", "DC3", 2S, 9S, False)
            catalog.Rows.Add("CI3", "DS3", "DIR", "IT", "DC3", 3S, 3S, True)
            catalog.Rows.Add("CI4", "DS4", "DIR", "EN", "DC3", 4S, 4S, False)

            Using ocmd As New DataObjectCommand("ToView", gFT, "docFTDCDato")
                ocmd.LoadParameters.Configuration("ReportDC3Properties") = catalog
                DocFTDCDato().Execute(ds, ocmd)
                Assert.True(CType(ocmd.ReturnValue, Boolean))
            End Using

            Dim view = ds.docFTDCDatoView.OrderBy(Function(r) r.ID).ToArray()
            Assert.Equal({1, 2}, view.Select(Function(r) r.ID).ToArray())
            Assert.False(view(0).flSelezione)
            Assert.Equal("CI1", view(0).CI)
            Assert.True(view(1).flSelezione)
            Assert.Equal("Mine", view(1).CI)
            Assert.Equal(2, view(1).Ordine)
            Assert.Null(ds.docFTDCDatoView.GetChanges())
        End Sub

        ''' <summary>The "docFTDCDato" data object, as 005 gets it from the factory of the program's folder.</summary>
        Private Shared Function DocFTDCDato() As IDataObject(Of DataSet)
            Dim factory As New DataObjectFactory("cemfu.sqlclient", IO.Path.GetDirectoryName(GetType(Global.Jallavik.Macchine.DataObjects.doDocFTDCDato).Assembly.Location))
            Return factory.Create(Of DataSet)("docFTDCDato")
        End Function

        Private Shared Function AddSaved(ds As cemfuDataSet, gFT As Guid, id As Integer, locale As String) As cemfuDataSet.docFTDCDatoRow
            Dim row = ds.docFTDCDato.NewdocFTDCDatoRow()
            row.GUID = Guid.NewGuid()
            row.GUIDP_docFTDC = gFT
            row.ID = id
            row.CI = "CI" & id
            row.Localizzazione = locale
            row.Tipo = "DIR"
            row.Ordine = id
            ds.docFTDCDato.AdddocFTDCDatoRow(row)
            Return row
        End Function

        Private Shared Sub AddView(ds As cemfuDataSet, id As Short, ticked As Boolean)
            Dim row = ds.docFTDCDatoView.NewdocFTDCDatoViewRow()
            row.ID = id
            row.CI = "CI" & id
            row.Locale = "IT"
            row.Tipo = "DIR"
            row.Ordine = id
            row.flSelezione = ticked
            ds.docFTDCDatoView.AdddocFTDCDatoViewRow(row)
        End Sub

    End Class

End Namespace
