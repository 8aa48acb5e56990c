' Tests the machinery program's database patches against a local server process, one per test
' instance. The constructor locates SqlServerStandIn.exe above the test folder, starts it under
' mono on a free port with its own SQLite file, and waits for it to listen. It also makes sure an
' application with a logger is running. Each test creates its tables with Execute or CreateTable,
' hands a patch a manager from ConnectionManager, calls RunFix, and reads the result back through
' Titles or the typed table adapters. Package-based tests write their zip or script into the base
' directory, point the datasets' settings at the server for the run, and restore the setting and
' delete the file in Finally.
Imports System.Data.SqlClient
Imports Xunit
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data

Namespace Jallavik.Tests

    ''' <summary>
    ''' Tests of 014 JallavikMacchineUpdates: the machinery program's database patches, run as the
    ''' autofixer runs them (connection manager handed in, then RunFix) on the SQL Server stand-in.
    ''' </summary>
    Public Class MacchineUpdatesTests
        Implements IDisposable

        ''' <summary>
        ''' The four GUIDs the retitle patch looks for. The patch 27 test leaves index 1 out of its
        ''' seeded table, so it can check that a missing sign is not created.
        ''' </summary>
        Private Shared ReadOnly SignGuids As Guid() = {New Guid("668EF311-AA08-4BFB-940B-56F01CB278B3"),
                                                        New Guid("D2C27529-6F42-4401-972E-6694CCD86145"),
                                                        New Guid("0E0546C4-B130-41CE-A3B7-BD18B6EBEC68"),
                                                        New Guid("7D5B9E30-6500-4F41-8D5A-DA80D024FF82")}

        ''' <summary>
        ''' xUnit builds a new instance for each test, so each test gets a new temp folder and,
        ''' through --db, an empty database of its own.
        ''' </summary>
        Private ReadOnly folder As String = NewTempFolder("t014")
        Private ReadOnly server As Process
        Private ReadOnly connectionString As String

        Public Sub New()
            ' The port comes from FreePort and is handed to the server on its command line; the
            ' connection string below uses the same port.
            Dim port As Integer = FreePort()
            ' The stand-in is built with the solution: stubs/SqlServer/bin/Debug, above the test's folder.
            Dim exe As String = Nothing
            ' Ancestors are searched from the base directory upward, nearest first. The loop ends
            ' at the first folder holding the executable or when Parent runs out at the root.
            Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            While dir IsNot Nothing AndAlso exe Is Nothing
                Dim candidate As String = IO.Path.Combine(dir.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe")
                If IO.File.Exists(candidate) Then exe = candidate
                dir = dir.Parent
            End While
            ' The server runs under mono. Its path and database file are quoted because they may
            ' contain spaces. Standard output is redirected so the next line can wait on it.
            server = Process.Start(New ProcessStartInfo("mono", String.Format("""{0}"" --port {1} --db ""{2}""", exe, port, IO.Path.Combine(folder, "cem.sqlite"))) With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
            ' This blocks until the server prints its first line, so no connection is attempted
            ' before it listens.
            server.StandardOutput.ReadLine() ' "listening on ..."
            connectionString = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cem;User ID=sa;Password=cem", port)
            ' The program the patches log through (017's test program).
            Dim app As BaseApp = BaseApp.Current(GetType(FrameworkTestApp))
            ' Start runs only when no logger exists yet, so an application already started by
            ' another test is reused; the patches log through it.
            If app.GlobalLogger Is Nothing Then app.Start(New String() {})
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Kill throws on a process that has already exited, hence the HasExited check before
            ' it.
            If Not server.HasExited Then server.Kill()
            server.Dispose()
        End Sub

        Private Shared Function FreePort() As Integer
            ' Binding to port 0 lets the operating system pick a free port. It is read from
            ' LocalEndpoint after Start, and Stop releases it for the server to take.
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Return port
        End Function

        Private Sub Execute(sql As String, ParamArray args() As Object)
            Using cn As New SqlConnection(connectionString), cmd As New SqlCommand(sql, cn)
                For i As Integer = 0 To args.Length - 2 Step 2
                    cmd.Parameters.AddWithValue(CStr(args(i)), args(i + 1))
                Next
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Function Titles() As Dictionary(Of Guid, String)
            Dim result As New Dictionary(Of Guid, String)
            ' GetString on column 1 throws on NULL, so every row seeded into norCartello carries a
            ' title.
            Using cn As New SqlConnection(connectionString), cmd As New SqlCommand("SELECT GUID, Titolo FROM norCartello", cn)
                cn.Open()
                Using r As SqlDataReader = cmd.ExecuteReader()
                    While r.Read()
                        result(r.GetGuid(0)) = r.GetString(1)
                    End While
                End Using
            End Using
            Return result
        End Function

        ''' <summary>The connection manager the autofixer hands to each patch, pointed at the stand-in.</summary>
        Private Function ConnectionManager() As Sql.clConnectionManager
            ' The new GUID makes each call's key distinct, so every patch gets its own connection
            ' manager, set to SQL Client and to this test's server.
            Dim cm As Sql.clConnectionManager = BaseApp.Current.ConnectionMan("t014_" & Guid.NewGuid().ToString("N"))
            cm.DatabaseType = enDBMSTypes.SQLClient
            cm.MyConnection.ConnectionString = connectionString
            Return cm
        End Function

        ''' <summary>
        ''' Patch 27 retitles the four system signs 3.1.7 and 3.1.8 (two English, two Italian) by
        ''' GUID; it succeeds when at least one is found, and leaves every other sign alone.
        ''' </summary>
        <Fact>
        Public Sub Patch027_RetitlesTheSystemSignsThatArePresent()
            ' The table has only the two columns that Titles reads.
            Execute("CREATE TABLE norCartello (GUID uniqueidentifier NOT NULL PRIMARY KEY, Titolo nvarchar(255) NULL)")
            Dim other As Guid = Guid.NewGuid()
            ' Three of the four sign GUIDs are seeded, plus one unrelated GUID, all titled
            ' 'vecchio'.
            For Each g As Guid In {SignGuids(0), SignGuids(2), SignGuids(3), other}
                Execute("INSERT INTO norCartello (GUID, Titolo) VALUES (@g, 'vecchio')", "@g", g)
            Next

            Dim patch As New Global.Jallavik.Macchine.Updates.patchDB_027_458 With {.ConnectionMan = ConnectionManager()}
            Assert.True(patch.RunFix())

            Dim t = Titles()
            Assert.Equal("Adjust the pieces support according to the wear of the grinding wheel", t(SignGuids(0)))
            Assert.Equal("Regolare il poggia-pezzi secondo l'usura della mola", t(SignGuids(2)))
            Assert.Equal("Regolare il poggia-pezzi secondo l'usura della mola", t(SignGuids(3)))
            Assert.Equal("vecchio", t(other))
            Assert.False(t.ContainsKey(SignGuids(1)))
            ' ItemCurrent is expected to be 4, the count of SignGuids, even though only three of
            ' them were present.
            Assert.Equal(4, patch.ItemCurrent)

            ' A database without any of the signs: nothing to mend, and the patch reports it.
            Execute("DELETE FROM norCartello WHERE GUID <> @g", "@g", other)
            ' Only the unrelated row is left, so none of the four signs is found and RunFix is
            ' expected to return False.
            Assert.False(patch.RunFix())
        End Sub

        ''' <summary>
        ''' Patch 61 imports the Requisito rows of its package UPD000061.zip (a zipped DataSet, in the
        ''' program folder) through the cemfuDataSet adapters: a row already in the database is
        ''' updated, a new one added, and each gets its Statistiche entry stamped with the patch's user.
        ''' </summary>
        <Fact>
        Public Sub Patch061_ImportsThePackagedRowsWithTheirStatistics()
            ' The typed DataSet serves twice: its tables give CreateTable the schema, and it is
            ' the target of the adapters' Fill after the patch runs.
            Dim cem As New Global.Jallavik.Macchine.Datasets.cemfuDataSet
            CreateTable(cem.Requisito)
            CreateTable(cem.Statistiche)
            Dim gOld As Guid = Guid.NewGuid(), gNew As Guid = Guid.NewGuid(), gNorma As Guid = Guid.NewGuid()
            ' This row is already stored with its own Statistiche entry: 0 imports and 3
            ' modifications, created and modified by 'CEM'. The patch's update shows up against
            ' these values.
            Execute("INSERT INTO Requisito (GUID, GUIDP_Norma, CI, Titolo) VALUES (@g, @n, '2.4.1', 'vecchio')", "@g", gOld, "@n", gNorma)
            Execute("INSERT INTO Statistiche (GUID, ContatoreEsportazioni, ContatoreImportazioni, ContatoreModifiche, Tabella, UtenteCreazioneCI, UtenteModificaCI) VALUES (@g, 0, 0, 3, 'Requisito', 'CEM', 'CEM')", "@g", gOld)

            ' The package: a DataSet written as XML with its schema, zipped.
            Dim pkg As New DataSet("UPD000061")
            Dim t As DataTable = pkg.Tables.Add("Requisito")
            t.Columns.Add("GUID", GetType(Guid))
            t.Columns.Add("GUIDP_Norma", GetType(Guid))
            t.Columns.Add("CI", GetType(String))
            t.Columns.Add("Titolo", GetType(String))
            t.Rows.Add(gOld, gNorma, "2.4.1", "Dispositivi di protezione")
            t.Rows.Add(gNew, gNorma, "4.1.1", "Definizioni")
            ' The zip is written where the patch is expected to look, and deleted again in
            ' Finally.
            Dim zipPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UPD000061.zip")
            Using zip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(zipPath))
                zip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("UPD000061.xml"))
                ' WriteSchema stores the column types with the data, so GUID columns read back as
                ' Guid and not as text.
                pkg.WriteXml(zip, XmlWriteMode.WriteSchema)
            End Using

            ' The adapters of 019 read their connection string from the program's settings.
            Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            Dim previous As Object = settings("DatabaseConnectionString")
            settings("DatabaseConnectionString") = connectionString
            Try
                Dim patch As New Global.Jallavik.Macchine.Updates.patchDB_061_4230750 With {.ConnectionMan = ConnectionManager()}
                Assert.True(patch.RunFix())
                Assert.Equal(4, patch.ItemCurrent)

                ' Both adapters are created after the setting was changed, so they read this
                ' test's connection string.
                Using ta As New Global.Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.RequisitoTableAdapter, taStat As New Global.Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter
                    ta.Fill(cem.Requisito)
                    taStat.Fill(cem.Statistiche)
                End Using
            Finally
                ' Restoring in Finally means a failed assertion inside Try still leaves the
                ' setting and the base directory as they were.
                settings("DatabaseConnectionString") = previous
                IO.File.Delete(zipPath)
            End Try
            Assert.Equal("Dispositivi di protezione", cem.Requisito.FindByGUID(gOld).Titolo)
            Assert.Equal("4.1.1", cem.Requisito.FindByGUID(gNew).CI)
            Assert.Equal(gNorma, cem.Requisito.FindByGUID(gNew).GUIDP_Norma)
            Dim statOld = cem.Statistiche.FindByGUID(gOld), statNew = cem.Statistiche.FindByGUID(gNew)
            ' The stored row goes from 0 to 1 imports and from 3 to 4 modifications. It keeps its
            ' creator 'CEM' and gets the modifier "CEM4230750", the patch class's trailing number
            ' after "CEM".
            Assert.Equal({1, 4}, {statOld.ContatoreImportazioni, statOld.ContatoreModifiche})
            Assert.Equal({"CEM", "CEM4230750"}, {statOld.UtenteCreazioneCI, statOld.UtenteModificaCI})
            ' A row new to the database starts at 1 import and 1 modification, with both users
            ' stamped and Tabella set to the table name.
            Assert.Equal({1, 1}, {statNew.ContatoreImportazioni, statNew.ContatoreModifiche})
            Assert.Equal({"CEM4230750", "CEM4230750", "Requisito"}, {statNew.UtenteCreazioneCI, statNew.UtenteModificaCI, statNew.Tabella})
        End Sub

        ''' <summary>
        ''' Patch 14 imports a requirement missing from the database; a statistics row already stored
        ''' for its GUID keeps its creation user and date, and only its modification is stamped.
        ''' </summary>
        <Fact>
        Public Sub Patch014_KeepsTheCreationOfAStoredStatisticsRow()
            Dim cem As New Global.Jallavik.Macchine.Datasets.cemfuDataSet
            CreateTable(cem.Norma)
            CreateTable(cem.Requisito)
            CreateTable(cem.Statistiche)
            Dim gReq As Guid = Guid.NewGuid(), created As New Date(2015, 3, 1)
            ' This Statistiche row exists with no Requisito row, and both its dates are set to a
            ' fixed value. The test can then tell creation fields that were kept from ones that
            ' were overwritten.
            Execute("INSERT INTO Statistiche (GUID, ContatoreEsportazioni, ContatoreImportazioni, ContatoreModifiche, Tabella, UtenteCreazioneCI, UtenteModificaCI, dtCreazione, dtModifica) VALUES (@g, 0, 1, 2, 'Requisito', 'CEM', 'CEM', @d, @d)", "@g", gReq, "@d", created)
            Dim pkg As New DataSet("UPD000014")
            ' Norma is present in the package but holds no columns beyond GUID and no rows.
            pkg.Tables.Add("Norma").Columns.Add("GUID", GetType(Guid))
            Dim t As DataTable = pkg.Tables.Add("Requisito")
            t.Columns.AddRange({New DataColumn("GUID", GetType(Guid)), New DataColumn("CI"), New DataColumn("NodoSX", GetType(Integer))})
            t.Rows.Add(gReq, "1.1.1", 1)
            Dim zipPath As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UPD000014.ZIP")
            Using zip As New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(IO.File.Create(zipPath))
                zip.PutNextEntry(New ICSharpCode.SharpZipLib.Zip.ZipEntry("UPD000014.xml"))
                pkg.WriteXml(zip, XmlWriteMode.WriteSchema)
            End Using

            Dim settings = CType(Type.GetType("Jallavik.Macchine.Datasets.My.MySettings, JallavikMacchineDatasets", True).GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
            Dim previous As Object = settings("DatabaseConnectionString")
            settings("DatabaseConnectionString") = connectionString
            Try
                Dim patch As New Global.Jallavik.Macchine.Updates.patchDB_014_430 With {.ConnectionMan = ConnectionManager()}
                Assert.True(patch.RunFix())
                Using taStat As New Global.Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.StatisticheTableAdapter
                    taStat.Fill(cem.Statistiche)
                End Using
            Finally
                settings("DatabaseConnectionString") = previous
                IO.File.Delete(zipPath)
            End Try
            Dim stat = cem.Statistiche.FindByGUID(gReq)
            ' For this patch the stamped modifier is "JallavikMacchine430", the product name plus
            ' the class's trailing number, while the creator 'CEM' survives.
            Assert.Equal({"CEM", "JallavikMacchine430"}, {stat.UtenteCreazioneCI, stat.UtenteModificaCI})
            Assert.Equal(created, stat.dtCreazione)
        End Sub

        ''' <summary>Patch 49 reports a failed table script, so the autofixer does not record it as applied.</summary>
        <Fact>
        Public Sub Patch049_FailsWhenItsScriptFails()
            ' The table already has a GUID column, so the script's ADD GUID fails on the server.
            Execute("CREATE TABLE docFTLM (GUID uniqueidentifier NOT NULL PRIMARY KEY)")
            Dim script As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UPD000049a.SQL")
            IO.File.WriteAllText(script, "ALTER TABLE docFTLM ADD GUID uniqueidentifier NULL")
            Try
                Dim patch As New Global.Jallavik.Macchine.Updates.patchDB_049_4210600 With {.ConnectionMan = ConnectionManager()}
                ' The failed script is expected to make RunFix return False.
                Assert.False(patch.RunFix())
            Finally
                IO.File.Delete(script)
            End Try
        End Sub

        ''' <summary>A table of the program's database as the typed DataSet describes it.</summary>
        Private Sub CreateTable(table As DataTable)
            ' The map from .NET column types to SQL types. A column of any other type makes the
            ' lookup throw KeyNotFoundException.
            Dim types As New Dictionary(Of Type, String) From {
                {GetType(Guid), "uniqueidentifier"}, {GetType(String), "nvarchar(max)"}, {GetType(Integer), "int"},
                {GetType(Short), "smallint"}, {GetType(Byte), "tinyint"}, {GetType(Long), "bigint"}, {GetType(Boolean), "bit"},
                {GetType(Date), "datetime"}, {GetType(Decimal), "decimal(18,4)"}, {GetType(Double), "float"}, {GetType(Byte()), "varbinary(max)"}}
            ' Names are bracketed. Primary-key columns become NOT NULL PRIMARY KEY and all others
            ' NULL, e.g. Requisito's GUID gives "[GUID] uniqueidentifier NOT NULL PRIMARY KEY".
            Dim cols = table.Columns.Cast(Of DataColumn)().Select(Function(c) String.Format("[{0}] {1}{2}", c.ColumnName, types(c.DataType),
                                                                  If(table.PrimaryKey.Contains(c), " NOT NULL PRIMARY KEY", " NULL")))
            Execute(String.Format("CREATE TABLE [{0}] ({1})", table.TableName, String.Join(", ", cols)))
        End Sub

    End Class

End Namespace
