' Stand-in for SQL Server: a small working replacement written for this project.
' Splits T-SQL into statements (with IF / ELSE and BEGIN ... END blocks) and turns the T-SQL forms
' that the program uses into SQLite's: [names], dbo., N'..', TOP n, ISNULL, CONVERT, CAST types,
' + on strings, dbo.F_Split, table hints, and CREATE TABLE's SQL Server-only clauses.
Imports System.Text

Friend Enum TokKind
    Word
    Quoted
    Str
    Num
    Param
    Op
End Enum

Friend Class Tok
    Public Kind As TokKind
    Public Text As String

    Public Sub New(kind As TokKind, text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    ''' <summary>True for a word (keyword or plain name) equal to one of the given ones.</summary>
    Public Function [Is](ParamArray words As String()) As Boolean
        If Kind <> TokKind.Word Then Return False
        For Each x In words
            If String.Equals(Text, x, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The name it stands for: a word or a quoted name without its quotes.</summary>
    Public ReadOnly Property Name As String
        Get
            If Kind = TokKind.Quoted Then Return Text.Substring(1, Text.Length - 2).Replace("""""", """")
            Return Text
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>A statement of a batch: a simple one (Tokens), or an IF with its branches, or a BEGIN ... END block.</summary>
Friend Class Stmt
    Public Tokens As List(Of Tok)
    Public Condition As List(Of Tok)
    Public ThenPart As List(Of Stmt)
    Public ElsePart As List(Of Stmt)
    Public Block As List(Of Stmt)
End Class

Friend Module SqlTranslator

    ' ---------------------------------------------------------------- tokens

    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim list As New List(Of Tok)
        Dim i = 0
        Dim n = sql.Length
        While i < n
            Dim c = sql(i)
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> ControlChars.Lf
                    i += 1
                End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim start = i
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then
                            i += 2
                            Continue While
                        End If
                        Exit While
                    End If
                    i += 1
                End While
                i = Math.Min(i + 1, n)
                list.Add(New Tok(TokKind.Str, sql.Substring(start, i - start)))
            ElseIf c = "["c Then
                ' The first "]" ends the name. SQL Server reads "]]" inside brackets as one "]"
                ' character, so such a name is cut short here.
                Dim e = sql.IndexOf("]"c, i + 1)
                If e < 0 Then e = n - 1
                list.Add(New Tok(TokKind.Quoted, """" & sql.Substring(i + 1, e - i - 1).Replace("""", """""") & """"))
                i = e + 1
            ElseIf c = """"c Then
                Dim e = sql.IndexOf(""""c, i + 1)
                If e < 0 Then e = n - 1
                list.Add(New Tok(TokKind.Quoted, sql.Substring(i, e - i + 1)))
                i = e + 1
            ElseIf c = "@"c AndAlso i + 1 < n AndAlso sql(i + 1) = "@"c Then
                Dim start = i
                i += 2
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c)
                    i += 1
                End While
                list.Add(New Tok(TokKind.Word, sql.Substring(start, i - start)))
            ElseIf c = "@"c Then
                Dim start = i
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c)
                    i += 1
                End While
                list.Add(New Tok(TokKind.Param, sql.Substring(start, i - start)))
            ElseIf (c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c)) Then
                Dim start = i + 2
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i))
                    i += 1
                End While
                list.Add(New Tok(TokKind.Str, "x'" & sql.Substring(start, i - start) & "'"))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                Dim start = i
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                    i += 1
                End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i))
                        i += 1
                    End While
                End If
                list.Add(New Tok(TokKind.Num, sql.Substring(start, i - start)))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                Dim start = i
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c)
                    i += 1
                End While
                list.Add(New Tok(TokKind.Word, sql.Substring(start, i - start)))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    list.Add(New Tok(TokKind.Op, two))
                    i += 2
                Else
                    list.Add(New Tok(TokKind.Op, c.ToString()))
                    i += 1
                End If
            End If
        End While
        Return list
    End Function

    Private Function IsOp(t As Tok, op As String) As Boolean
        Return t IsNot Nothing AndAlso t.Kind = TokKind.Op AndAlso t.Text = op
    End Function

    ''' <summary>Index of the ")" that closes the "(" at index open.</summary>
    Public Function CloseOf(toks As List(Of Tok), open As Integer) As Integer
        Dim depth = 0
        For i = open To toks.Count - 1
            If IsOp(toks(i), "(") Then depth += 1
            If IsOp(toks(i), ")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Return toks.Count - 1
    End Function

    ''' <summary>The comma-separated arguments between the "(" at open and its ")".</summary>
    Private Function Args(toks As List(Of Tok), open As Integer, close As Integer) As List(Of List(Of Tok))
        Dim result As New List(Of List(Of Tok))
        Dim cur As New List(Of Tok)
        Dim depth = 0
        For i = open + 1 To close - 1
            Dim t = toks(i)
            If IsOp(t, "(") Then depth += 1
            If IsOp(t, ")") Then depth -= 1
            If depth = 0 AndAlso IsOp(t, ",") Then
                result.Add(cur)
                cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        If cur.Count > 0 OrElse result.Count > 0 Then result.Add(cur)
        Return result
    End Function

    ' ---------------------------------------------------------------- statements

    Private ReadOnly StatementWords As String() = {"SELECT", "INSERT", "UPDATE", "DELETE", "SET", "IF", "ELSE", "BEGIN", "END", "COMMIT", "ROLLBACK", "SAVE", "CREATE", "DROP", "ALTER", "DECLARE", "EXEC", "EXECUTE", "PRINT", "TRUNCATE", "USE", "RETURN", "GO", "WHILE", "MERGE", "RAISERROR"}

    ''' <summary>Parses a batch into its statements.</summary>
    Public Function Parse(sql As String) As List(Of Stmt)
        Dim toks = Tokenize(sql)
        Dim i = 0
        Return ParseList(toks, i, False)
    End Function

    Private Function ParseList(toks As List(Of Tok), ByRef i As Integer, inBlock As Boolean) As List(Of Stmt)
        Dim list As New List(Of Stmt)
        While i < toks.Count
            If IsOp(toks(i), ";") OrElse toks(i).Is("GO") Then
                i += 1
                Continue While
            End If
            If inBlock AndAlso toks(i).Is("END") Then Exit While
            Dim s = ParseOne(toks, i)
            If s IsNot Nothing Then list.Add(s)
        End While
        Return list
    End Function

    Private Function ParseOne(toks As List(Of Tok), ByRef i As Integer) As Stmt
        While i < toks.Count AndAlso IsOp(toks(i), ";")
            i += 1
        End While
        If i >= toks.Count Then Return Nothing
        Dim t = toks(i)
        If t.Is("IF") Then
            i += 1
            Dim cond As New List(Of Tok)
            Dim depth = 0
            While i < toks.Count
                Dim c = toks(i)
                If IsOp(c, "(") Then depth += 1
                If IsOp(c, ")") Then depth -= 1
                If depth = 0 AndAlso cond.Count > 0 AndAlso c.Kind = TokKind.Word AndAlso c.Is(StatementWords) Then Exit While
                cond.Add(c)
                i += 1
            End While
            Dim s As New Stmt With {.Condition = cond, .ThenPart = New List(Of Stmt)}
            Dim thenStmt = ParseOne(toks, i)
            If thenStmt IsNot Nothing Then s.ThenPart.Add(thenStmt)
            While i < toks.Count AndAlso IsOp(toks(i), ";")
                i += 1
            End While
            If i < toks.Count AndAlso toks(i).Is("ELSE") Then
                i += 1
                s.ElsePart = New List(Of Stmt)
                Dim elseStmt = ParseOne(toks, i)
                If elseStmt IsNot Nothing Then s.ElsePart.Add(elseStmt)
            End If
            Return s
        End If
        If t.Is("BEGIN") AndAlso Not (i + 1 < toks.Count AndAlso toks(i + 1).Is("TRAN", "TRANSACTION", "DISTRIBUTED")) Then
            i += 1
            Dim s As New Stmt With {.Block = ParseList(toks, i, True)}
            If i < toks.Count AndAlso toks(i).Is("END") Then i += 1
            Return s
        End If
        ' A simple statement runs up to ";" or to the word that starts the next one.
        Dim first = t
        Dim body As New List(Of Tok) From {t}
        i += 1
        Dim d = 0
        Dim cases = 0
        Dim hasSet = False
        Dim hasValues = False
        While i < toks.Count
            Dim c = toks(i)
            If IsOp(c, "(") Then d += 1
            If IsOp(c, ")") Then d -= 1
            If d = 0 Then
                If IsOp(c, ";") Then Exit While
                If c.Is("CASE") Then cases += 1
                If c.Is("END") AndAlso cases > 0 Then
                    cases -= 1
                ElseIf c.Is("VALUES") Then
                    hasValues = True
                ElseIf c.Is(StatementWords) AndAlso StartsStatement(first, body, c, If(i + 1 < toks.Count, toks(i + 1), Nothing), hasSet, hasValues) Then
                    Exit While
                End If
                If c.Is("SET") Then hasSet = True
            End If
            body.Add(c)
            i += 1
        End While
        Return New Stmt With {.Tokens = body}
    End Function

    ''' <summary>Whether a statement word at depth 0 begins a new statement or belongs to the current one.</summary>
    Private Function StartsStatement(first As Tok, body As List(Of Tok), c As Tok, nxt As Tok, hasSet As Boolean, hasValues As Boolean) As Boolean
        Dim prev = body(body.Count - 1)
        If c.Is("GO", "END", "ELSE") Then Return True
        ' ALTER TABLE t ALTER COLUMN / DROP CONSTRAINT stay one statement.
        If c.Is("CREATE", "ALTER", "DROP") AndAlso Not (nxt IsNot Nothing AndAlso nxt.Is("TABLE", "VIEW", "INDEX", "UNIQUE", "CLUSTERED", "NONCLUSTERED", "PROCEDURE", "PROC", "FUNCTION", "TRIGGER", "DATABASE", "SCHEMA", "TYPE", "STATISTICS", "SYNONYM")) Then Return False
        If first.Is("CREATE", "ALTER") Then
            ' ON DELETE CASCADE, ON UPDATE SET NULL, CREATE VIEW v AS SELECT, ALTER DATABASE d SET ... WITH ROLLBACK
            If prev.Is("ON", "AS", "DELETE", "UPDATE", "FOR", "AFTER", "OF") OrElse c.Is("ROLLBACK") Then Return False
            If c.Is("SET") AndAlso body.Count > 1 AndAlso body(1).Is("DATABASE") Then Return False
            Return True
        End If
        If first.Is("DROP") AndAlso c.Is("IF") Then Return False
        If c.Is("SELECT") Then
            If prev.Is("UNION", "ALL", "EXCEPT", "INTERSECT") Then Return False
            If first.Is("INSERT") AndAlso Not hasValues AndAlso Not body.Any(Function(x) x.Is("SELECT")) Then Return False
            If first.Is("WITH") Then Return False
        End If
        If c.Is("SET") AndAlso first.Is("UPDATE") AndAlso Not hasSet Then Return False
        Return True
    End Function

    ' ---------------------------------------------------------------- T-SQL to SQLite

    Private ReadOnly TypeNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "nvarchar", "varchar", "nchar", "char", "ntext", "text", "xml", "sysname", "uniqueidentifier",
        "int", "bigint", "smallint", "tinyint", "bit", "float", "real", "decimal", "numeric", "money", "smallmoney",
        "datetime", "datetime2", "smalldatetime", "date", "time", "datetimeoffset", "varbinary", "binary", "image",
        "timestamp", "rowversion", "sql_variant"}

    ''' <summary>The SQLite type that a CAST or CONVERT to a SQL Server type becomes.</summary>
    Private Function CastType(name As String) As String
        Select Case name.ToLowerInvariant()
            Case "int", "bigint", "smallint", "tinyint", "bit" : Return "INTEGER"
            Case "float", "real" : Return "REAL"
            Case "decimal", "numeric", "money", "smallmoney" : Return "NUMERIC"
            Case "varbinary", "binary", "image" : Return "BLOB"
            Case Else : Return "TEXT"
        End Select
    End Function

    Private Function W(text As String) As Tok
        Return New Tok(TokKind.Word, text)
    End Function

    Private Function O(text As String) As Tok
        Return New Tok(TokKind.Op, text)
    End Function

    ''' <summary>Turns one simple statement's tokens into SQLite's SQL text.</summary>
    Public Function ToSqlite(source As List(Of Tok)) As String
        Dim isDdl = source.Count > 0 AndAlso source(0).Is("CREATE", "ALTER")
        Dim toks = Rewrite(FixRightJoins(source), isDdl)
        If isDdl Then DdlColumns(toks)
        Dim sb As New StringBuilder()
        For Each t In toks
            If sb.Length > 0 Then sb.Append(" "c)
            sb.Append(t.Text)
        Next
        Return sb.ToString()
    End Function

    Private Function Rewrite(toks As List(Of Tok), isDdl As Boolean) As List(Of Tok)
        Dim outp As New List(Of Tok)
        Dim limits As New Dictionary(Of Integer, List(Of Tok)) ' depth -> pending LIMIT of a TOP
        Dim depth = 0
        Dim i = 0
        While i < toks.Count
            Dim t = toks(i)
            Dim nxt = If(i + 1 < toks.Count, toks(i + 1), Nothing)
            Dim prev = If(outp.Count > 0, outp(outp.Count - 1), Nothing)

            ' dbo.name and [dbo].[name]: SQLite has one schema.
            If (t.Kind = TokKind.Word OrElse t.Kind = TokKind.Quoted) AndAlso t.Name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso IsOp(nxt, ".") Then
                i += 2
                Continue While
            End If
            If t.Kind = TokKind.Quoted AndAlso isDdl AndAlso TypeNames.Contains(t.Name) AndAlso prev IsNot Nothing AndAlso (prev.Kind = TokKind.Quoted OrElse prev.Kind = TokKind.Word) AndAlso Not prev.Is("TABLE", "INDEX", "ON", "KEY", "CONSTRAINT", "REFERENCES") Then
                t = W(t.Name)
            End If

            If IsOp(t, "(") Then
                depth += 1
            ElseIf IsOp(t, ")") Then
                If limits.ContainsKey(depth) Then
                    outp.AddRange(limits(depth))
                    limits.Remove(depth)
                End If
                depth -= 1
            End If

            ' TOP n / TOP (n) becomes a LIMIT at the end of the same SELECT.
            If t.Is("TOP") AndAlso prev IsNot Nothing AndAlso prev.Is("SELECT", "DISTINCT", "ALL") AndAlso nxt IsNot Nothing Then
                Dim lim As New List(Of Tok) From {W("LIMIT")}
                If IsOp(nxt, "(") Then
                    Dim c = CloseOf(toks, i + 1)
                    lim.AddRange(Rewrite(toks.GetRange(i + 1, c - i), False))
                    i = c + 1
                Else
                    lim.Add(nxt)
                    i += 2
                End If
                ' TOP n PERCENT: taken as all rows.
                If i < toks.Count AndAlso toks(i).Is("PERCENT") Then
                    i += 1
                    Continue While
                End If
                limits(depth) = lim
                Continue While
            End If

            ' WITH (NOLOCK), WITH (PAD_INDEX = OFF, ...): hints and storage options go.
            If t.Is("WITH") AndAlso IsOp(nxt, "(") AndAlso prev IsNot Nothing Then
                i = CloseOf(toks, i + 1) + 1
                Continue While
            End If
            If isDdl Then
                If t.Is("INCLUDE") AndAlso IsOp(nxt, "(") Then
                    i = CloseOf(toks, i + 1) + 1
                    Continue While
                End If
                If t.Is("CLUSTERED", "NONCLUSTERED") Then
                    i += 1
                    Continue While
                End If
                If (t.Is("ON", "TEXTIMAGE_ON")) AndAlso nxt IsNot Nothing AndAlso nxt.Name.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                    i += 2
                    Continue While
                End If
                If IsOp(t, "(") AndAlso nxt IsNot Nothing AndAlso nxt.Is("max") Then
                    i += 3
                    depth -= 1
                    Continue While
                End If
                If t.Is("IDENTITY") Then
                    ' [ID] [int] IDENTITY(1,1): the type becomes SQLite's auto-numbered key.
                    If outp.Count > 0 AndAlso (outp(outp.Count - 1).Kind = TokKind.Word) Then outp.RemoveAt(outp.Count - 1)
                    ' Any seed and increment in IDENTITY(seed, increment) are dropped, so
                    ' numbering starts at 1 and steps by 1 whatever the T-SQL asked for.
                    outp.AddRange({W("INTEGER"), W("PRIMARY"), W("KEY"), W("AUTOINCREMENT")})
                    i += 1
                    If i < toks.Count AndAlso IsOp(toks(i), "(") Then i = CloseOf(toks, i) + 1
                    Continue While
                End If
            End If
            If t.Is("COLLATE") AndAlso nxt IsNot Nothing Then
                outp.Add(t)
                ' Only a "_CI" anywhere in the name matters here. Accent, kana and width
                ' sensitivity in a SQL Server collation name have no effect.
                outp.Add(W(If(nxt.Text.IndexOf("_CI", StringComparison.OrdinalIgnoreCase) >= 0, "NOCASE", "BINARY")))
                i += 2
                Continue While
            End If

            ' Functions.
            If t.Kind = TokKind.Word AndAlso IsOp(nxt, "(") Then
                Dim close = CloseOf(toks, i + 1)
                Dim a = Args(toks, i + 1, close)
                Dim repl As List(Of Tok) = Nothing
                Select Case t.Text.ToUpperInvariant()
                    Case "ISNULL" : repl = Call1("IFNULL", a)
                    Case "SUBSTRING" : repl = Call1("SUBSTR", a)
                    Case "SCOPE_IDENTITY" : repl = New List(Of Tok) From {W("last_insert_rowid"), O("("), O(")")}
                    Case "LEFT"
                        If a.Count = 2 Then repl = Call1("SUBSTR", {a(0), New List(Of Tok) From {New Tok(TokKind.Num, "1")}, a(1)}.ToList())
                    Case "RIGHT"
                        If a.Count = 2 Then
                            Dim neg As New List(Of Tok) From {O("-"), O("(")}
                            neg.AddRange(a(1))
                            neg.Add(O(")"))
                            repl = Call1("SUBSTR", {a(0), neg}.ToList())
                        End If
                    Case "CAST"
                        Dim asAt = -1
                        Dim dd = 0
                        For k = i + 2 To close - 1
                            If IsOp(toks(k), "(") Then dd += 1
                            If IsOp(toks(k), ")") Then dd -= 1
                            If dd = 0 AndAlso toks(k).Is("AS") Then asAt = k
                        Next
                        ' Only the type word is kept, so a length or precision such as
                        ' nvarchar(10) or decimal(9,2) is dropped. SQL Server would truncate or
                        ' round the value to that size.
                        If asAt > 0 Then repl = CastOf(toks.GetRange(i + 2, asAt - i - 2), toks(asAt + 1).Name)
                    Case "CONVERT"
                        ' A third style argument is ignored, so the date and number formats that
                        ' SQL Server picks by style code do not apply.
                        If a.Count >= 2 AndAlso a(0).Count > 0 Then repl = CastOf(a(1), a(0)(0).Name)
                    Case "DATEADD", "DATEDIFF", "DATEPART"
                        ' The date part is a bare word in T-SQL; the functions take it as a string.
                        If a.Count > 0 AndAlso a(0).Count = 1 AndAlso a(0)(0).Kind = TokKind.Word Then
                            a(0)(0) = New Tok(TokKind.Str, "'" & a(0)(0).Text & "'")
                            repl = Call1(t.Text, a)
                        End If
                    Case "OBJECT_ID"
                        ' A second, type argument such as 'U' is not checked. Any sqlite_master
                        ' entry with that name, including an index or trigger, gives a non-NULL
                        ' result.
                        If a.Count >= 1 AndAlso a(0).Count = 1 AndAlso a(0)(0).Kind = TokKind.Str Then
                            Dim nm = a(0)(0).Text.Trim("'"c).Replace("[", "").Replace("]", "")
                            If nm.StartsWith("dbo.", StringComparison.OrdinalIgnoreCase) Then nm = nm.Substring(4)
                            repl = Tokenize(String.Format("(SELECT rowid FROM sqlite_master WHERE name = '{0}' COLLATE NOCASE)", nm.Replace("'", "''")))
                        End If
                    Case "F_SPLIT"
                        If a.Count = 2 Then
                            Dim lst = ToSqlite(a(0))
                            Dim sep = ToSqlite(a(1))
                            repl = Tokenize(String.Format("(WITH RECURSIVE _split(Value, rest) AS (SELECT NULL, {0} || {1} UNION ALL SELECT substr(rest, 1, instr(rest, {1}) - 1), substr(rest, instr(rest, {1}) + length({1})) FROM _split WHERE rest <> '') SELECT trim(Value) AS Value FROM _split WHERE Value IS NOT NULL AND trim(Value) <> '')", lst, sep))
                        End If
                End Select
                If repl IsNot Nothing Then
                    outp.AddRange(repl)
                    i = close + 1
                    Continue While
                End If
            End If

            If t.Kind = TokKind.Word Then
                Select Case t.Text.ToUpperInvariant()
                    Case "@@IDENTITY" : t = W("last_insert_rowid()")
                    ' SQLite's changes() counts only rows changed by INSERT, UPDATE or DELETE. SQL
                    ' Server's @@ROWCOUNT also counts the rows a SELECT returned.
                    Case "@@ROWCOUNT" : t = W("changes()")
                    Case "@@VERSION" : t = New Tok(TokKind.Str, "'Microsoft SQL Server stand-in on SQLite'")
                    Case "CURRENT_TIMESTAMP" : t = W("GETDATE()")
                End Select
                ' SQL Server's TRUNCATE TABLE resets an IDENTITY column to its seed. SQLite's
                ' DELETE FROM keeps the AUTOINCREMENT counter, so new rows carry on numbering
                ' after the old ones.
                If t.Is("TRUNCATE") AndAlso nxt IsNot Nothing AndAlso nxt.Is("TABLE") Then
                    outp.AddRange({W("DELETE"), W("FROM")})
                    i += 2
                    Continue While
                End If
            End If

            ' + next to a string literal joins strings.
            If IsOp(t, "+") AndAlso ((prev IsNot Nothing AndAlso prev.Kind = TokKind.Str) OrElse (nxt IsNot Nothing AndAlso nxt.Kind = TokKind.Str)) Then
                t = O("||")
            End If

            outp.Add(t)
            i += 1
        End While
        ' A pending TOP at the outer level ends the statement.
        If limits.ContainsKey(0) Then outp.AddRange(limits(0))
        Return outp
    End Function

    ' ---------------------------------------------------------------- RIGHT JOIN

    ''' <summary>A FROM clause as a tree: a table (Leaf) or a join of two trees.</summary>
    Private Class JoinNode
        Public Leaf As List(Of Tok)
        Public Left As JoinNode
        Public Right As JoinNode
        Public Type As List(Of Tok)
        Public Cond As List(Of Tok)
    End Class

    Private Function IsJoinWord(t As Tok) As Boolean
        Return t.Is("INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN", "OUTER")
    End Function

    ''' <summary>SQLite (as packaged) has no RIGHT JOIN: A RIGHT JOIN B ON c becomes B LEFT JOIN (A) ON c,
    ''' also where T-SQL nests joins as "A RIGHT JOIN B INNER JOIN C ON x ON y"; a nested join without RIGHT
    ''' ("A LEFT JOIN B LEFT JOIN C ON x ON y", which SQLite does not parse) is put in brackets the same way.</summary>
    Private Function FixRightJoins(source As List(Of Tok)) As List(Of Tok)
        Dim toks As New List(Of Tok)(source)
        If Not toks.Any(Function(x) x.Is("RIGHT", "JOIN")) Then Return toks
        For k = toks.Count - 1 To 0 Step -1
            If Not toks(k).Is("FROM") Then Continue For
            Dim e = k + 1
            Dim depth = 0
            Dim hasRight = False
            Dim nested = False
            Dim opened = 0
            While e < toks.Count
                Dim t = toks(e)
                If IsOp(t, "(") Then depth += 1
                If IsOp(t, ")") Then
                    If depth = 0 Then Exit While
                    depth -= 1
                End If
                If depth = 0 AndAlso (IsOp(t, ";") OrElse t.Is("WHERE", "GROUP", "ORDER", "HAVING", "UNION", "EXCEPT", "INTERSECT", "LIMIT", "OPTION")) Then Exit While
                If depth = 0 AndAlso t.Is("RIGHT") AndAlso e + 1 < toks.Count AndAlso toks(e + 1).Is("JOIN", "OUTER") Then hasRight = True
                If depth = 0 AndAlso t.Is("JOIN") AndAlso Not toks(e - 1).Is("CROSS") Then
                    If opened > 0 Then nested = True
                    opened += 1
                End If
                If depth = 0 AndAlso t.Is("ON") AndAlso opened > 0 Then opened -= 1
                e += 1
            End While
            If Not hasRight AndAlso Not nested Then Continue For
            Dim clause = toks.GetRange(k + 1, e - k - 1)
            Dim p = 0
            Dim node = ParseJoin(clause, p, False)
            If p <> clause.Count Then Continue For
            toks.RemoveRange(k + 1, clause.Count)
            toks.InsertRange(k + 1, EmitJoin(node))
        Next
        Return toks
    End Function

    Private Function ParsePrimary(c As List(Of Tok), ByRef p As Integer) As JoinNode
        Dim leaf As New List(Of Tok)
        Dim depth = 0
        While p < c.Count
            Dim t = c(p)
            If depth = 0 AndAlso (IsJoinWord(t) OrElse t.Is("ON") OrElse IsOp(t, ",")) AndAlso leaf.Count > 0 Then Exit While
            If IsOp(t, "(") Then depth += 1
            If IsOp(t, ")") Then depth -= 1
            leaf.Add(t)
            p += 1
        End While
        Return New JoinNode With {.Leaf = leaf}
    End Function

    Private Function ParseJoin(c As List(Of Tok), ByRef p As Integer, nested As Boolean) As JoinNode
        Dim left = ParsePrimary(c, p)
        While p < c.Count
            Dim t = c(p)
            If t.Is("ON") Then Return left
            Dim type As New List(Of Tok)
            If IsOp(t, ",") Then
                type.Add(t)
                p += 1
            ElseIf IsJoinWord(t) Then
                While p < c.Count AndAlso IsJoinWord(c(p))
                    type.Add(c(p))
                    p += 1
                    If type(type.Count - 1).Is("JOIN") Then Exit While
                End While
            Else
                Exit While
            End If
            Dim node As New JoinNode With {.Left = left, .Type = type}
            If IsOp(t, ",") OrElse t.Is("CROSS") Then
                node.Right = ParsePrimary(c, p)
            Else
                node.Right = ParseJoin(c, p, True)
                If p >= c.Count OrElse Not c(p).Is("ON") Then Return left
                p += 1
                node.Cond = New List(Of Tok)
                Dim depth = 0
                While p < c.Count
                    Dim x = c(p)
                    If depth = 0 AndAlso (IsJoinWord(x) OrElse x.Is("ON") OrElse IsOp(x, ",")) Then Exit While
                    If IsOp(x, "(") Then depth += 1
                    If IsOp(x, ")") Then depth -= 1
                    node.Cond.Add(x)
                    p += 1
                End While
            End If
            left = node
        End While
        Return left
    End Function

    Private Function EmitJoin(n As JoinNode, Optional wrap As Boolean = False) As List(Of Tok)
        If n.Leaf IsNot Nothing Then Return n.Leaf
        Dim r As New List(Of Tok)
        Dim isRight = n.Type.Any(Function(x) x.Is("RIGHT"))
        If isRight Then
            r.AddRange(EmitJoin(n.Right, True))
            r.AddRange({W("LEFT"), W("OUTER"), W("JOIN")})
            r.AddRange(EmitJoin(n.Left, True))
        Else
            r.AddRange(EmitJoin(n.Left))
            r.AddRange(n.Type)
            r.AddRange(EmitJoin(n.Right, True))
        End If
        If n.Cond IsNot Nothing Then
            r.Add(W("ON"))
            r.AddRange(n.Cond)
        End If
        If wrap Then
            r.Insert(0, O("("))
            r.Add(O(")"))
        End If
        Return r
    End Function

    Private ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "nvarchar", "varchar", "nchar", "char", "ntext", "text", "sysname", "uniqueidentifier", "xml"}

    ''' <summary>In CREATE / ALTER TABLE: character and GUID columns compare without case, as under
    ''' SQL Server's default collation; an IDENTITY column is the key, so a table-level PRIMARY KEY goes.</summary>
    Private Sub DdlColumns(toks As List(Of Tok))
        Dim k = 1
        While k < toks.Count
            Dim t = toks(k)
            Dim prev = toks(k - 1)
            If t.Kind = TokKind.Word AndAlso TextTypes.Contains(t.Text) AndAlso (prev.Kind = TokKind.Quoted OrElse (prev.Kind = TokKind.Word AndAlso Not prev.Is("AS", "TABLE", "ON", "ADD", "COLUMN", "CONSTRAINT", "KEY"))) Then
                Dim at = k + 1
                If at < toks.Count AndAlso IsOp(toks(at), "(") Then at = CloseOf(toks, at) + 1
                toks.InsertRange(at, {W("COLLATE"), W("NOCASE")})
                k = at + 2
                Continue While
            End If
            k += 1
        End While
        If Not toks.Any(Function(x) x.Is("AUTOINCREMENT")) Then Return
        Dim depth = 0
        For k = 0 To toks.Count - 3
            If IsOp(toks(k), "(") Then depth += 1
            If IsOp(toks(k), ")") Then depth -= 1
            If depth = 1 AndAlso toks(k).Is("PRIMARY") AndAlso toks(k + 1).Is("KEY") AndAlso IsOp(toks(k + 2), "(") Then
                Dim from = k
                If from >= 2 AndAlso toks(from - 2).Is("CONSTRAINT") Then from -= 2
                If from >= 1 AndAlso IsOp(toks(from - 1), ",") Then from -= 1
                Dim [to] = CloseOf(toks, k + 2)
                toks.RemoveRange(from, [to] - from + 1)
                Return
            End If
        Next
    End Sub

    Private Function Call1(name As String, a As List(Of List(Of Tok))) As List(Of Tok)
        Dim r As New List(Of Tok) From {W(name), O("(")}
        For k = 0 To a.Count - 1
            If k > 0 Then r.Add(O(","))
            r.AddRange(Rewrite(a(k), False))
        Next
        r.Add(O(")"))
        Return r
    End Function

    Private Function CastOf(expr As List(Of Tok), typeName As String) As List(Of Tok)
        Dim r As New List(Of Tok) From {W("CAST"), O("(")}
        r.AddRange(Rewrite(expr, False))
        r.Add(W("AS"))
        r.Add(W(CastType(typeName)))
        r.Add(O(")"))
        If typeName.Equals("uniqueidentifier", StringComparison.OrdinalIgnoreCase) Then
            r.Insert(0, O("("))
            r.Insert(0, W("lower"))
            r.Add(O(")"))
        End If
        Return r
    End Function
End Module
