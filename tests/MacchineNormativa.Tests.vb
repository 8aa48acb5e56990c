Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.UI.Tree.Nodes

Namespace Jallavik.Tests

    ''' <summary>The machinery program's Normativa panel (005 frmArchivio of type Normativa).</summary>
    Public Class MacchineNormativaTests

        ''' <summary>
        ''' The panel lists the norms under one group per type: a group row of its root query (type "A", two norms)
        ''' becomes a node named after the type's plural in the program's own locale data set, with its count.
        ''' </summary>
        <Fact>
        Public Sub TheNormsPanelNamesEachGroupAfterItsType()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            ' The locale data set as CEMApp loads it at its start.
            BaseApp.Current.LocaleDataSet = BaseApp.GetResource(Of DataSet)(GetType(Global.Jallavik.Macchine.App.CEMApp).Assembly, "LocalDataSet")

            Dim tRows As New DataTable()
            For Each sColumn In {"Tipo", "CI", "DS", "Area", "Localizzazione", "TipoCheckList", "TableName"}
                tRows.Columns.Add(sColumn, GetType(String))
            Next
            tRows.Columns.Add("GUID", GetType(Guid))
            tRows.Columns.Add("Icona", GetType(Integer))
            tRows.Columns.Add("dtModifica", GetType(Date))
            Dim row As DataRow = tRows.Rows.Add("CAP", "A", "", "", "", "", "NormaGruppo")
            row("GUID") = Guid.Empty
            row("Icona") = 2

            Using rdr As DataTableReader = tRows.CreateDataReader()
                Assert.True(rdr.Read())
                Dim nGroup As New NodeNormaGruppo(rdr)
                Assert.Equal("Norme di tipo A", nGroup.Text)
                Assert.Equal("A", CStr(nGroup.Tag))
            End Using
        End Sub

    End Class

End Namespace
