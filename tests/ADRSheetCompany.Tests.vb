Imports Jallavik.ADR.App
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.Data
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>The company a substance sheet belongs to, on its Azienda tab, behind the licence check.</summary>
    Public Class ADRSheetCompanyTests

        ''' <summary>
        ''' With two companies, the sheet's radio column marks only the stored one (the list selected its current row
        ''' too, before it was shown); the user picks the other and saves: that one is shown and stored.
        ''' </summary>
        <Fact>
        Public Sub SubstanceSheetShowsAndSavesItsOneCompany()
            Dim gRossi As Guid = Guid.NewGuid(), gVerdi As Guid = Guid.NewGuid(), gScheda As Guid = Guid.NewGuid()
            ADRDatesTextsTests.WithADR(gRossi,
                Sub(main, app)
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        adr.Azienda.Add(New Azienda With {.GUID = gVerdi, .NomeImpresa = "Chimica Verdi SpA"})
                        Dim cDoc As New Doc With {.GUID = Guid.NewGuid(), .Tipo = "ONU", .CI = "ONU/2026-0001", .dtDoc = Date.Today, .GUIDP_Azienda = gVerdi}
                        adr.Doc.Add(cDoc)
                        adr.DocScheda.Add(New DocScheda With {.GUID = gScheda, .GUIDP_Doc = cDoc.GUID, .ONU = "1203", .Localizzazione = "IT"})
                        adr.SaveChanges()
                    End Using
                    Dim doc = ADRDatesTextsTests.OpenDoc("docScheda.ONU", gScheda)
                    Dim tab = CType(doc.Controls.Find("P2", True)(0).Parent, TabControl)
                    tab.SelectedTab = CType(doc.Controls.Find("P2", True)(0), TabPage)
                    Application.DoEvents()
                    Dim grd = CType(doc.Controls.Find("grdAziende", True)(0), BrightIdeasSoftware.ObjectListView)
                    Dim fnMarked = Function() String.Join("|", grd.Items.Cast(Of BrightIdeasSoftware.OLVListItem)().Where(Function(i) i.Selected).Select(Function(i) CType(i.RowObject, Azienda).NomeImpresa))
                    Assert.Equal("Chimica Verdi SpA", fnMarked())

                    grd.Focus()
                    grd.SelectedObject = grd.Objects.Cast(Of Azienda)().Single(Function(a) a.GUID = gRossi)
                    Application.DoEvents()
                    Assert.Equal("Trasporti Prova", fnMarked())
                    ' The list gives its row to the document as the user leaves it
                    tab.Focus()
                    Application.DoEvents()
                    Assert.True(CType(doc, IDataCRUDOperations).UpdateItem())
                    Using adr As adrman = app.ConnectionMan(ADRApp.MAIN_DB_KEY).DbContextFactory.Create()
                        Assert.Equal(gRossi, adr.Doc.Single(Function(d) d.CI = "ONU/2026-0001").GUIDP_Azienda)
                    End Using
                End Sub)
        End Sub

    End Class

End Namespace
