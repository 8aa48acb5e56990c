Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Data.Entity.Infrastructure
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Forms.Documents
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>007: ADR's document windows, found and opened by entity name and saved through their own save path.</summary>
    Public Class AdrFormsTests

        ''' <summary>
        ''' A SQLite main database holding every table of adrman's store model, behind the running application's
        ''' connection key (the key the document windows read when nothing else is handed to them).
        ''' </summary>
        Private Shared Function NewAdrmanDatabase() As clConnectionManager
            Dim key = "adrforms-" & Guid.NewGuid().ToString("N")
            Dim cnn = AdrEntitiesTests.MainConnection(key, AdrEntitiesTests.NewMainDatabase("adrforms"))
            BaseApp.Current.ConnectionKey = key
            Using adr As adrman = cnn.DbContextFactory.Create()
                Dim workspace = CType(adr, IObjectContextAdapter).ObjectContext.MetadataWorkspace
                Dim container = workspace.GetItems(Of EntityContainer)(DataSpace.SSpace).Single()
                For Each es In container.BaseEntitySets.OfType(Of EntitySet)()
                    Dim cols = es.ElementType.Properties.Select(Function(p) String.Format("""{0}"" {1}", p.Name, p.TypeUsage.EdmType.Name))
                    Dim keys = es.ElementType.KeyMembers.Select(Function(k) """" & k.Name & """")
                    adr.Database.ExecuteSqlCommand(String.Format("CREATE TABLE ""{0}"" ({1}, PRIMARY KEY ({2}))",
                                                                 If(es.Table, es.Name), String.Join(", ", cols), String.Join(", ", keys)))
                Next
            End Using
            Return cnn
        End Function

        ''' <summary>ADR's data database, made from the schema ADR ships (Resources/adrdata.sql), behind the data TableAdapters.</summary>
        Private Shared Sub NewAdrdataDatabase()
            Dim file = IO.Path.Combine(TestSupport.NewTempFolder("adrforms-data"), "adrdata.sqlite")
            Dim sScript = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmDocScheda).Assembly.Location), "Resources", "adrdata.sql")
            Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & file)
                cn.Open()
                Using cmd As New System.Data.SQLite.SQLiteCommand(IO.File.ReadAllText(sScript), cn)
                    cmd.ExecuteNonQuery()
                End Using
            End Using
            Global.Jallavik.ADR.Datasets.My.MySettings.Default("adrdataConnectionString") = "Data Source=" & file
        End Sub

        ''' <summary>The program's window manager on the folder that holds JallavikADRForms.dll, as ADR's WinManager reads its own.</summary>
        Private Shared Function ProgramFormManager() As FormManager
            AdrEntitiesTestApp.Ensure()
            ' The icon manager ADRApp's proInit installs before any window opens
            Jallavik.Framework.UI.Icons.absIconManager.Current = New Global.Jallavik.ADR.Icons.clIconManager
            ' The locale tables ADRApp reads at its start (its LocalDataSet), beside the test application's own
            ' (a MenuLayout table that an earlier test's menu manager made, with column types of its own, gives way to ADR's)
            If BaseApp.Current.LocaleDataSet.Tables.Contains("MenuLayout") Then BaseApp.Current.LocaleDataSet.Tables.Remove("MenuLayout")
            BaseApp.Current.LocaleDataSet.Merge(BaseApp.GetResource(Of DataSet)(GetType(Global.Jallavik.ADR.App.ADRApp).Assembly, "LocalDataSet"))
            ' The HTML helper ADRApp registers at its start, which the summary panels of the windows draw with
            Jallavik.Framework.UI.HtmlRenderer.BaseHtmlRenderingHelper.SetCurrent(GetType(Jallavik.ADR.Core.UI.HtmlRenderer.ADRHtmlRenderingHelper))
            Return New FormManager(IO.Path.GetDirectoryName(GetType(frmDocScheda).Assembly.Location))
        End Function

        ''' <summary>Opens a document window the way FormManager.OpenDOC does (hand on the arguments, Init, Sync).</summary>
        Private Shared Function OpenDocument(fm As FormManager, sObject As String, gObject As Guid) As Form
            Dim frm = fm.CreateForm(sObject & ".doc")
            CType(frm, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters = New OpenDocFormEventArgs(sObject, gObject)
            Dim crud = CType(frm, IDataCRUDOperations)
            Assert.True(crud.Init(), sObject & ": Init")
            Assert.True(crud.Sync(), sObject & ": Sync")
            Return frm
        End Function

        <Fact>
        Public Sub TheProgramFindsEachDocumentWindowByItsEntityName()
            Dim fm = ProgramFormManager()

            ' The names mdiMain, the archive panels and the document windows open.
            For Each sKey In {"Etichetta.doc", "Materia.doc", "DocManager.doc", "RSS.doc", "fraImportExportLog.doc", "docScheda.doc",
                              "docScheda.Wizard.ONU.doc", "DocEsenzione.doc", "Doc.ESE.doc", "DocRicerca.doc", "Doc.CLA.doc",
                              "DocProcedura.doc", "DocRelazioneIncidente.doc", "Trasporto.doc", "Consulente.pro", "Veicolo.pro",
                              "Trasporto.pro", "DocEsenzione.pro", "ONUDocEsenzione.tool", "docScheda.Wizard.ONU.pro"}
                Assert.True(fm.FormTypes.ContainsKey(sKey.ToLowerInvariant), sKey)
            Next
            Assert.Same(GetType(frmDocEsenzione), fm.FormTypes("doc.ese.doc"))
            Assert.Contains(fm.FormDescription, Function(d) d.Entity = "DocProcedura.doc")
            Assert.Throws(Of ArgumentException)(Function() fm.CreateForm("Nessuno.doc"))
        End Sub

        ''' <summary>One document of each kind: stored, opened by its window, changed, saved by the window, read again.</summary>
        <Theory>
        <InlineData("docScheda")>
        <InlineData("DocEsenzione")>
        <InlineData("DocProcedura")>
        <InlineData("DocRicerca")>
        <InlineData("DocRelazioneIncidente")>
        <InlineData("Trasporto")>
        Public Sub EachDocumentIsSavedAndReloadedByItsWindow(sObject As String)
            Dim fm = ProgramFormManager()
            Dim cnn = NewAdrmanDatabase()
            NewAdrdataDatabase()
            Dim gDoc = Guid.NewGuid(), gItem = Guid.NewGuid()

            Using adr As adrman = cnn.DbContextFactory.Create()
                ' Complete as the windows require it (a company, a consultant where they ask for one)
                adr.Doc.Add(New Doc With {.GUID = gDoc, .Stato = "ABI", .Tipo = "DOC", .CI = "D-001", .DS = "Prova", .dtDoc = Date.Today,
                                          .GUIDP_Azienda = Guid.NewGuid(), .GUIDP_Consulente = Guid.NewGuid()})
                Select Case sObject
                    Case "docScheda" : adr.DocScheda.Add(New DocScheda With {.GUID = gItem, .GUIDP_Doc = gDoc, .Localizzazione = "it"})
                    Case "DocEsenzione" : adr.DocEsenzione.Add(New DocEsenzione With {.GUID = gItem, .GUIDP_Doc = gDoc, .Localizzazione = "it"})
                    Case "DocProcedura" : adr.DocProcedura.Add(New DocProcedura With {.GUID = gItem, .GUIDP_Doc = gDoc, .Localizzazione = "it", .Titolo = "Carico"})
                    Case "DocRicerca" : adr.DocRicerca.Add(New DocRicerca With {.GUID = gItem, .GUIDP_Doc = gDoc, .Localizzazione = "it"})
                    Case "DocRelazioneIncidente" : adr.DocRelazioneIncidente.Add(New DocRelazioneIncidente With {.GUID = gItem, .GUIDP_Doc = gDoc, .Localizzazione = "it"})
                    Case "Trasporto" : adr.Trasporto.Add(New Trasporto With {.GUID = gItem, .Stato = "ABI", .CI = "T-001", .Tipo = "TRA", .GUIDP_Azienda = Guid.NewGuid(), .dtInizio = Date.Today, .dtFine = Date.Today.AddDays(1)})
                End Select
                adr.SaveChanges()
            End Using

            Dim sText = "Salvato dalla finestra " & sObject
            Using frm = OpenDocument(fm, sObject, gItem)
                Dim current As Object = CType(frm, Object).Current
                Assert.Equal(gItem, CType(current.GUID, Guid))
                Select Case sObject
                    Case "docScheda" : current.InfoEmergenza = sText
                    Case "DocEsenzione", "DocRicerca" : current.UltInformazioni = sText
                    Case "DocProcedura" : current.Note = sText
                    Case "DocRelazioneIncidente" : current.NominativoTrasportatore = sText
                    Case "Trasporto" : current.DS = sText
                End Select
                Assert.True(CType(frm, IDataCRUDOperations).UpdateItem(), sObject & ": UpdateItem")
            End Using

            Using frm = OpenDocument(fm, sObject, gItem)
                Dim current As Object = CType(frm, Object).Current
                Dim sSaved As String
                Select Case sObject
                    Case "docScheda" : sSaved = current.InfoEmergenza
                    Case "DocEsenzione", "DocRicerca" : sSaved = current.UltInformazioni
                    Case "DocProcedura" : sSaved = current.Note
                    Case "DocRelazioneIncidente" : sSaved = current.NominativoTrasportatore
                    Case Else : sSaved = current.DS
                End Select
                Assert.Equal(sText, sSaved)
            End Using
        End Sub

        <Fact>
        Public Sub ADocumentThatIsNotStoredDoesNotOpen()
            Dim fm = ProgramFormManager()
            NewAdrmanDatabase()

            Using frm = fm.CreateForm("DocEsenzione.doc")
                CType(frm, IFormManagerSupport(Of OpenDocFormEventArgs)).Parameters = New OpenDocFormEventArgs("DocEsenzione", Guid.NewGuid())
                Dim crud = CType(frm, IDataCRUDOperations)
                Assert.True(crud.Init())
                Assert.False(crud.Sync())
                ' The exemption window never makes a new record itself.
                Assert.False(crud.NewItem())
            End Using
        End Sub

    End Class

End Namespace
