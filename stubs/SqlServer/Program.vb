' Stand-in for SQL Server: a small working replacement written for this project.
' Listens on 127.0.0.1 at the port that a setting gives and serves each SqlClient connection
' from a SQLite database file.
'   SqlServerStandIn.exe --port 14330 --db cem.sqlite [--schema schema.sql] [--verbose]
'   (or the environment variables SQLSTANDIN_PORT, SQLSTANDIN_DB, SQLSTANDIN_SCHEMA)
' --schema runs a T-SQL script (statements split by GO or ;) once, when the database has no tables yet.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public ReadOnly ServerName As String = "SQLSTANDIN"
    ''' <summary>The default backup folder: the database file's folder.</summary>
    Public BackupFolder As String
    ''' <summary>--verbose: prints each statement as SQLite runs it.</summary>
    Public Verbose As Boolean

    Function Main(args As String()) As Integer
        Dim port = Environment.GetEnvironmentVariable("SQLSTANDIN_PORT")
        Dim db = Environment.GetEnvironmentVariable("SQLSTANDIN_DB")
        Dim schema = Environment.GetEnvironmentVariable("SQLSTANDIN_SCHEMA")
        Verbose = args.Contains("--verbose") OrElse Environment.GetEnvironmentVariable("SQLSTANDIN_VERBOSE") = "1"
        For i = 0 To args.Length - 2
            Select Case args(i).ToLowerInvariant()
                Case "--port" : port = args(i + 1)
                Case "--db" : db = args(i + 1)
                Case "--schema" : schema = args(i + 1)
            End Select
        Next
        Dim portNumber As Integer
        If String.IsNullOrEmpty(db) OrElse Not Integer.TryParse(port, portNumber) Then
            Console.Error.WriteLine("usage: SqlServerStandIn.exe --port <port> --db <file.sqlite> [--schema <script.sql>]")
            Return 2
        End If
        db = IO.Path.GetFullPath(db)
        BackupFolder = IO.Path.GetDirectoryName(db)
        SqlFunctions.Register()
        If Not String.IsNullOrEmpty(schema) Then CreateSchema(db, schema)

        Dim listener As New TcpListener(IPAddress.Loopback, portNumber)
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1:{0}, database {1}", portNumber, db)
        Do
            Dim client = listener.AcceptTcpClient()
            client.NoDelay = True
            Try
                Dim session As New TdsSession(client, db)
                Dim t As New Thread(AddressOf session.Run) With {.IsBackground = True}
                t.Start()
            Catch ex As Exception
                Console.WriteLine("error: {0}", ex.Message)
                client.Close()
            End Try
        Loop
    End Function

    ''' <summary>Runs the schema script when the database holds no table yet.</summary>
    Private Sub CreateSchema(db As String, script As String)
        Using cn = SqlEngine.Open(db), cmd As New System.Data.SQLite.SQLiteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type = 'table'", cn)
            If Convert.ToInt64(cmd.ExecuteScalar()) > 0 Then Return
        End Using
        Using engine As New SqlEngine(db)
            engine.Execute(IO.File.ReadAllText(script), New List(Of RpcParam)(), New TdsWriter(), False)
        End Using
        Console.WriteLine("schema {0} created", script)
    End Sub
End Module
