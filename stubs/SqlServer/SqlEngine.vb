' Stand-in for SQL Server: a small working replacement written for this project.
' Runs a session's statements on its SQLite connection and writes the results, row counts,
' errors and transaction changes as TDS tokens.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading

Partial Friend Class SqlEngine
    Implements IDisposable

    Private Shared lastTransactionId As Long
    Private Shared ReadOnly GuidText As New Regex("^[0-9a-fA-F]{8}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{4}-[0-9a-fA-F]{12}$")
    Private Shared ReadOnly DateText As New Regex("^\d{4}-\d{2}-\d{2}([ T]\d{2}:\d{2}(:\d{2}(\.\d+)?)?)?$")
    Private Shared ReadOnly Simple As New Regex("^[A-Za-z_][A-Za-z0-9_]*$")

    Private ReadOnly cn As SQLiteConnection
    Private tw As TdsWriter
    Private tranCount As Integer
    Private tranId As Byte() = New Byte(7) {}
    Private ReadOnly savepoints As New List(Of String)
    Private noCount As Boolean
    Private fmtOnly As Boolean

    ' The DONE of the last statement waits, so that it goes out with DONE_MORE when more follows.
    Private pendingToken As Byte
    Private pendingStatus As UShort
    Private pendingCmd As UShort
    Private pendingCount As Long
    Private hasPending As Boolean

    Public Sub New(dbPath As String)
        cn = Open(dbPath)
    End Sub

    Public Shared Function Open(dbPath As String) As SQLiteConnection
        Dim c As New SQLiteConnection(String.Format("Data Source={0};Version=3;BinaryGUID=False;Pooling=False;Default Timeout=10;Journal Mode=WAL;Foreign Keys=True", dbPath))
        c.Open()
        ' A statement that meets a lock waits up to ten seconds and then fails as "database is
        ' locked" (1222 in ErrorNumber); SQL Server by default waits for a lock without limit.
        Using cmd As New SQLiteCommand("PRAGMA busy_timeout = 10000", c)
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        cn.Dispose()
    End Sub

    ''' <summary>A pooled connection handed to a new user starts with the default SET options.</summary>
    Public Sub Reset()
        noCount = False
        fmtOnly = False
    End Sub

    ' ---------------------------------------------------------------- batches and RPCs

    ''' <summary>Runs a batch (inProc = False) or sp_executesql's statement (inProc = True).</summary>
    Public Sub Execute(sql As String, params As List(Of RpcParam), writer As TdsWriter, inProc As Boolean)
        tw = writer
        hasPending = False
        Dim ok = True
        Try
            Dim stmts = SqlTranslator.Parse(sql)
            ok = RunList(stmts, params, inProc)
        Catch ex As Exception
            ok = Fail(ex, inProc)
        End Try
        If inProc Then
            Flush(True)
            tw.ReturnStatus(If(ok, 0, -6))
            For k = 0 To params.Count - 1
                If params(k).IsOutput AndAlso params(k).Changed Then
                    tw.ReturnValue(k + 2, params(k).Name, params(k).TypeInfo, params(k).Value)
                ElseIf params(k).IsOutput Then
                    tw.ReturnValue(k + 2, params(k).Name, params(k).Raw)
                End If
            Next
            tw.Done(&HFE, If(ok, 0US, TdsWriter.DONE_ERROR), 0, 0)
        ElseIf hasPending Then
            Flush(False)
        Else
            tw.Done(&HFD, If(ok, 0US, TdsWriter.DONE_ERROR), 0, 0)
        End If
    End Sub

    Private Sub Pending(inProc As Boolean, status As UShort, cmd As UShort, count As Long)
        Flush(True)
        pendingToken = If(inProc, CByte(&HFF), CByte(&HFD))
        pendingStatus = status
        pendingCmd = cmd
        pendingCount = count
        hasPending = True
    End Sub

    Private Sub Flush(more As Boolean)
        If Not hasPending Then Return
        tw.Done(pendingToken, If(more, pendingStatus Or TdsWriter.DONE_MORE, pendingStatus), pendingCmd, pendingCount)
        hasPending = False
    End Sub

    Private Function Fail(ex As Exception, inProc As Boolean) As Boolean
        Console.WriteLine("error: {0}", ErrorText(ex))
        Flush(True)
        ' Every error goes out with severity 16, whereas SQL Server varies it by error, for
        ' instance 14 for a duplicate key (2627) and 15 for a syntax error (102).
        tw.Message(ErrorNumber(ex), 16, ErrorText(ex), Program.ServerName)
        Pending(inProc, TdsWriter.DONE_ERROR, 0, 0)
        Return False
    End Function

    ''' <summary>SQL Server's number for the error, so that callers that look at SqlException.Number see the usual one.</summary>
    Public Shared Function ErrorNumber(ex As Exception) As Integer
        Dim m = ex.Message
        ' Any UNIQUE failure gets 2627 here, whereas SQL Server gives 2601 for a duplicate in a
        ' unique index that is not a constraint.
        If m.Contains("UNIQUE constraint") OrElse m.Contains("PRIMARY KEY") Then Return 2627
        If m.Contains("NOT NULL constraint") Then Return 515
        If m.Contains("FOREIGN KEY constraint") Then Return 547
        If m.Contains("no such table") Then Return 208
        If m.Contains("no such column") Then Return 207
        If m.Contains("syntax error") Then Return 102
        If m.Contains("Must declare") Then Return 137
        If m.Contains("database is locked") Then Return 1222
        ' Any other failure reports 50000, the number SQL Server uses for RAISERROR text messages,
        ' not the server's own number for that error.
        Return 50000
    End Function

    Private Shared Function ErrorText(ex As Exception) As String
        ' SQLite's messages open with the error code's name on a line of its own.
        Dim lines = ex.Message.Split({ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        Return If(lines.Length > 0, lines(lines.Length - 1), ex.Message)
    End Function

    Private Function RunList(stmts As List(Of Stmt), params As List(Of RpcParam), inProc As Boolean) As Boolean
        For Each s In stmts
            Dim ok As Boolean
            Try
                If s.Block IsNot Nothing Then
                    ok = RunList(s.Block, params, inProc)
                ElseIf s.Condition IsNot Nothing Then
                    ok = RunList(If(Condition(s.Condition, params), s.ThenPart, If(s.ElsePart, New List(Of Stmt))), params, inProc)
                Else
                    RunSimple(s.Tokens, params, inProc)
                    ok = True
                End If
            Catch ex As Exception
                ok = Fail(ex, inProc)
            End Try
            ' The first failing statement ends the whole batch here, whereas SQL Server goes on to
            ' the next statement after most errors, such as a constraint violation, unless
            ' XACT_ABORT is on.
            If Not ok Then Return False
        Next
        Return True
    End Function

    Private Function Condition(cond As List(Of Tok), params As List(Of RpcParam)) As Boolean
        Using cmd = Command("SELECT CASE WHEN " & SqlTranslator.ToSqlite(cond) & " THEN 1 ELSE 0 END", cond, params)
            Return Convert.ToInt64(cmd.ExecuteScalar()) = 1
        End Using
    End Function

    Private Sub RunSimple(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean)
        ' PRINT, USE and ALTER DATABASE end with a DONE only: no message is sent and the database
        ' stays the same, whereas SQL Server sends PRINT's text as a message and switches database
        ' on USE.
        Dim first = toks(0)
        Dim second = If(toks.Count > 1, toks(1), Nothing)
        If first.Is("BEGIN") Then
            BeginTransaction(tw)
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("COMMIT") Then
            CommitTransaction(tw)
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("ROLLBACK") Then
            Dim name = toks.Skip(1).Where(Function(t) Not t.Is("TRAN", "TRANSACTION", "WORK")).Select(Function(t) t.Name).FirstOrDefault()
            RollbackTransaction(tw, name)
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("SAVE") Then
            SaveTransaction(toks(toks.Count - 1).Name)
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("SET") Then
            If second IsNot Nothing AndAlso second.Kind = TokKind.Param Then Throw New NotSupportedException("The SQL Server stand-in has no variables (SET @name).")
            ' Only NOCOUNT and FMTONLY take effect, and any other SET option is accepted and
            ' ignored, whereas SQL Server applies it to the session.
            Dim onOff = toks(toks.Count - 1).Is("ON")
            If second IsNot Nothing AndAlso second.Is("NOCOUNT") Then noCount = onOff
            If second IsNot Nothing AndAlso second.Is("FMTONLY") Then fmtOnly = onOff
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("USE", "PRINT") OrElse (first.Is("ALTER") AndAlso second IsNot Nothing AndAlso second.Is("DATABASE")) OrElse IgnoredAlterTable(toks) Then
            ' Options, messages and constraints that SQLite's dynamic columns have no use for.
            Pending(inProc, 0, 0, 0)
        ElseIf first.Is("BACKUP") Then
            Backup(toks, params, inProc)
        ElseIf first.Is("RESTORE") Then
            Restore(toks, params, inProc)
        ElseIf first.Is("EXEC", "EXECUTE") AndAlso ExtendedProcedure(toks, params, inProc) Then
            ' master.sys.xp_fixeddrives / xp_dirtree: the server's folders, for the choice of a backup file.
        ElseIf first.Is("DECLARE", "EXEC", "EXECUTE", "WHILE", "RAISERROR", "MERGE", "RETURN", "ELSE", "END") Then
            Throw New NotSupportedException(String.Format("The SQL Server stand-in does not run '{0}' statements.", first.Text.ToUpperInvariant()))
        ElseIf first.Is("SELECT") AndAlso second IsNot Nothing AndAlso second.Kind = TokKind.Param AndAlso toks.Count > 2 AndAlso toks(2).Text = "=" Then
            SelectIntoParams(toks, params, inProc)
        Else
            RunSqlite(toks, params, inProc)
        End If
    End Sub

    ''' <summary>SELECT @a = x, @b = y FROM ...: the parameters take the values of the last row, and
    ''' output parameters go back to the client with them.</summary>
    Private Sub SelectIntoParams(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean)
        Dim targets As New List(Of String)
        Dim query As New List(Of Tok) From {toks(0)}
        Dim k = 1
        Dim depth = 0
        Dim expectTarget = True
        While k < toks.Count
            Dim t = toks(k)
            If t.Text = "(" Then depth += 1
            If t.Text = ")" Then depth -= 1
            If depth = 0 AndAlso t.Is("FROM") Then Exit While
            If depth = 0 AndAlso expectTarget AndAlso t.Kind = TokKind.Param AndAlso k + 1 < toks.Count AndAlso toks(k + 1).Text = "=" Then
                targets.Add(t.Text)
                k += 2
                expectTarget = False
                Continue While
            End If
            If depth = 0 AndAlso t.Text = "," Then expectTarget = True
            query.Add(t)
            k += 1
        End While
        query.AddRange(toks.Skip(k))
        Dim sql = SqlTranslator.ToSqlite(query)
        If Program.Verbose Then Console.WriteLine("sql: {0}  -> {1}", sql, String.Join(", ", targets))
        Dim last As Object() = Nothing
        Dim count = 0
        Using cmd = Command(sql, query, params), rdr = cmd.ExecuteReader()
            While rdr.Read()
                Dim values(rdr.FieldCount - 1) As Object
                For c = 0 To rdr.FieldCount - 1
                    values(c) = If(rdr.IsDBNull(c), DBNull.Value, rdr.GetValue(c))
                Next
                last = values
                count += 1
            End While
        End Using
        If last IsNot Nothing Then
            For c = 0 To Math.Min(targets.Count, last.Length) - 1
                Dim name = targets(c)
                Dim p = params.FirstOrDefault(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then Continue For
                Dim v = last(c)
                ' Dates come back from SQLite as text; output parameters want them as dates.
                If TypeOf v Is String AndAlso p.TypeInfo IsNot Nothing AndAlso (p.TypeInfo(0) = &H6F) Then v = SqlFunctions.ToDate(v).Value
                If TypeOf v Is String AndAlso p.TypeInfo IsNot Nothing AndAlso (p.TypeInfo(0) = &H24) Then v = New Guid(CStr(v))
                p.Value = v
                p.Changed = True
            Next
        End If
        Pending(inProc, If(noCount, 0US, TdsWriter.DONE_COUNT), &HC1, count)
    End Sub

    ''' <summary>ALTER TABLE t ALTER COLUMN / ADD CONSTRAINT / [NO]CHECK: sizes and constraints that SQLite's
    ''' dynamic columns do without.</summary>
    Private Shared Function IgnoredAlterTable(toks As List(Of Tok)) As Boolean
        If toks.Count < 4 OrElse Not toks(0).Is("ALTER") OrElse Not toks(1).Is("TABLE") Then Return False
        Dim k = 2
        If toks.Count > 4 AndAlso toks(3).Text = "." Then k = 4
        Dim action = If(k + 1 < toks.Count, toks(k + 1), Nothing)
        Dim target = If(k + 2 < toks.Count, toks(k + 2), Nothing)
        If action Is Nothing Then Return False
        ' These forms are acknowledged without running, so no column changes type and no
        ' constraint is added, checked or dropped, whereas SQL Server carries each of them out.
        If action.Is("ALTER", "CHECK", "NOCHECK", "WITH", "DROP") AndAlso Not (action.Is("DROP") AndAlso target IsNot Nothing AndAlso target.Is("COLUMN")) Then Return True
        Return action.Is("ADD") AndAlso target IsNot Nothing AndAlso target.Is("CONSTRAINT", "PRIMARY", "FOREIGN", "UNIQUE", "CHECK", "DEFAULT")
    End Function

    Private Function Command(sql As String, toks As List(Of Tok), params As List(Of RpcParam)) As SQLiteCommand
        Dim cmd As New SQLiteCommand(sql, cn)
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each t In toks
            If t.Kind <> TokKind.Param OrElse seen.Contains(t.Text) Then Continue For
            seen.Add(t.Text)
            Dim p = params.FirstOrDefault(Function(x) String.Equals(x.Name, t.Text, StringComparison.OrdinalIgnoreCase))
            If p Is Nothing Then Throw New ArgumentException(String.Format("Must declare the scalar variable ""{0}"".", t.Text))
            cmd.Parameters.AddWithValue(t.Text, ToSqliteValue(p.Value))
        Next
        Return cmd
    End Function

    ''' <summary>How values are kept in SQLite: GUIDs and dates as text, bits as 0/1.</summary>
    Private Shared Function ToSqliteValue(v As Object) As Object
        If TypeOf v Is Guid Then Return v.ToString()
        If TypeOf v Is Date Then Return SqlFunctions.DateText(CDate(v))
        If TypeOf v Is DateTimeOffset Then Return SqlFunctions.DateText(CType(v, DateTimeOffset).DateTime)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        ' Decimals are bound as doubles, so digits beyond about fifteen significant ones are lost,
        ' whereas SQL Server keeps decimals exact.
        If TypeOf v Is Decimal OrElse TypeOf v Is Single Then Return Convert.ToDouble(v)
        If TypeOf v Is TimeSpan Then Return v.ToString()
        If TypeOf v Is Byte OrElse TypeOf v Is Short OrElse TypeOf v Is Integer Then Return Convert.ToInt64(v)
        Return v
    End Function

    Private Sub RunSqlite(toks As List(Of Tok), params As List(Of RpcParam), inProc As Boolean)
        Dim first = toks(0)
        Dim isSelect = first.Is("SELECT", "WITH")
        If fmtOnly AndAlso Not isSelect Then
            Pending(inProc, 0, 0, 0)
            Return
        End If
        Dim sql = SqlTranslator.ToSqlite(toks)
        If Program.Verbose Then Console.WriteLine("sql: {0}", sql)
        Using cmd = Command(sql, toks, params), rdr = cmd.ExecuteReader()
            If rdr.FieldCount > 0 Then
                SendRows(rdr, inProc)
            Else
                rdr.Close()
                Dim cmdCode As UShort = 0
                If first.Is("INSERT") Then cmdCode = &HC3
                If first.Is("DELETE") OrElse first.Is("TRUNCATE") Then cmdCode = &HC4
                If first.Is("UPDATE") Then cmdCode = &HC5
                Dim status = If(cmdCode <> 0 AndAlso Not noCount, TdsWriter.DONE_COUNT, 0US)
                Pending(inProc, status, cmdCode, Math.Max(0, rdr.RecordsAffected))
            End If
        End Using
        If tranCount > 0 AndAlso cn.AutoCommit Then tranCount = 0
    End Sub

    ''' <summary>Sends the reader's rows as a result set.</summary>
    Private Sub SendRows(rdr As SQLiteDataReader, inProc As Boolean)
        Dim rows As New List(Of Object())
        While Not fmtOnly AndAlso rdr.Read()
            Dim values(rdr.FieldCount - 1) As Object
            For c = 0 To rdr.FieldCount - 1
                values(c) = If(rdr.IsDBNull(c), DBNull.Value, rdr.GetValue(c))
            Next
            rows.Add(values)
        End While
        Dim cols = Columns(rdr, rows)
        For Each r In rows
            For c = 0 To cols.Count - 1
                r(c) = Coerce(r(c), cols(c).Kind)
            Next
        Next
        SendRows(cols, rows, inProc)
    End Sub

    Private Sub SendRows(cols As List(Of ColInfo), rows As List(Of Object()), inProc As Boolean)
        Flush(True)
        tw.ColMetadata(cols)
        For Each r In rows
            tw.Row(cols, r)
        Next
        Pending(inProc, If(noCount, 0US, TdsWriter.DONE_COUNT), &HC1, rows.Count)
    End Sub

    ' ---------------------------------------------------------------- result columns

    ''' <summary>Each column's TDS type: from its declared SQL Server type, else from the values it holds.</summary>
    Private Shared Function Columns(rdr As SQLiteDataReader, rows As List(Of Object())) As List(Of ColInfo)
        Dim cols As New List(Of ColInfo)
        For c = 0 To rdr.FieldCount - 1
            Dim decl = If(rdr.GetDataTypeName(c), "")
            Dim name = rdr.GetName(c)
            If decl = "" AndAlso Not Simple.IsMatch(name) Then name = ""
            Dim col As New ColInfo With {.Name = name}
            Dim kind = KindOf(decl, col.Scale)
            If Not kind.HasValue Then kind = KindOfValues(rows, c, col.Scale)
            If kind.Value = ColKind.Int4 AndAlso Not decl.Trim().Equals("int", StringComparison.OrdinalIgnoreCase) AndAlso
                rows.Any(Function(r) Not TypeOf r(c) Is DBNull AndAlso IsWide(r(c))) Then kind = ColKind.Int8
            col.Kind = kind.Value
            cols.Add(col)
        Next
        Return cols
    End Function

    Private Shared Function IsWide(v As Object) As Boolean
        Try
            Dim l = Convert.ToInt64(v, CultureInfo.InvariantCulture)
            Return l > Integer.MaxValue OrElse l < Integer.MinValue
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function KindOf(decl As String, ByRef scale As Integer) As ColKind?
        Dim d = decl.ToLowerInvariant().Trim()
        Dim args = ""
        Dim p = d.IndexOf("("c)
        If p >= 0 Then
            args = d.Substring(p + 1).TrimEnd(")"c, " "c)
            d = d.Substring(0, p).Trim()
        End If
        Select Case d
            Case "uniqueidentifier", "guid" : Return ColKind.Guid
            Case "bigint" : Return ColKind.Int8
            Case "int", "integer" : Return ColKind.Int4
            Case "smallint" : Return ColKind.Int2
            Case "tinyint" : Return ColKind.Int1
            Case "bit", "bool", "boolean" : Return ColKind.Bit
            Case "float", "double" : Return ColKind.Flt8
            Case "real" : Return ColKind.Flt4
            Case "decimal", "numeric"
                Dim parts = args.Split(","c)
                ' A bare decimal or numeric gets scale 4 here, whereas SQL Server reads it as
                ' decimal(18,0).
                scale = 4
                If parts.Length = 2 Then Integer.TryParse(parts(1).Trim(), scale)
                If parts.Length = 1 AndAlso args <> "" Then scale = 0
                Return ColKind.Dec
            Case "money", "smallmoney"
                scale = 4
                Return ColKind.Dec
            ' date goes out as datetime, and time and datetimeoffset go out as text, whereas SQL
            ' Server sends each in its own TDS type.
            Case "datetime", "datetime2", "smalldatetime", "date" : Return ColKind.DateTime
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "xml", "sysname", "time", "datetimeoffset", "clob", "sql_variant" : Return ColKind.NVarChar
            Case "binary", "varbinary", "image", "blob", "timestamp", "rowversion" : Return ColKind.VarBinary
        End Select
        Return Nothing
    End Function

    Private Shared Function KindOfValues(rows As List(Of Object()), c As Integer, ByRef scale As Integer) As ColKind
        Dim values = rows.Select(Function(r) r(c)).Where(Function(x) Not TypeOf x Is DBNull).ToList()
        ' An undeclared column takes its type from the rows returned, nvarchar when none is
        ' non-null, whereas SQL Server fixes it from the query alone.
        If values.Count = 0 Then Return ColKind.NVarChar
        Dim v = values(0)
        If TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then
            Return If(values.All(Function(x) TypeOf x Is Long OrElse TypeOf x Is Integer OrElse TypeOf x Is Short OrElse TypeOf x Is Byte), ColKind.Int4, ColKind.Flt8)
        End If
        If TypeOf v Is Double OrElse TypeOf v Is Single Then Return ColKind.Flt8
        If TypeOf v Is Decimal Then
            scale = 4
            Return ColKind.Dec
        End If
        If TypeOf v Is Boolean Then Return ColKind.Bit
        If TypeOf v Is Date Then Return ColKind.DateTime
        If TypeOf v Is Guid Then Return ColKind.Guid
        If TypeOf v Is Byte() Then Return ColKind.VarBinary
        If values.All(Function(x) TypeOf x Is String AndAlso GuidText.IsMatch(CStr(x))) Then Return ColKind.Guid
        If values.All(Function(x) TypeOf x Is String AndAlso DateText.IsMatch(CStr(x))) Then Return ColKind.DateTime
        Return ColKind.NVarChar
    End Function

    ''' <summary>A value as the column's TDS type wants it.</summary>
    Private Shared Function Coerce(v As Object, kind As ColKind) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Dim inv = CultureInfo.InvariantCulture
        Select Case kind
            Case ColKind.Guid
                If TypeOf v Is Guid Then Return v
                If TypeOf v Is Byte() Then Return New Guid(CType(v, Byte()))
                Return New Guid(Convert.ToString(v, inv).Trim())
            Case ColKind.DateTime
                Return SqlFunctions.ToDate(v).Value
            Case ColKind.Int1 : Return Convert.ToByte(v, inv)
            Case ColKind.Int2 : Return Convert.ToInt16(v, inv)
            Case ColKind.Int4 : Return Convert.ToInt32(v, inv)
            Case ColKind.Int8 : Return Convert.ToInt64(v, inv)
            Case ColKind.Bit
                If TypeOf v Is String Then
                    Dim s = CStr(v).Trim()
                    Return s = "1" OrElse s.Equals("true", StringComparison.OrdinalIgnoreCase)
                End If
                Return Convert.ToDouble(v, inv) <> 0
            Case ColKind.Flt4 : Return Convert.ToSingle(v, inv)
            Case ColKind.Flt8 : Return Convert.ToDouble(v, inv)
            Case ColKind.Dec
                If TypeOf v Is String Then Return Decimal.Parse(CStr(v), NumberStyles.Float, inv)
                Return Convert.ToDecimal(v, inv)
            Case ColKind.VarBinary
                If TypeOf v Is Byte() Then Return v
                If TypeOf v Is Guid Then Return CType(v, Guid).ToByteArray()
                Return Text.Encoding.UTF8.GetBytes(Convert.ToString(v, inv))
            Case Else
                If TypeOf v Is String Then Return v
                If TypeOf v Is Date Then Return SqlFunctions.DateText(CDate(v))
                If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(v, Byte()))
                If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
                Return Convert.ToString(v, inv)
        End Select
    End Function

    ' ---------------------------------------------------------------- transactions

    Private Sub Exec(sql As String)
        Using cmd As New SQLiteCommand(sql, cn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub BeginTransaction(writer As TdsWriter)
        tw = writer
        If tranCount > 0 AndAlso cn.AutoCommit Then tranCount = 0
        If tranCount = 0 Then
            ' BEGIN IMMEDIATE takes SQLite's write lock on the whole file at once, whereas SQL
            ' Server's BEGIN TRANSACTION locks nothing until data is touched.
            Exec("BEGIN IMMEDIATE")
            savepoints.Clear()
            tranId = BitConverter.GetBytes(Interlocked.Increment(lastTransactionId))
            Flush(True)
            tw.EnvChangeBytes(8, tranId, New Byte() {})
        End If
        tranCount += 1
    End Sub

    Public Sub CommitTransaction(writer As TdsWriter)
        tw = writer
        If tranCount > 0 AndAlso cn.AutoCommit Then tranCount = 0
        If tranCount = 0 Then Throw New InvalidOperationException("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount -= 1
        If tranCount = 0 Then
            Exec("COMMIT")
            Flush(True)
            tw.EnvChangeBytes(9, New Byte() {}, tranId)
        End If
    End Sub

    Public Sub RollbackTransaction(writer As TdsWriter, name As String)
        tw = writer
        If Not String.IsNullOrEmpty(name) AndAlso savepoints.Contains(name, StringComparer.OrdinalIgnoreCase) Then
            Exec("ROLLBACK TO """ & name.Replace("""", """""") & """")
            Return
        End If
        ' A name that is not a savepoint rolls back the whole transaction here, whereas SQL Server
        ' fails unless it names the outermost transaction.
        If tranCount > 0 AndAlso cn.AutoCommit Then tranCount = 0
        If tranCount = 0 Then Throw New InvalidOperationException("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        tranCount = 0
        Exec("ROLLBACK")
        Flush(True)
        tw.EnvChangeBytes(10, New Byte() {}, tranId)
    End Sub

    Public Sub SaveTransaction(name As String)
        If tranCount = 0 Then Throw New InvalidOperationException("Cannot save a transaction outside a transaction.")
        Exec("SAVEPOINT """ & name.Replace("""", """""") & """")
        savepoints.Add(name)
    End Sub
End Class
