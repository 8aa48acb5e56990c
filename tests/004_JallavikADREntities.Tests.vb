Imports System.Data.SQLite
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>The smallest application the framework needs to hand out connection managers, logger and events.</summary>
    Public Class AdrEntitiesTestApp
        Inherits BaseApp

        Public Overrides ReadOnly Property WindowsTitle As String
            Get
                Return "ADR tests"
            End Get
        End Property

        Public Overrides ReadOnly Property ProductInternalCode As String
            Get
                Return "ADRTEST"
            End Get
        End Property

        Public Overrides ReadOnly Property DatabaseInternalCode(iDatabaseVersion As Integer) As String
            Get
                Return "ADRTEST"
            End Get
        End Property

        Public Overrides Function StartWindowsFormApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function StartConsoleApplication(args() As String) As Integer
            Return 0
        End Function

        Public Overrides Function WindowsFormApplicationLoop() As Boolean
            Return True
        End Function

        ''' <summary>The running application (this one unless another test made its own first), started once.</summary>
        Public Shared Function Ensure() As BaseApp
            Dim app As BaseApp = BaseApp.Current(GetType(AdrEntitiesTestApp))
            If app.GlobalLogger Is Nothing Then app.Start(New String() {})
            Return app
        End Function
    End Class

    ''' <summary>004: ADR's main database through the adrman context on SQLite, as ADRApp opens it.</summary>
    Public Class AdrEntitiesTests

        ''' <summary>A SQLite main database holding the tables the test touches.</summary>
        Friend Shared Function NewMainDatabase(prefix As String, ParamArray createTables() As String) As String
            Dim file = IO.Path.Combine(TestSupport.NewTempFolder(prefix), "adrman.sqlite")
            Using cn As New SQLiteConnection("Data Source=" & file)
                cn.Open()
                For Each sStatement In createTables
                    Using cmd = cn.CreateCommand()
                        cmd.CommandText = sStatement
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
            Return file
        End Function

        ''' <summary>A connection manager of the running application set to SQLite on the file, with adrman's factory.</summary>
        Friend Shared Function MainConnection(key As String, file As String) As clConnectionManager
            Dim app = AdrEntitiesTestApp.Ensure()
            clConnectionManager.DbContextFactoryDefaultType = GetType(adrmanDbContextFactory)
            Dim cnn As clConnectionManager = app.ConnectionMan(key)
            cnn.DatabaseType = enDBMSTypes.SQLite
            ' GUIDs as text, as ADR's own main connection keeps them: EF keeps the commands it made for the process
            cnn.MyConnection.ConnectionString = "Data Source=" & file & ";binaryguid=False"
            Return cnn
        End Function

        <Fact>
        Public Sub AdrmanSavesAnAziendaAndReadsItBack()
            Dim file = NewMainDatabase("adrman",
                "CREATE TABLE Azienda (GUID UNIQUEIDENTIFIER PRIMARY KEY, Stato CHAR(3), NomeImpresa TEXT, CapoImpresa TEXT, PIVA TEXT, MTCT TEXT, " &
                "Tel TEXT, Fax TEXT, Sito TEXT, Email TEXT, GUID_Logo UNIQUEIDENTIFIER)")
            Dim cnn = MainConnection("adrman-entities", file)
            Dim gAzienda = Guid.NewGuid()

            Using adr As adrman = cnn.DbContextFactory.Create()
                adr.Azienda.Add(New Azienda With {.GUID = gAzienda, .Stato = "ABI", .NomeImpresa = "Trasporti Rossi", .PIVA = "01234567890", .Email = "info@example.com"})
                Assert.Equal(1, adr.SaveChanges())
            End Using

            Using adr As adrman = cnn.DbContextFactory.Create()
                Dim azienda = adr.Azienda.Single(Function(a) a.GUID = gAzienda)
                Assert.Equal("Trasporti Rossi", azienda.NomeImpresa)
                Assert.Equal("01234567890", azienda.PIVA)
                Assert.Equal("ABI", azienda.Stato)
                Assert.Null(azienda.GUID_Logo)
            End Using
        End Sub

        ''' <summary>The code proposed for a new document follows the highest of its series, also after one was deleted.</summary>
        <Fact>
        Public Sub GetDefaultCI_AfterADeletedDocument_ProposesAFreeCode()
            Dim file = NewMainDatabase("adrman-ci",
                "CREATE TABLE Doc (GUID UNIQUEIDENTIFIER PRIMARY KEY, GUIDP_Azienda UNIQUEIDENTIFIER, GUIDP_Consulente UNIQUEIDENTIFIER, " &
                "Stato TEXT, dtDoc DATETIME, Tipo TEXT NOT NULL, CI TEXT, Revisione TEXT, DS TEXT)")
            Dim cnn = MainConnection("adrman-ci", file)
            Dim dt As New Date(2024, 3, 1)

            Using adr As adrman = cnn.DbContextFactory.Create()
                ' REL/2024-0002 was deleted: 0001 and 0003 remain
                For Each sCI In {"REL/2024-0001", "REL/2024-0003"}
                    adr.Doc.Add(New Doc With {.GUID = Guid.NewGuid(), .Stato = "ABI", .dtDoc = dt, .Tipo = "REL", .CI = sCI})
                Next
                Assert.Equal(2, adr.SaveChanges())
                Assert.Equal("REL/2024-0004", adr.GetDefaultCI(New Doc With {.Tipo = "REL", .dtDoc = dt}))
            End Using
        End Sub

        ''' <summary>A vehicle known by its plate alone is copied, as the archive's Copy and Paste do, with the copy's number on a plate that still fits.</summary>
        <Fact>
        Public Sub Copy_AVehicleWithAPlateOnly_SavesTheCopy()
            Dim file = NewMainDatabase("adrman-copy", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Resources", "adrman.sql")))
            Dim cnn = MainConnection("adrman-copy", file)
            Dim gAzienda = Guid.NewGuid()
            Dim veicolo As Veicolo

            Using adr As adrman = cnn.DbContextFactory.Create()
                adr.Azienda.Add(New Azienda With {.GUID = gAzienda, .Stato = "ABI", .NomeImpresa = "Trasporti Rossi"})
                adr.Veicolo.Add(New Veicolo With {.GUID = Guid.NewGuid(), .GUIDP_Azienda = gAzienda, .Stato = "ABI", .Targa = "AB123CD",
                                .GUID_TipoVeicolo = New Guid("04832479-d9fd-4436-99d7-7a6b53469c87")})
                adr.SaveChanges()
                veicolo = adr.Veicolo.Single()
            End Using
            ' as the archive's Paste does for each copied element
            veicolo.UseDefaultDelegate = True

            Assert.NotNull(New Global.Jallavik.ADR.Entities.Utilities.ManEntityMigrator().Copy(cnn, cnn, {veicolo}))

            Using adr As adrman = cnn.DbContextFactory.Create()
                Dim targhe = adr.Veicolo.Select(Function(v) v.Targa).ToList()
                Assert.Equal(2, targhe.Count)
                Assert.All(targhe, Sub(t) Assert.True(t.Length <= 10, t))
            End Using
        End Sub

        ''' <summary>The parameters set on the query generator narrow the list that the query name alone asks for.</summary>
        <Fact>
        Public Sub QueryByNameKeepsTheParametersSetBefore()
            Dim file = NewMainDatabase("adrman-query",
                "CREATE TABLE Doc (GUID UNIQUEIDENTIFIER PRIMARY KEY, GUIDP_Azienda UNIQUEIDENTIFIER, GUIDP_Consulente UNIQUEIDENTIFIER, " &
                "Stato TEXT, dtDoc DATETIME, Tipo TEXT NOT NULL, CI TEXT, Revisione TEXT, DS TEXT)")
            Dim gAzienda = Guid.NewGuid()
            Using adr As adrman = MainConnection("adrman-query", file).DbContextFactory.Create()
                For Each g In {gAzienda, Guid.NewGuid()}
                    adr.Doc.Add(New Doc With {.GUID = Guid.NewGuid(), .GUIDP_Azienda = g, .Stato = "ABI", .Tipo = "REL"})
                Next
                adr.SaveChanges()
                Dim gen As New Global.Jallavik.ADR.Entities.Utilities.ManLinqQueryGenerator(adr) With {.Parameters = New Dictionary(Of String, Object) From {{"GuidAzienda", gAzienda}}}
                Assert.Single(gen.GenerateQueries("Doc")(0).Cast(Of Object)())
            End Using
        End Sub

    End Class

End Namespace
