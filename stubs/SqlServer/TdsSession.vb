' Stand-in for SQL Server: a small working replacement written for this project.
' One client connection: reads TDS packets (PRELOGIN, LOGIN7, SQL batch, RPC, transaction manager,
' attention), hands the SQL to the engine and sends the answer back in packets.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>Reads the values of a request's payload (little-endian, as TDS writes them).</summary>
Friend Class TdsReader
    Public ReadOnly Data As Byte()
    Public Pos As Integer
    ''' <summary>Where the value of the last TypedValue began, after its TYPE_INFO.</summary>
    Public ValueStart As Integer

    Public Sub New(data As Byte())
        Me.Data = data
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property

    Public Function U8() As Byte
        Pos += 1
        Return Data(Pos - 1)
    End Function

    Public Function U16() As UShort
        Pos += 2
        Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(Data, Pos - 4)
    End Function

    Public Function U32() As UInteger
        Pos += 4
        Return BitConverter.ToUInt32(Data, Pos - 4)
    End Function

    Public Function U64() As ULong
        Pos += 8
        Return BitConverter.ToUInt64(Data, Pos - 8)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(Data, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Public Function BVarChar() As String
        Dim n = U8()
        Return Encoding.Unicode.GetString(Bytes(n * 2))
    End Function

    Public Function USVarChar() As String
        Dim n = U16()
        Return Encoding.Unicode.GetString(Bytes(n * 2))
    End Function

    ''' <summary>Skips ALL_HEADERS (TDS 7.2 and up), which opens batches, RPCs and transaction requests.</summary>
    Public Sub SkipAllHeaders()
        Dim total = BitConverter.ToInt32(Data, Pos)
        If total >= 4 AndAlso total <= Data.Length - Pos Then Pos += total
    End Sub

    ''' <summary>A partially length-prefixed value, or Nothing for NULL.</summary>
    Public Function Plp() As Byte()
        Dim total = U64()
        If total = ULong.MaxValue Then Return Nothing
        Using ms As New MemoryStream()
            Do
                Dim n = CInt(U32())
                If n = 0 Then Exit Do
                ms.Write(Data, Pos, n)
                Pos += n
            Loop
            Return ms.ToArray()
        End Using
    End Function

    Private Shared ReadOnly Latin As Encoding = GetLatin()

    Private Shared Function GetLatin() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch ex As Exception
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    ''' <summary>TYPE_INFO followed by the value, as an RPC parameter carries them; DBNull for NULL.</summary>
    Public Function TypedValue() As Object
        Dim t = U8()
        ValueStart = Pos
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : ValueStart = Pos + 1
            Case &H6A, &H6C : ValueStart = Pos + 3
            Case &H28 : ValueStart = Pos
            Case &H29, &H2A, &H2B : ValueStart = Pos + 1
            Case &HA5, &HAD : ValueStart = Pos + 2
            Case &HA7, &HAF, &HE7, &HEF : ValueStart = Pos + 7
            Case &H23, &H63 : ValueStart = Pos + 9
            Case &H22 : ValueStart = Pos + 4
        End Select
        Select Case t
            Case &H30 : Return U8()
            Case &H34 : Return CShort(U16())
            Case &H38 : Return I32()
            Case &H7F : Return CLng(U64())
            Case &H32 : Return U8() <> 0
            Case &H3B : Pos += 4 : Return BitConverter.ToSingle(Data, Pos - 4)
            Case &H3E : Pos += 8 : Return BitConverter.ToDouble(Data, Pos - 8)
            Case &H3D : Return DateTime8()
            Case &H3A
                Dim days = U16()
                Return New Date(1900, 1, 1).AddDays(days).AddMinutes(U16())
            Case &H3C : Return Money8()
            Case &H7A : Return CDec(I32()) / 10000D
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26
                        Select Case n
                            Case 1 : Return U8()
                            Case 2 : Return CShort(U16())
                            Case 4 : Return I32()
                            Case Else : Return CLng(U64())
                        End Select
                    Case &H68 : Return U8() <> 0
                    Case &H6D
                        If n = 4 Then Pos += 4 : Return BitConverter.ToSingle(Data, Pos - 4)
                        Pos += 8 : Return BitConverter.ToDouble(Data, Pos - 8)
                    Case &H6E
                        If n = 4 Then Return CDec(I32()) / 10000D
                        Return Money8()
                    Case &H6F
                        If n = 8 Then Return DateTime8()
                        Dim days = U16()
                        Return New Date(1900, 1, 1).AddDays(days).AddMinutes(U16())
                    Case Else
                        Return New Guid(Bytes(16))
                End Select
            Case &H6A, &H6C
                U8()
                U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim positive = U8() = 1
                Dim mag = Bytes(n - 1)
                Dim value As Decimal = 0
                For i = mag.Length - 1 To 0 Step -1
                    value = value * 256D + mag(i)
                Next
                value /= CDec(Math.Pow(10, scale))
                Return If(positive, value, -value)
            Case &H28
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Return New Date(1, 1, 1).AddDays(UInt(3))
            Case &H29
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Return Time(scale, n)
            Case &H2A, &H2B
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim tlen = If(t = &H2A, n - 3, n - 5)
                Dim tod = Time(scale, tlen)
                Dim d = New Date(1, 1, 1).AddDays(UInt(3)).Add(tod)
                If t = &H2A Then Return d
                Dim offset = CShort(U16())
                Return New DateTimeOffset(d, TimeSpan.Zero).ToOffset(TimeSpan.FromMinutes(offset))
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim maxLen = U16()
                Dim isText = t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF
                If isText Then Pos += 5
                Dim b As Byte()
                If maxLen = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If Not isText Then Return b
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(b), Latin.GetString(b))
            Case &H23, &H63, &H22
                U32()
                If t <> &H22 Then Pos += 5
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim b = Bytes(n)
                If t = &H22 Then Return b
                Return If(t = &H63, Encoding.Unicode.GetString(b), Latin.GetString(b))
            Case &HF1
                If U8() = 1 Then
                    BVarChar() : BVarChar() : USVarChar()
                End If
                Dim b = Plp()
                If b Is Nothing Then Return DBNull.Value
                Return Encoding.Unicode.GetString(b)
            Case Else
                ' Only the listed types can be read. Any other TYPE_INFO, such as sql_variant or a
                ' table-valued parameter, fails the whole request here, while SQL Server accepts
                ' them.
                Throw New NotSupportedException(String.Format("The SQL Server stand-in does not read parameters of TDS type 0x{0:X2}.", t))
        End Select
    End Function

    Private Function UInt(n As Integer) As Integer
        Dim v = 0
        For i = 0 To n - 1
            v = v Or (CInt(U8()) << (8 * i))
        Next
        Return v
    End Function

    Private Function Time(scale As Integer, n As Integer) As TimeSpan
        Dim v As Long = 0
        For i = 0 To n - 1
            v = v Or (CLng(U8()) << (8 * i))
        Next
        Return TimeSpan.FromTicks(CLng(v * Math.Pow(10, 7 - scale)))
    End Function

    Private Function DateTime8() As Date
        Dim days = I32()
        Dim ticks = U32()
        Return New Date(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3))
    End Function

    Private Function Money8() As Decimal
        Dim hi = CLng(I32())
        Dim lo = CLng(U32())
        Return CDec((hi << 32) Or lo) / 10000D
    End Function
End Class

''' <summary>A parameter of an RPC call: name, value, and for output ones the bytes to echo back.</summary>
Friend Class RpcParam
    Public Name As String
    Public Value As Object
    Public IsOutput As Boolean
    ''' <summary>TYPE_INFO and value as sent; TYPE_INFO alone.</summary>
    Public Raw As Byte()
    Public TypeInfo As Byte()
    ''' <summary>Set when the statement assigned the parameter (SELECT @p = ...).</summary>
    Public Changed As Boolean
End Class

''' <summary>One client connection of the stand-in.</summary>
Friend Class TdsSession
    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly engine As SqlEngine
    Private packetSize As Integer = 4096
    Private ReadOnly tw As New TdsWriter()

    Public Sub New(client As TcpClient, dbPath As String)
        Me.client = client
        stream = client.GetStream()
        engine = New SqlEngine(dbPath)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte
                Dim status As Byte
                Dim payload = ReadMessage(type, status)
                If payload Is Nothing Then Exit Do
                ' RESETCONNECTION / RESETCONNECTIONSKIPTRAN: a pooled connection is handed on.
                If (status And &H18) <> 0 Then engine.Reset()
                tw.Clear()
                Try
                    Select Case type
                        Case 18 : PreLogin(payload)
                        Case 16 : Login(payload)
                        Case 1 : Batch(payload)
                        Case 3 : Rpc(payload)
                        Case 14 : TransactionRequest(payload)
                        ' An attention gets a lone DONE with the attention bit and nothing is
                        ' cancelled. Requests here run to the end before the next message is read,
                        ' so by then there is no running batch to stop, unlike SQL Server, which
                        ' aborts the batch in progress.
                        Case 6 : tw.Done(&HFD, TdsWriter.DONE_ATTN, 0, 0)
                        Case Else : Throw New NotSupportedException(String.Format("The SQL Server stand-in does not handle TDS packets of type {0}.", type))
                    End Select
                Catch ex As Exception When Not TypeOf ex Is IOException AndAlso Not TypeOf ex Is SocketException
                    Console.WriteLine("error: {0}", ex.Message)
                    tw.Clear()
                    tw.Message(SqlEngine.ErrorNumber(ex), 16, ex.Message, Program.ServerName)
                    tw.Done(If(type = 3, CByte(&HFE), CByte(&HFD)), TdsWriter.DONE_ERROR, 0, 0)
                End Try
                Send(tw.ToArray())
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Finally
            engine.Dispose()
            client.Close()
        End Try
    End Sub

    ''' <summary>Reads packets up to the one marked end-of-message; Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Using ms As New MemoryStream()
            Do
                Dim header = ReadExactly(8)
                If header Is Nothing Then Return Nothing
                If ms.Length = 0 Then status = header(1)
                type = header(0)
                Dim length = (CInt(header(2)) << 8) Or header(3)
                Dim body = ReadExactly(length - 8)
                If body Is Nothing Then Return Nothing
                ms.Write(body, 0, body.Length)
                If (header(1) And 1) = 1 Then Return ms.ToArray()
            Loop
        End Using
    End Function

    Private Function ReadExactly(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim r = stream.Read(b, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return b
    End Function

    ''' <summary>Sends an answer as tabular-result packets of the agreed size.</summary>
    Private Sub Send(data As Byte())
        Dim max = packetSize - 8
        Dim offset = 0
        Dim id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - offset)
            Dim last = offset + n >= data.Length
            Dim packet(n + 7) As Byte
            packet(0) = 4
            packet(1) = If(last, CByte(1), CByte(0))
            packet(2) = CByte((n + 8) >> 8)
            packet(3) = CByte((n + 8) And &HFF)
            ' Header bytes 4 and 5 are left at zero, while SQL Server puts the session's id (SPID)
            ' there.
            packet(6) = id
            Buffer.BlockCopy(data, offset, packet, 8, n)
            stream.Write(packet, 0, packet.Length)
            offset += n
            id = CByte((id + 1) Mod 256)
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>PRELOGIN answer: version, no encryption, no MARS.</summary>
    Private Sub PreLogin(payload As Byte())
        ' The client's PRELOGIN payload is never read, and the reply always offers encryption
        ' value 2 (not supported) and MARS off, so the login and all later traffic go unencrypted.
        ' SQL Server instead negotiates with what the client asked for and can switch to TLS.
        Dim options = {New Byte() {11, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset = options.Length * 5 + 1
        Using ms As New MemoryStream()
            For i = 0 To options.Length - 1
                ms.WriteByte(CByte(i))
                ms.WriteByte(CByte(offset >> 8)) : ms.WriteByte(CByte(offset And &HFF))
                ms.WriteByte(0) : ms.WriteByte(CByte(options(i).Length))
                offset += options(i).Length
            Next
            ms.WriteByte(&HFF)
            For Each o In options
                ms.Write(o, 0, o.Length)
            Next
            ' PRELOGIN's answer is its own option list, not tokens.
            tw.Raw(ms.ToArray())
        End Using
    End Sub

    Private Sub Login(payload As Byte())
        ' Only the user name and database are taken from LOGIN7. The password is never read, so
        ' any SQL login succeeds. The database is granted through the ENVCHANGE without checking
        ' that it exists, whereas SQL Server rejects bad credentials or an unknown database.
        Dim requested = BitConverter.ToInt32(payload, 8)
        If requested >= 512 AndAlso requested <= 32767 Then packetSize = requested
        Dim flags2 = payload(25)
        Dim database = ReadLoginString(payload, 68)
        Dim user = ReadLoginString(payload, 40)
        If String.IsNullOrEmpty(database) Then database = "master"
        If (flags2 And &H80) <> 0 Then
            tw.Message(18452, 14, "Login failed. The SQL Server stand-in takes SQL Server logins only (User ID and Password), not Integrated Security.", Program.ServerName)
            tw.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
            Return
        End If
        Console.WriteLine("login: user '{0}', database '{1}'", user, database)
        engine.UserName = user
        tw.EnvChange(1, database, "master")
        tw.EnvChangeBytes(7, TdsWriter.Collation, New Byte() {})
        tw.EnvChange(2, "us_english", "")
        tw.LoginAck("Microsoft SQL Server")
        tw.EnvChange(4, packetSize.ToString(), "4096")
        tw.Done(&HFD, 0, 0, 0)
    End Sub

    Private Shared Function ReadLoginString(payload As Byte(), at As Integer) As String
        Dim offset = BitConverter.ToUInt16(payload, at)
        Dim length = BitConverter.ToUInt16(payload, at + 2)
        Return Encoding.Unicode.GetString(payload, offset, length * 2)
    End Function

    Private Sub Batch(payload As Byte())
        Dim r As New TdsReader(payload)
        r.SkipAllHeaders()
        Dim sql = Encoding.Unicode.GetString(payload, r.Pos, payload.Length - r.Pos)
        engine.Execute(sql, New List(Of RpcParam)(), tw, False)
    End Sub

    ''' <summary>RPC: sp_executesql (by id 10 or by name) runs its statement with the named parameters.</summary>
    Private Sub Rpc(payload As Byte())
        Dim r As New TdsReader(payload)
        r.SkipAllHeaders()
        Do While Not r.AtEnd
            Dim nameLen = r.U16()
            Dim procName As String
            If nameLen = &HFFFF Then
                Dim id = r.U16()
                procName = If(id = 10, "sp_executesql", "#" & id.ToString())
            Else
                procName = Encoding.Unicode.GetString(r.Bytes(nameLen * 2))
            End If
            r.U16()
            Dim ps As New List(Of RpcParam)
            Do While Not r.AtEnd AndAlso r.Data(r.Pos) <> &HFF AndAlso r.Data(r.Pos) <> &H80
                Dim p As New RpcParam With {.Name = r.BVarChar()}
                Dim status = r.U8()
                p.IsOutput = (status And 1) <> 0
                Dim start = r.Pos
                p.Value = r.TypedValue()
                If p.IsOutput Then
                    p.Raw = CopyRange(payload, start, r.Pos)
                    p.TypeInfo = CopyRange(payload, start, r.ValueStart)
                End If
                ps.Add(p)
            Loop
            ' Any procedure other than sp_executesql, whether called by id or by name, gets error
            ' 2812 instead of running. SQL Server runs the other system procedures and user
            ' procedures too.
            If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso ps.Count > 0 Then
                Dim stmt = CStr(ps(0).Value)
                ' The statement and the parameter declarations come first, unnamed; the named ones follow.
                Dim args = ps.Skip(1).Where(Function(a) a.Name.StartsWith("@") AndAlso a.Name <> "@params").ToList()
                engine.Execute(stmt, args, tw, True)
            Else
                tw.Message(2812, 16, String.Format("Could not find stored procedure '{0}'. The SQL Server stand-in runs sp_executesql only.", procName), Program.ServerName)
                tw.Done(&HFE, TdsWriter.DONE_ERROR, 0, 0)
            End If
            If Not r.AtEnd Then r.U8()
        Loop
    End Sub

    Private Shared Function CopyRange(b As Byte(), from As Integer, [to] As Integer) As Byte()
        Dim c([to] - from - 1) As Byte
        Buffer.BlockCopy(b, from, c, 0, c.Length)
        Return c
    End Function

    ''' <summary>Transaction manager requests: what SqlConnection.BeginTransaction, Commit and Rollback send.</summary>
    Private Sub TransactionRequest(payload As Byte())
        Dim r As New TdsReader(payload)
        r.SkipAllHeaders()
        Dim kind = r.U16()
        Try
            Select Case kind
                Case 5
                    ' In a begin-transaction request the isolation-level byte is skipped and the
                    ' transaction name is read but never used. SQL Server applies the requested
                    ' isolation level to the new transaction.
                    r.U8()
                    Dim name = If(r.AtEnd, "", r.BVarChar())
                    engine.BeginTransaction(tw)
                Case 7, 8
                    Dim name = If(r.AtEnd, "", r.BVarChar())
                    Dim flags = If(r.AtEnd, CByte(0), r.U8())
                    If kind = 7 Then
                        engine.CommitTransaction(tw)
                    Else
                        engine.RollbackTransaction(tw, name)
                    End If
                    If (flags And 1) <> 0 Then engine.BeginTransaction(tw)
                Case 9
                    engine.SaveTransaction(r.BVarChar())
                Case Else
                    Throw New NotSupportedException(String.Format("The SQL Server stand-in does not handle transaction request {0}.", kind))
            End Select
            tw.Done(&HFD, 0, 0, 0)
        Catch ex As Exception
            tw.Message(SqlEngine.ErrorNumber(ex), 16, ex.Message, Program.ServerName)
            tw.Done(&HFD, TdsWriter.DONE_ERROR, 0, 0)
        End Try
    End Sub
End Class
