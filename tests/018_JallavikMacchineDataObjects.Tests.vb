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

        ''' <summary>
        ''' Directives the declaration holds but the catalog does not list (one with ID 7, one saved with no ID): ToView
        ''' shows them ticked, and FromView right after, with nothing changed by the user, keeps both saved rows.
        ''' </summary>
        <Fact>
        Public Sub ToViewThenFromView_KeepsSavedDirectivesTheCatalogDoesNotList()
            BaseApp.Current(GetType(FrameworkTestApp)).Start(New String() {})
            Dim ds As New cemfuDataSet()
            Dim gFT = Guid.NewGuid()
            Dim rowFT = ds.FascicoloTecnico.NewFascicoloTecnicoRow()
            rowFT.GUID = gFT
            rowFT.Tipo = "DC3"
            rowFT.Localizzazione = "IT"
            ds.FascicoloTecnico.AddFascicoloTecnicoRow(rowFT)
            AddSaved(ds, gFT, 7, "IT")
            AddSaved(ds, gFT, 8, "IT").SetIDNull()
            ds.AcceptChanges()
            Dim catalog As New DataTable("ReportDC3Properties")
            For Each c In {"Locale", "Tipo", "TipoDocumento", "Ordine", "flObsoleto"}
                catalog.Columns.Add(c, If(c = "flObsoleto", GetType(Boolean), GetType(String)))
            Next

            Using ocmd As New DataObjectCommand("ToView", gFT, "docFTDCDato")
                ocmd.LoadParameters.Configuration("ReportDC3Properties") = catalog
                DocFTDCDato().Execute(ds, ocmd)
                Assert.True(CType(ocmd.ReturnValue, Boolean))
            End Using
            Assert.Equal({True, True}, ds.docFTDCDatoView.Select(Function(r) r.flSelezione).ToArray())
            Using ocmd As New DataObjectCommand("FromView", gFT, "docFTDCDato")
                DocFTDCDato().Execute(ds, ocmd)
                Assert.True(CType(ocmd.ReturnValue, Boolean))
            End Using

            Assert.Null(ds.docFTDCDato.GetChanges())
        End Sub

        ''' <summary>
        ''' FillIndex on the SQL Server stand-in, whose database is made from the schema that 005 ships: the
        ''' "Azienda" data object, given a ";" list of companies as 005's copy and delete run it, indexes those
        ''' found (each with a new GUID) and queues their deletes; the other companies stay out of the index.
        ''' </summary>
        <Fact>
        Public Sub FillIndex_IndexesTheListedCompaniesFromTheDatabase()
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            If app.GlobalLogger Is Nothing Then app.Start(New String() {})
            Dim cs As String = Nothing
            Dim cm As Global.Jallavik.Framework.Data.Sql.clConnectionManager = app.ConnectionMan(app.ConnectionKey)
            Dim previousType = cm.DatabaseType, previous As String = If(cm.MyConnection Is Nothing, Nothing, cm.MyConnection.ConnectionString)
            Using server As Process = StartStandIn("t018", cs)
                Try
                    Dim g1 = Guid.NewGuid(), g2 = Guid.NewGuid(), gOther = Guid.NewGuid()
                    Using cn As New SqlClient.SqlConnection(cs)
                        cn.Open()
                        For Each g In {g1, g2, gOther}
                            Using cmd As New SqlClient.SqlCommand("INSERT INTO Azienda (GUID, RagioneSociale) VALUES (@g, 'Ditta')", cn)
                                cmd.Parameters.AddWithValue("@g", g)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                    End Using
                    ' FillIndex connects through the program's connection manager.
                    cm.DatabaseType = Global.Jallavik.Framework.Data.enDBMSTypes.SQLClient
                    cm.MyConnection.ConnectionString = cs

                    Dim factory As New DataObjectFactory("cemfu.sqlclient", IO.Path.GetDirectoryName(GetType(Global.Jallavik.Macchine.DataObjects.doDocFTDCDato).Assembly.Location))
                    Using ocmd As New DataObjectCommand("FillIndex", g1.ToString() & ";" & g2.ToString(), "Azienda")
                        factory.Create(Of DataSet)("Azienda").Execute(New cemfuDataSet(), ocmd)
                        Dim index = CType(ocmd.ReturnValue, clIndexDataset)
                        Assert.Equal({g1, g2}.OrderBy(Function(g) g), index.IndexTable.Rows.Cast(Of DataRow)().Select(Function(r) CType(r("GUID"), Guid)).OrderBy(Function(g) g))
                        Assert.NotEqual(g1, index.FindReplaceGUID(g1))
                        Assert.Equal(gOther, index.FindReplaceGUID(gOther))
                        Assert.Equal(3, index.DeleteCommandsTable.Rows.Count)
                    End Using
                Finally
                    cm.DatabaseType = previousType
                    If previous IsNot Nothing Then cm.MyConnection.ConnectionString = previous
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' A declaration deleted here that another user already deleted on the SQL Server stand-in: saving it through the
        ''' "docFTDC" data object reports the concurrency conflict through the command instead of throwing out of Update.
        ''' </summary>
        <Fact>
        Public Sub Update_ReportsAConflictOnADeclarationAnotherUserDeleted()
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            If app.GlobalLogger Is Nothing Then app.Start(New String() {})
            Dim cs As String = Nothing
            ' The adapters of 019 read their connection string from the program's settings.
            Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            Dim previous As Object = settings("DatabaseConnectionString")
            Using server As Process = StartStandIn("t018c", cs)
                Try
                    settings("DatabaseConnectionString") = cs
                    ' The declaration as this user loaded it; the database no longer holds it.
                    Dim ds As New cemfuDataSet()
                    Dim rowDC = ds.docFTDC.NewdocFTDCRow()
                    rowDC.GUID = Guid.NewGuid()
                    ds.docFTDC.AdddocFTDCRow(rowDC)
                    ds.AcceptChanges()
                    rowDC.Delete()

                    Dim factory As New DataObjectFactory("cemfu.sqlclient", IO.Path.GetDirectoryName(GetType(Global.Jallavik.Macchine.DataObjects.doDocFTDCDato).Assembly.Location))
                    Using ocmd As New DataObjectCommand("Update", Nothing, "docFTDC")
                        factory.Create(Of DataSet)("docFTDC").Update(ds, ocmd)
                        Assert.IsType(Of DBConcurrencyException)(ocmd.LastException)
                        Assert.Equal(Enums.enDataObjectCommandState.Aborted, ocmd.CommandState)
                    End Using
                Finally
                    settings("DatabaseConnectionString") = previous
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Text templates as 005's frmToolModelli saves them through the "UtenteConfigurazione" data object, on the SQL Server
        ''' stand-in: a user's template, loaded with GetModelli, edited and saved again with SetModelli keyed by that user, stays
        ''' the user's; and a save that fails (the server gone) hands its error on in the caller's command.
        ''' </summary>
        <Fact>
        Public Sub SetModelli_KeepsAUsersTemplateTheirsAndReportsAFailedSave()
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            If app.GlobalLogger Is Nothing Then app.Start(New String() {})
            Dim cs As String = Nothing
            Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            Dim previous As Object = settings("DatabaseConnectionString")
            Dim doUser = New DataObjectFactory("cemfu.sqlclient", IO.Path.GetDirectoryName(GetType(Global.Jallavik.Macchine.DataObjects.doDocFTDCDato).Assembly.Location)).Create(Of DataSet)("UtenteConfigurazione")
            Dim gUser = Guid.NewGuid(), gModel = Guid.NewGuid()
            ' The window's TextModels DataSet, and one run of a command on it as the window runs it.
            Dim models = Function() As DataSet
                             Dim dsM As New DataSet("TextModels")
                             Dim tbl = dsM.Tables.Add("TextModels")
                             tbl.Columns.Add("GUID", GetType(Guid))
                             tbl.Columns.Add("ID", GetType(Integer))
                             For Each c In {"Tipo", "CI", "DS", "DSTXT"}
                                 tbl.Columns.Add(c, GetType(String))
                             Next
                             tbl.PrimaryKey = {tbl.Columns("GUID")}
                             Return dsM
                         End Function
            Dim run = Function(name As String, dsCEM As cemfuDataSet, dsM As DataSet) As DataObjectCommand
                          Dim ocmd As New DataObjectCommand(name, gUser, "UtenteConfigurazione")
                          ocmd.ReturnValue = dsM
                          doUser.Execute(dsCEM, ocmd)
                          Return ocmd
                      End Function
            Using server As Process = StartStandIn("t018m", cs)
                Try
                    settings("DatabaseConnectionString") = cs
                    ' The user writes a new template, then opens the window again and edits it.
                    Dim dsNew = models()
                    dsNew.Tables("TextModels").Rows.Add(gModel, 1, "TXT", "Saluti", "Cordiali saluti", "Cordiali saluti")
                    Assert.Null(run("SetModelli", New cemfuDataSet(), dsNew).LastException)
                    Dim dsCEM As New cemfuDataSet(), dsEdit = models()
                    run("GetModelli", dsCEM, dsEdit)
                    dsEdit.Tables("TextModels").Rows.Find(gModel)("DS") = "Distinti saluti"
                    Assert.Null(run("SetModelli", dsCEM, dsEdit).LastException)
                    Using cn As New SqlClient.SqlConnection(cs), cmd As New SqlClient.SqlCommand("SELECT GUIDP_Utente FROM UtenteConfigurazione WHERE GUID = @g", cn)
                        cmd.Parameters.AddWithValue("@g", gModel)
                        cn.Open()
                        Assert.Equal(CObj(gUser), cmd.ExecuteScalar())
                    End Using

                    ' The server goes away before the next save.
                    server.Kill()
                    server.WaitForExit()
                    dsEdit.Tables("TextModels").Rows.Find(gModel)("DS") = "Saluti"
                    Assert.NotNull(run("SetModelli", dsCEM, dsEdit).LastException)
                Finally
                    settings("DatabaseConnectionString") = previous
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Starts the SQL Server stand-in (built with the solution, above the tests' folder) on a new database in a new
        ''' folder named after sFolder, with the shipped schema, and waits until it listens; cs is its connection string.
        ''' </summary>
        Private Shared Function StartStandIn(sFolder As String, ByRef cs As String) As Process
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            Dim port As Integer = FreePort()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}"" --schema ""{3}""",
                                               IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port,
                                               IO.Path.Combine(NewTempFolder(sFolder), "cem.sqlite"), IO.Path.Combine(root.FullName, "005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"))
            cs = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
            Dim server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
            Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
            Return server
        End Function

        Private Shared Function FreePort() As Integer
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Return port
        End Function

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
