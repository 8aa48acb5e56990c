Imports Xunit
Imports Jallavik.Macchine.Datasets

Namespace Jallavik.Tests

    ''' <summary>Tests of 019 JallavikMacchineDatasets: the typed cemfuDataSet, without a server.</summary>
    Public Class MacchineDatasetsTests

        ''' <summary>
        ''' A machine's technical file as the data objects load it: project, machine, technical file
        ''' entry, risk assessment and its sheets, found again by key and walked through the
        ''' relations, also in a copy of the DataSet (Copy goes through Clone and InitVars).
        ''' </summary>
        <Fact>
        Public Sub TechnicalFile_RowsAreFoundByKeyAndLinkedThroughTheRelations()
            Dim ds As New cemfuDataSet()
            Dim gProgetto = Guid.NewGuid(), gMacchina = Guid.NewGuid(), gDoc = Guid.NewGuid()

            Dim rowProgetto = ds.Progetto.NewProgettoRow()
            rowProgetto.GUID = gProgetto
            rowProgetto.CI = "P01"
            ds.Progetto.AddProgettoRow(rowProgetto)

            Dim rowMacchina = ds.Macchina.NewMacchinaRow()
            rowMacchina.GUID = gMacchina
            rowMacchina.CI = "M01"
            rowMacchina.ProgettoRow = rowProgetto
            ds.Macchina.AddMacchinaRow(rowMacchina)

            Dim rowFT = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = gDoc
            rowFT.GUIDP_Macchina = gMacchina
            rowFT.Tipo = "VR"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)

            Dim rowVR = ds.docFTVR.NewdocFTVRRow()
            rowVR.GUID = gDoc
            rowVR.Firma = "Rossi"
            ds.docFTVR.AdddocFTVRRow(rowVR)
            For i = 1 To 2
                Dim rowScheda = ds.docFTVRScheda.NewdocFTVRSchedaRow()
                rowScheda.GUID = Guid.NewGuid()
                rowScheda.docFTVRRow = rowVR
                rowScheda.Tipo = "S" & i
                ds.docFTVRScheda.AdddocFTVRSchedaRow(rowScheda)
            Next

            Assert.Equal(gProgetto, rowMacchina.GUIDP_Progetto)
            Assert.Same(rowFT, ds.Macchina.FindByGUID(gMacchina).GetFascicoloTecnicoRows().Single())
            Assert.Same(rowVR, ds.FascicoloTecnico.FindByGUID(gDoc).GetdocFTVRRows().Single())
            Assert.Equal({"S1", "S2"}, rowVR.GetdocFTVRSchedaRows().Select(Function(r) r.Tipo).OrderBy(Function(s) s).ToArray())
            Assert.True(rowVR.IsMansioneNull())

            Dim cp = CType(ds.Copy(), cemfuDataSet)
            Dim cpVR = cp.FascicoloTecnico.FindByGUID(gDoc).GetdocFTVRRows().Single()
            Assert.Equal("Rossi", cpVR.Firma)
            Assert.Equal(2, cpVR.GetdocFTVRSchedaRows().Length)
            Assert.Equal("P01", cp.Macchina.FindByGUID(gMacchina).ProgettoRow.CI)

            ' The key is unique: a second row with the same GUID is refused.
            Dim rowDup = ds.Macchina.NewMacchinaRow()
            rowDup.GUID = gMacchina
            Assert.Throws(Of ConstraintException)(Sub() ds.Macchina.AddMacchinaRow(rowDup))
        End Sub

        ''' <summary>A machine's full name: code, type unless the code ends with it, serial number when longer than one character, revision.</summary>
        <Theory>
        <InlineData("M01", "Pressa", "AB123", "2", "M01 ""Pressa"" (AB123) rev. 2")>
        <InlineData("M01 Pressa", "Pressa", "X", Nothing, "M01 Pressa")>
        <InlineData(Nothing, "Pressa", "AB123", "2", "")>
        Public Sub MacchinaFullName_FollowsTheFilledColumns(ci As String, tipo As String, matricola As String, revisione As String, expected As String)
            Dim ds As New cemfuDataSet()
            Dim row = ds.Macchina.NewMacchinaRow()
            row.GUID = Guid.NewGuid()
            If ci IsNot Nothing Then row.CI = ci
            If tipo IsNot Nothing Then row.Tipo = tipo
            If matricola IsNot Nothing Then row.Matricola = matricola
            If revisione IsNot Nothing Then row.Revisione = revisione
            ds.Macchina.AddMacchinaRow(row)

            Assert.Equal(expected, row.FullName)
        End Sub

        ''' <summary>The conformity procedures offered for a machine follow its directive, Annex IV and harmonised standards flags.</summary>
        <Theory>
        <InlineData("", True, True, Nothing, "La macchina rientra in Allegato IV|1. Organismo notificato")>
        <InlineData("e4dec147-5484-4515-8c5a-f87bd4d7ea0d", False, True, Nothing, "La macchina non rientra in Allegato IV|1. Controllo interno della fabbricazione della macchina di cui all'All. VIII.")>
        <InlineData("11111111-1111-1111-1111-111111111111", True, False, "a0000000-0000-0000-0000-000000000000", "La macchina rientra in Allegato I Parte A|- Esame UE del tipo (modulo B) allegato VII + Conformità al tipo basata sul controllo interno della produzione (modulo C) allegato VIII.|- Garanzia qualità totale (modulo H) allegato IX.|- Verifica di un unico prodotto (modulo G) di cui all'allegato X.")>
        Public Sub MacchinaProcedureDisponibili_FollowDirectiveAndAnnexFlags(direttiva As String, allegatoIV As Boolean, normeA As Boolean, guidAllegato As String, expected As String)
            Dim ds As New cemfuDataSet()
            Dim row = ds.Macchina.NewMacchinaRow()
            row.GUID = Guid.NewGuid()
            If direttiva <> "" Then row.GUIDDirettiva = New Guid(direttiva)
            row.flAllegatoIV = allegatoIV
            row.flNormeA = normeA
            If guidAllegato IsNot Nothing Then row.GUIDAllegatoIV = New Guid(guidAllegato)
            ds.Macchina.AddMacchinaRow(row)

            Dim actual = String.Join("|", row.ProcedureDisponibili.Select(Function(t) (t.Item1 & " " & t.Item2).Trim()))
            Assert.Equal(expected, actual)
        End Sub

        ''' <summary>A counter that cannot reach its server gives no number, not the first one.</summary>
        <Fact>
        Public Sub Counter_WhenTheServerCannotBeReached_GivesNoNumber()
            Dim c As New clContatore("Data Source=127.0.0.1,1;Integrated Security=False;Connect Timeout=2", New cemfuDataSet())
            Assert.Equal(String.Empty, c.GetCounter("Requisito", String.Empty))
        End Sub

        ''' <summary>A counter whose stored values cannot be loaded gives no number, not the first one again.</summary>
        <Fact>
        Public Sub Counter_WhenTheStoredCountersCannotBeLoaded_GivesNoNumber()
            ' The table adapters read their connection string from the program's settings.
            Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            Dim previous As Object = settings("DatabaseConnectionString")
            Try
                settings("DatabaseConnectionString") = "Data Source=127.0.0.1,1;Integrated Security=False;Connect Timeout=2"
                Dim c As New clContatore(CStr(settings("DatabaseConnectionString")), New cemfuDataSet())
                Assert.Equal(String.Empty, c.GetCounter("FascicoloTecnico.CI"))
            Finally
                settings("DatabaseConnectionString") = previous
            End Try
        End Sub

        ''' <summary>Counting the documents by type (here a check list, S60) leaves the technical file's next number as it was.</summary>
        <Fact>
        Public Sub CounterStats_LeaveTheTechnicalFileNumberCounterAsItWas()
            ' Only the stand-in's database is used here, not the program.
            RunBehindTheCheck(Of ProcessTreeRun, Boolean)("tCounterStats", False,
                Function(run, cs, gMacchina)
                    Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
                    Dim previous As Object = settings("DatabaseConnectionString")
                    Try
                        settings("DatabaseConnectionString") = cs
                        Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand("INSERT INTO FascicoloTecnico (GUID, Tipo) VALUES (@g, 'S60')", cn)
                            cmd.Parameters.AddWithValue("@g", Guid.NewGuid())
                            cn.Open()
                            cmd.ExecuteNonQuery()
                        End Using
                        Dim c As New clContatore(cs, New cemfuDataSet())
                        Assert.Equal("000001", c.GetCounter("FascicoloTecnico.CI"))
                        Assert.Equal("000002", c.GetCounter("FascicoloTecnico.CI"))
                        Assert.True(c.Update())
                        ' The program's own document types, as its start counts them.
                        Dim tipo As DataTable = Jallavik.Framework.App.BaseApp.GetResource(Of DataSet)(GetType(Jallavik.Macchine.App.CEMApp).Assembly, "LocalDataSet").Tables("TipoFascicoloTecnico")
                        Dim stats As New clContatore(cs, New cemfuDataSet())
                        stats.GetCounterStats(tipo, Nothing, Nothing)
                        stats.Update()
                        Assert.Equal("000003", New clContatore(cs, New cemfuDataSet()).GetCounter("FascicoloTecnico.CI"))
                    Finally
                        settings("DatabaseConnectionString") = previous
                    End Try
                    Return True
                End Function)
        End Sub

    End Class

End Namespace
