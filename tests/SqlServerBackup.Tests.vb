' Checks a database backup end to end against a local server process that speaks SQL Server's
' protocol. StartStandIn finds SqlServerStandIn.exe by walking up from the test's base folder,
' launches it under mono on a port that FreePort picked, and returns once the server prints
' "listening". The test loads the schema into a first server, inserts a company row and writes the
' program's connection into a registry values.xml under a fresh HOME. It then runs the console's
' -Backup. A second, empty server reads the backup's header and restores it, and the restored
' database must hold both the row and the schema's version rows.
Imports System.Data.SqlClient
Imports Xunit

Namespace Jallavik.Tests

    ''' <summary>
    ''' The machinery program's database backup on the SQL Server stand-in: the console's -Backup (CEMConsole, 012's
    ''' clRANU and the SMO stand-in) writes a backup file on the server, which restores into a new database.
    ''' </summary>
    Public Class SqlServerBackupTests

        ''' <summary>
        ''' Binding to port 0 lets the operating system pick a free loopback port. The listener is
        ''' stopped before returning so that the server can bind the same port.
        ''' </summary>
        Private Shared Function FreePort() As Integer
            Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Return port
        End Function

        ''' <summary>Starts the stand-in on a free port with the database file (and the schema, when given).</summary>
        Private Shared Function StartStandIn(db As String, schema As String, ByRef port As Integer) As Process
            Dim root As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' Climbs the parent folders until one holds the built server. If no folder does, root
            ' becomes Nothing and root.FullName throws.
            While Not IO.File.Exists(IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"))
                root = root.Parent
            End While
            port = FreePort()
            Dim args As String = String.Format("""{0}"" --port {1} --db ""{2}""", IO.Path.Combine(root.FullName, "stubs", "SqlServer", "bin", "Debug", "SqlServerStandIn.exe"), port, db)
            If schema IsNot Nothing Then args &= String.Format(" --schema ""{0}""", IO.Path.Combine(root.FullName, schema))
            Dim server As Process = Process.Start(New ProcessStartInfo("mono", args) With {.UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
            ' Reads output lines until one contains "listening", so callers connect only after the
            ' server is ready. If the output ends first, ReadLine returns Nothing and Contains
            ' throws.
            Do : Loop Until server.StandardOutput.ReadLine().Contains("listening")
            Return server
        End Function

        Private Shared Function Scalar(cs As String, sql As String) As Object
            ' Each call opens its own connection, so each statement runs on its own. The result is
            ' the first column of the first row.
            Using cn As New SqlConnection(cs), cmd As New SqlCommand(sql, cn)
                cn.Open()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        <Fact>
        Public Sub ConsoleBackup_WritesAFileThatRestoresIntoANewDatabase()
            Dim folder As String = NewTempFolder("tbak")
            Dim home As String = NewTempFolder("tbakhome")
            Dim port As Integer
            Using server As Process = StartStandIn(IO.Path.Combine(folder, "cem.sqlite"), IO.Path.Combine("005_JallavikMacchineCore", "src", "Resources", "cemfu.sql"), port)
                Try
                    Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemfu;User ID=cem;Password=cem", port)
                    ' This row is what the restored copy must still show.
                    Scalar(cs, "INSERT INTO Azienda (GUID, RagioneSociale) VALUES (NEWID(), 'ACME')")
                    ' The program reads its connection from Mono's registry under HOME.
                    Dim reg As String = IO.Path.Combine(home, ".mono", "registry", "CurrentUser", "software", "jallavikmacchinecore", "jallavikmacchinecore pro")
                    IO.Directory.CreateDirectory(reg)
                    IO.File.WriteAllText(IO.Path.Combine(reg, "values.xml"), String.Format(
                        "<values><value name=""DatabaseConnectionString"" type=""string"">{0}</value><value name=""DatabaseType"" type=""string"">900</value></values>", cs))

                    ' A bare file name: the server puts it in its default backup folder, the database's folder.
                    Dim r = ConsoleTests.Run("JallavikMacchineCore.exe", home, "-c", "-Backup", "DEVICE", "cem.bak", "NAME", "Nightly")
                    ' Passing the output as the message shows it when the exit code is not 0.
                    Assert.True(r.Item1 = 0, r.Item2)
                    Assert.Contains("Backup successfully completed.", r.Item2)
                    Dim bak As String = IO.Path.Combine(folder, "cem.bak")
                    Assert.True(IO.File.Exists(bak))
                Finally
                    ' Killed before Using disposes it, so the server never outlives the test, even
                    ' when an assertion fails.
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using

            ' A new database on another server, restored from the file as the program's restore sends it.
            Using server As Process = StartStandIn(IO.Path.Combine(NewTempFolder("tbaknew"), "copy.sqlite"), Nothing, port)
                Try
                    Dim cs As String = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=cemcopy;User ID=cem;Password=cem", port)
                    Dim bak As String = IO.Path.Combine(folder, "cem.bak")
                    ' The header's first column is the backup set's name, which must be the NAME
                    ' given to -Backup.
                    Assert.Equal("Nightly", Scalar(cs, String.Format("RESTORE HEADERONLY FROM DISK = N'{0}'", bak)))
                    ' FILE = 1 picks the first backup set in the file, and REPLACE lets the
                    ' restore create or overwrite cemcopy.
                    Using cn As New SqlConnection(cs), cmd As New SqlCommand("RESTORE DATABASE @DatabaseName FROM DISK = @FileName WITH FILE = @FileNumber, REPLACE, RECOVERY; ", cn)
                        cmd.Parameters.Add("@DatabaseName", SqlDbType.NVarChar).Value = "cemcopy"
                        cmd.Parameters.Add("@FileName", SqlDbType.NVarChar).Value = bak
                        cmd.Parameters.Add("@FileNumber", SqlDbType.SmallInt).Value = 1
                        cn.Open()
                        cmd.ExecuteNonQuery()
                    End Using
                    Assert.Equal("ACME", Scalar(cs, "SELECT RagioneSociale FROM Azienda"))
                    ' This server was started without a schema, so the table and its 61 rows can
                    ' only come from the restored backup.
                    Assert.Equal(61, CInt(Scalar(cs, "SELECT COUNT(*) FROM fraVersione")))
                Finally
                    If Not server.HasExited Then server.Kill()
                End Try
            End Using
        End Sub

    End Class

End Namespace
