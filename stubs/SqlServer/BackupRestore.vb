' Stand-in for SQL Server: a small working replacement written for this project.
' BACKUP DATABASE ... TO DISK, RESTORE DATABASE ... FROM DISK, RESTORE HEADERONLY and the extended
' procedures xp_fixeddrives / xp_dirtree, on the SQLite database file.
' A backup file (a "device") is itself a SQLite file: its BackupSet table holds one row a backup set,
' with the set's header and a copy of the database. Paths are taken as SQL Server on Linux takes them:
' a drive ("C:\...") stands for the root, "\" for "/", and a bare file name is in the default backup
' folder, the database file's folder (SERVERPROPERTY('InstanceDefaultBackupPath')).
Imports System.Data.SQLite
Imports System.IO

Partial Friend Class SqlEngine

    ''' <summary>The login's user name, recorded in the backup sets.</summary>
    Public UserName As String

    ''' <summary>A device's path on this machine.</summary>
    Public Shared Function ServerPath(name As String) As String
        Dim p = name.Trim().Replace("\"c, "/"c)
        If p.Length >= 2 AndAlso Char.IsLetter(p(0)) AndAlso p(1) = ":"c Then p = "/" & p.Substring(2).TrimStart("/"c)
        Return If(Path.IsPathRooted(p), p, Path.Combine(Program.BackupFolder, p))
    End Function

    ''' <summary>The value a token stands for: a string, a number, a name or a parameter's value.</summary>
    Private Shared Function ValueOf(t As Tok, params As List(Of RpcParam)) As Object
        Select Case t.Kind
            Case TokKind.Str : Return t.Text.Substring(1, t.Text.Length - 2).Replace("''", "'")
            Case TokKind.Num : Return Long.Parse(t.Text, Globalization.CultureInfo.InvariantCulture)
            Case TokKind.Param
                Dim p = params.FirstOrDefault(Function(x) String.Equals(x.Name, t.Text, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Throw New ArgumentException(String.Format("Must declare the scalar variable ""{0}"".", t.Text))
                Return p.Value
            Case Else : Return t.Name
        End Select
    End Function

    ''' <summary>The tokens from index from on, split at the commas outside brackets.</summary>
    Private Shared Function Items(toks As List(Of Tok), from As Integer) As List(Of List(Of Tok))
        Dim result As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0
        For k = from To toks.Count - 1
            Dim t = toks(k)
            If t.Kind = TokKind.Op AndAlso t.Text = "(" Then depth += 1
            If t.Kind = TokKind.Op AndAlso t.Text = ")" Then depth -= 1
            If depth = 0 AndAlso t.Kind = TokKind.Op AndAlso t.Text = "," Then
                result.Add(cur)
                cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        If cur.Count > 0 Then result.Add(cur)
        Return result
    End Function

    ''' <summary>The parts of BACKUP / RESTORE: its database, its DISK devices and its WITH options
    ''' (upper-case name to value; Nothing for an option without one).</summary>
    Private Shared Sub ParseBackupStatement(toks As List(Of Tok), params As List(Of RpcParam), database As String(),
                                            devices As List(Of String), options As Dictionary(Of String, Object))
        Dim k = 2
        If toks(1).Is("DATABASE") Then
            database(0) = Convert.ToString(ValueOf(toks(2), params))
            k = 3
        ElseIf Not toks(1).Is("HEADERONLY") Then
            Throw New NotSupportedException(String.Format("The SQL Server stand-in does not run {0} {1}.", toks(0).Text.ToUpperInvariant(), toks(1).Text.ToUpperInvariant()))
        End If
        If k >= toks.Count OrElse Not toks(k).Is("TO", "FROM") Then Throw New ArgumentException(String.Format("Incorrect syntax near '{0}'.", toks(Math.Min(k, toks.Count - 1)).Text))
        Dim withAt = toks.FindIndex(k, Function(t) t.Is("WITH"))
        Dim deviceToks = If(withAt < 0, toks.GetRange(k + 1, toks.Count - k - 1), toks.GetRange(k + 1, withAt - k - 1))
        For Each d In Items(deviceToks, 0)
            If d.Count <> 3 OrElse Not d(0).Is("DISK") OrElse d(1).Text <> "=" Then Throw New NotSupportedException("The SQL Server stand-in backs up to DISK = 'file' devices only.")
            devices.Add(ServerPath(Convert.ToString(ValueOf(d(2), params))))
        Next
        If withAt < 0 Then Return
        For Each o In Items(toks, withAt + 1)
            If o.Count = 0 Then Continue For
            options(o(0).Text.ToUpperInvariant()) = If(o.Count >= 3 AndAlso o(1).Text = "=", ValueOf(o(2), params), Nothing)
        Next
    End Sub

    Private Shared Sub OnlyOptions(options As Dictionary(Of String, Object), ParamArray known As String())
        For Each o In options.Keys
            If Not known.Contains(o) Then Throw New NotSupportedException(String.Format("The SQL Server stand-in does not take the option {0}.", o))
        Next
    End Sub

    ''' <summary>Opens a backup file; Nothing when there is none (or, with create, a new one).</summary>
    Private Shared Function OpenDevice(file As String, create As Boolean) As SQLiteConnection
        If Not IO.File.Exists(file) AndAlso Not create Then Throw New IOException(String.Format("Cannot open backup device '{0}'. Operating system error 2(The system cannot find the file specified.).", file))
        If Not Directory.Exists(Path.GetDirectoryName(file)) Then Throw New IOException(String.Format("Cannot open backup device '{0}'. Operating system error 3(The system cannot find the path specified.).", file))
        Dim dev As New SQLiteConnection(String.Format("Data Source={0};Version=3;Pooling=False;FailIfMissing={1}", file, Not create))
        Try
            dev.Open()
            Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS BackupSet (Position smallint PRIMARY KEY, BackupName nvarchar, BackupDescription nvarchar, " &
                                           "BackupType smallint, DeviceType tinyint, UserName nvarchar, ServerName nvarchar, DatabaseName nvarchar, " &
                                           "BackupSize bigint, BackupStartDate datetime, BackupFinishDate datetime, Content blob)", dev)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As SQLiteException
            dev.Dispose()
            Throw New IOException(String.Format("The media family on device '{0}' is incorrectly formed. SQL Server cannot process this media family.", file))
        End Try
        Return dev
    End Function

    ''' <summary>The progress messages of a backup or restore: STATS = n gives one every n percent.</summary>
    Private Sub Progress(options As Dictionary(Of String, Object), verb As String, database As String, bytes As Long, position As Long, seconds As Double)
        Flush(True)
        If options.ContainsKey("STATS") Then
            Dim stepBy = If(options("STATS") Is Nothing, 10, Math.Max(1, Convert.ToInt32(options("STATS"))))
            For pct = stepBy To 100 Step stepBy
                tw.Message(3211, 0, String.Format("{0} percent processed.", pct), Program.ServerName)
            Next
        End If
        Dim pages = bytes \ 8192 + 1
        tw.Message(4035, 0, String.Format("Processed {0} pages for database '{1}', file '{1}' on file {2}.", pages, database, position), Program.ServerName)
        tw.Message(3014, 0, String.Format(Globalization.CultureInfo.InvariantCulture, "{0} DATABASE successfully processed {1} pages in {2:0.000} seconds ({3:0.000} MB/sec).",
                                           verb, pages, seconds, bytes / 1048576.0 / Math.Max(seconds, 0.001)), Program.ServerName)
    End Sub

    ''' <summary>BACKUP DATABASE d TO DISK = 'file' [WITH INIT | NOINIT | FORMAT | NOFORMAT, NAME = n, DESCRIPTION = d, STATS = n]:
    ''' a copy of the database becomes a new backup set of the file; INIT and FORMAT replace the sets already there.</summary>
    Private Sub Backup(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean)
        Dim database(0) As String
        Dim devices As New List(Of String)
        Dim options As New Dictionary(Of String, Object)
        ParseBackupStatement(toks, params, database, devices, options)
        OnlyOptions(options, "INIT", "NOINIT", "FORMAT", "NOFORMAT", "NAME", "DESCRIPTION", "STATS")
        If devices.Count <> 1 Then Throw New NotSupportedException("The SQL Server stand-in backs up to one device at a time.")
        Dim started = Date.Now
        Dim copy = Path.GetTempFileName()
        Try
            Using dest As New SQLiteConnection(String.Format("Data Source={0};Version=3;Pooling=False", copy))
                dest.Open()
                cn.BackupDatabase(dest, "main", "main", -1, Nothing, 100)
            End Using
            Dim content = File.ReadAllBytes(copy)
            If options.ContainsKey("FORMAT") AndAlso File.Exists(devices(0)) Then File.Delete(devices(0))
            Dim position As Long
            Using dev = OpenDevice(devices(0), True)
                Using cmd As New SQLiteCommand("DELETE FROM BackupSet WHERE @init = 1", dev)
                    cmd.Parameters.AddWithValue("@init", If(options.ContainsKey("INIT"), 1, 0))
                    cmd.ExecuteNonQuery()
                End Using
                Using cmd As New SQLiteCommand("INSERT INTO BackupSet (Position, BackupName, BackupDescription, BackupType, DeviceType, UserName, ServerName, DatabaseName, BackupSize, BackupStartDate, BackupFinishDate, Content) " &
                                               "VALUES ((SELECT IFNULL(MAX(Position), 0) + 1 FROM BackupSet), @name, @description, 1, 2, @user, @server, @database, @size, @start, @finish, @content); " &
                                               "SELECT MAX(Position) FROM BackupSet", dev)
                    cmd.Parameters.AddWithValue("@name", If(options.ContainsKey("NAME"), options("NAME"), DBNull.Value))
                    cmd.Parameters.AddWithValue("@description", If(options.ContainsKey("DESCRIPTION"), options("DESCRIPTION"), DBNull.Value))
                    cmd.Parameters.AddWithValue("@user", If(UserName, ""))
                    cmd.Parameters.AddWithValue("@server", Program.ServerName)
                    cmd.Parameters.AddWithValue("@database", database(0))
                    cmd.Parameters.AddWithValue("@size", content.LongLength)
                    cmd.Parameters.AddWithValue("@start", SqlFunctions.DateText(started))
                    cmd.Parameters.AddWithValue("@finish", SqlFunctions.DateText(Date.Now))
                    cmd.Parameters.AddWithValue("@content", content)
                    position = Convert.ToInt64(cmd.ExecuteScalar())
                End Using
            End Using
            Console.WriteLine("backup: database '{0}' to {1}, set {2}", database(0), devices(0), position)
            Progress(options, "BACKUP", database(0), content.LongLength, position, (Date.Now - started).TotalSeconds)
        Finally
            File.Delete(copy)
        End Try
        Pending(inProc, 0, 0, 0)
    End Sub

    ''' <summary>RESTORE HEADERONLY FROM DISK = 'file': the file's backup sets, one row each.
    ''' RESTORE DATABASE d FROM DISK = 'file' [WITH FILE = n, REPLACE, RECOVERY, STATS = n]: the database
    ''' becomes the copy that set n (the first without FILE) holds.</summary>
    Private Sub Restore(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean)
        Dim database(0) As String
        Dim devices As New List(Of String)
        Dim options As New Dictionary(Of String, Object)
        ParseBackupStatement(toks, params, database, devices, options)
        If devices.Count <> 1 Then Throw New NotSupportedException("The SQL Server stand-in restores from one device at a time.")
        If database(0) Is Nothing Then
            OnlyOptions(options)
            Using dev = OpenDevice(devices(0), False),
                  cmd As New SQLiteCommand("SELECT BackupName, BackupDescription, BackupType, Position, DeviceType, UserName, ServerName, DatabaseName, BackupSize, BackupStartDate, BackupFinishDate FROM BackupSet ORDER BY Position", dev),
                  rdr = cmd.ExecuteReader()
                SendRows(rdr, inProc)
            End Using
            Return
        End If
        OnlyOptions(options, "FILE", "REPLACE", "RECOVERY", "STATS")
        Dim started = Date.Now
        Dim position = If(options.ContainsKey("FILE"), Convert.ToInt64(options("FILE")), 1L)
        Dim content As Byte() = Nothing
        Using dev = OpenDevice(devices(0), False), cmd As New SQLiteCommand("SELECT Content FROM BackupSet WHERE Position = @position", dev)
            cmd.Parameters.AddWithValue("@position", position)
            content = TryCast(cmd.ExecuteScalar(), Byte())
        End Using
        If content Is Nothing Then Throw New IOException(String.Format("The backup set at position {0} on device '{1}' does not exist.", position, devices(0)))
        Dim copy = Path.GetTempFileName()
        Try
            File.WriteAllBytes(copy, content)
            Using source As New SQLiteConnection(String.Format("Data Source={0};Version=3;Pooling=False", copy))
                source.Open()
                source.BackupDatabase(cn, "main", "main", -1, Nothing, 100)
            End Using
        Finally
            File.Delete(copy)
        End Try
        Console.WriteLine("restore: database '{0}' from {1}, set {2}", database(0), devices(0), position)
        Progress(options, "RESTORE", database(0), content.LongLength, position, (Date.Now - started).TotalSeconds)
        Pending(inProc, 0, 0, 0)
    End Sub

    ''' <summary>EXEC [master.sys.]xp_fixeddrives: the drives (here the root, as drive C);
    ''' EXEC [master.sys.]xp_dirtree 'path', depth, files: the folders (and files) under a path.
    ''' False for any other procedure.</summary>
    Private Function ExtendedProcedure(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean) As Boolean
        Dim k = 1
        While k + 1 < toks.Count AndAlso toks(k + 1).Text = "."
            k += 2
        End While
        If k >= toks.Count Then Return False
        Dim args = Items(toks, k + 1).Select(Function(a) ValueOf(a(0), params)).ToList()
        Dim rows As New List(Of Object())
        If toks(k).Is("xp_fixeddrives") Then
            rows.Add({"C", CInt(New DriveInfo("/").AvailableFreeSpace \ 1048576)})
            SendRows(New List(Of ColInfo) From {New ColInfo With {.Name = "drive", .Kind = ColKind.NVarChar}, New ColInfo With {.Name = "MB free", .Kind = ColKind.Int4}}, rows, inProc)
        ElseIf toks(k).Is("xp_dirtree") Then
            Dim depth = If(args.Count > 1, Convert.ToInt32(args(1)), 0)
            Dim files = args.Count > 2 AndAlso Convert.ToInt32(args(2)) <> 0
            DirTree(ServerPath(Convert.ToString(args(0))), 1, depth, files, rows)
            SendRows(New List(Of ColInfo) From {New ColInfo With {.Name = "subdirectory", .Kind = ColKind.NVarChar},
                                                 New ColInfo With {.Name = "depth", .Kind = ColKind.Int4}, New ColInfo With {.Name = "file", .Kind = ColKind.Int4}}, rows, inProc)
        Else
            Return False
        End If
        Return True
    End Function

    Private Shared Sub DirTree(folder As String, level As Integer, depth As Integer, files As Boolean, rows As List(Of Object()))
        Dim info As New DirectoryInfo(folder)
        If Not info.Exists Then Return
        For Each d In info.GetDirectories().OrderBy(Function(x) x.Name, StringComparer.Ordinal)
            rows.Add({d.Name, level, 0})
            Try
                If depth = 0 OrElse level < depth Then DirTree(d.FullName, level + 1, depth, files, rows)
            Catch ex As UnauthorizedAccessException
            End Try
        Next
        If files Then
            For Each f In info.GetFiles().OrderBy(Function(x) x.Name, StringComparer.Ordinal)
                rows.Add({f.Name, level, 1})
            Next
        End If
    End Sub
End Class
