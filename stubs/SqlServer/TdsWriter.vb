' Stand-in for SQL Server: a small working replacement written for this project.
' Builds the server's answers as TDS tokens (LOGINACK, ENVCHANGE, COLMETADATA, ROW, DONE, ERROR, ...).
Imports System.IO
Imports System.Text

''' <summary>The kinds of column the stand-in sends back; each has one TDS type.</summary>
Friend Enum ColKind
    Int1
    Int2
    Int4
    Int8
    Bit
    Flt4
    Flt8
    Dec
    DateTime
    Guid
    NVarChar
    VarBinary
End Enum

''' <summary>One column of a result set as it goes out in COLMETADATA.</summary>
Friend Class ColInfo
    Public Name As String
    Public Kind As ColKind
    Public Scale As Integer
End Class

''' <summary>Collects the tokens of one answer; the session splits it into packets.</summary>
Friend Class TdsWriter
    ''' <summary>SQL_Latin1_General_CP1_CI_AS, the collation sent with every character column.</summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Const DONE_MORE As UShort = &H1
    Public Const DONE_ERROR As UShort = &H2
    Public Const DONE_COUNT As UShort = &H10
    Public Const DONE_ATTN As UShort = &H20

    Private ms As New MemoryStream()
    Private w As New BinaryWriter(ms, Encoding.Unicode)

    Public Function ToArray() As Byte()
        w.Flush()
        Return ms.ToArray()
    End Function

    Public Sub Clear()
        ms = New MemoryStream()
        w = New BinaryWriter(ms, Encoding.Unicode)
    End Sub

    Public Sub Raw(b As Byte())
        w.Write(b)
    End Sub

    Private Shared Sub BVarChar(bw As BinaryWriter, s As String)
        s = If(s, "")
        bw.Write(CByte(Math.Min(s.Length, 255)))
        bw.Write(Encoding.Unicode.GetBytes(If(s.Length > 255, s.Substring(0, 255), s)))
    End Sub

    Private Shared Sub USVarChar(bw As BinaryWriter, s As String)
        s = If(s, "")
        bw.Write(CUShort(Math.Min(s.Length, 65535)))
        bw.Write(Encoding.Unicode.GetBytes(If(s.Length > 65535, s.Substring(0, 65535), s)))
    End Sub

    ''' <summary>Writes a token whose body starts with a two-byte length.</summary>
    Private Sub LengthToken(token As Byte, fill As Action(Of BinaryWriter))
        Using body As New MemoryStream(), bw As New BinaryWriter(body, Encoding.Unicode)
            fill(bw)
            bw.Flush()
            w.Write(token)
            w.Write(CUShort(body.Length))
            w.Write(body.ToArray())
        End Using
    End Sub

    Public Sub EnvChange(type As Byte, newValue As String, oldValue As String)
        LengthToken(&HE3, Sub(bw)
                              bw.Write(type)
                              BVarChar(bw, newValue)
                              BVarChar(bw, oldValue)
                          End Sub)
    End Sub

    Public Sub EnvChangeBytes(type As Byte, newValue As Byte(), oldValue As Byte())
        LengthToken(&HE3, Sub(bw)
                              bw.Write(type)
                              bw.Write(CByte(newValue.Length))
                              bw.Write(newValue)
                              bw.Write(CByte(oldValue.Length))
                              bw.Write(oldValue)
                          End Sub)
    End Sub

    Public Sub LoginAck(progName As String)
        LengthToken(&HAD, Sub(bw)
                              bw.Write(CByte(1))
                              ' TDS 7.4, written high byte first
                              bw.Write(New Byte() {&H74, 0, 0, &H4})
                              BVarChar(bw, progName)
                              ' The server version sent here is fixed, where SQL Server reports
                              ' its own version.
                              bw.Write(New Byte() {11, 0, 0, 0})
                          End Sub)
    End Sub

    Public Sub Done(token As Byte, status As UShort, curCmd As UShort, count As Long)
        w.Write(token)
        w.Write(status)
        w.Write(curCmd)
        w.Write(count)
    End Sub

    ''' <summary>ERROR (class 11 and up: SqlException) or INFO token.</summary>
    Public Sub Message(number As Integer, cls As Byte, text As String, serverName As String)
        LengthToken(If(cls > 10, CByte(&HAA), CByte(&HAB)), Sub(bw)
                                                                bw.Write(number)
                                                                ' The state is always 1, the procedure name is empty
                                                                ' and the line number is 1, where SQL Server reports
                                                                ' the real state, procedure and line of the error.
                                                                bw.Write(CByte(1))
                                                                bw.Write(cls)
                                                                USVarChar(bw, text)
                                                                BVarChar(bw, serverName)
                                                                BVarChar(bw, "")
                                                                bw.Write(1)
                                                            End Sub)
    End Sub

    Public Sub ReturnStatus(value As Integer)
        w.Write(CByte(&H79))
        w.Write(value)
    End Sub

    ''' <summary>RETURNVALUE of an output parameter: its type and value as the client sent them.</summary>
    Public Sub ReturnValue(ordinal As Integer, name As String, typeAndValue As Byte())
        w.Write(CByte(&HAC))
        w.Write(CUShort(ordinal))
        BVarChar(w, name)
        w.Write(CByte(1))
        w.Write(0)
        w.Write(CUShort(0))
        w.Write(typeAndValue)
    End Sub

    ''' <summary>RETURNVALUE of an output parameter that the statement assigned: its TYPE_INFO as sent, the new value.</summary>
    Public Sub ReturnValue(ordinal As Integer, name As String, typeInfo As Byte(), value As Object)
        Using ms As New MemoryStream(), bw As New BinaryWriter(ms, Encoding.Unicode)
            bw.Write(typeInfo)
            Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
            Dim t = typeInfo(0)
            Select Case t
                Case &H26, &H68, &H6D, &H6F, &H24
                    Dim size = typeInfo(1)
                    If isNull Then
                        bw.Write(CByte(0))
                    Else
                        bw.Write(size)
                        Select Case t
                            Case &H26
                                Dim l = Convert.ToInt64(value, Globalization.CultureInfo.InvariantCulture)
                                bw.Write(BitConverter.GetBytes(l), 0, size)
                            Case &H68 : bw.Write(If(Convert.ToBoolean(value), CByte(1), CByte(0)))
                            Case &H6D
                                If size = 4 Then bw.Write(Convert.ToSingle(value)) Else bw.Write(Convert.ToDouble(value))
                            Case &H6F
                                Dim d = CDate(value)
                                bw.Write((d.Date - New Date(1900, 1, 1)).Days)
                                bw.Write(CUInt(Math.Min(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3), 25919999)))
                            Case Else : bw.Write(CType(value, Guid).ToByteArray())
                        End Select
                    End If
                Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                    Dim maxLen = BitConverter.ToUInt16(typeInfo, 1)
                    Dim b As Byte() = Nothing
                    If Not isNull Then
                        If TypeOf value Is Byte() Then
                            b = CType(value, Byte())
                        ElseIf t = &HE7 OrElse t = &HEF Then
                            b = Encoding.Unicode.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                        Else
                            b = Encoding.UTF8.GetBytes(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                        End If
                    End If
                    If maxLen = &HFFFF Then
                        If b Is Nothing Then
                            bw.Write(ULong.MaxValue)
                        Else
                            bw.Write(CULng(b.Length))
                            If b.Length > 0 Then bw.Write(b.Length) : bw.Write(b)
                            bw.Write(0)
                        End If
                    ElseIf b Is Nothing Then
                        bw.Write(CUShort(&HFFFF))
                    Else
                        bw.Write(CUShort(b.Length))
                        bw.Write(b)
                    End If
                Case Else
                    Throw New NotSupportedException(String.Format("The SQL Server stand-in does not return output parameters of TDS type 0x{0:X2}.", t))
            End Select
            bw.Flush()
            ReturnValue(ordinal, name, ms.ToArray())
        End Using
    End Sub

    Public Sub ColMetadata(cols As IList(Of ColInfo))
        w.Write(CByte(&H81))
        w.Write(CUShort(cols.Count))
        For Each c In cols
            ' The user type is always 0 and every column is flagged nullable and updatable, where
            ' SQL Server sends each column's real nullability and updatability.
            w.Write(0)
            ' nullable, updatable
            w.Write(CUShort(&H9))
            Select Case c.Kind
                Case ColKind.Int1 : w.Write(New Byte() {&H26, 1})
                Case ColKind.Int2 : w.Write(New Byte() {&H26, 2})
                Case ColKind.Int4 : w.Write(New Byte() {&H26, 4})
                Case ColKind.Int8 : w.Write(New Byte() {&H26, 8})
                Case ColKind.Bit : w.Write(New Byte() {&H68, 1})
                Case ColKind.Flt4 : w.Write(New Byte() {&H6D, 4})
                Case ColKind.Flt8 : w.Write(New Byte() {&H6D, 8})
                ' Decimals always go out with precision 38 and length 17, whatever precision the
                ' column has; SQL Server sends the column's own precision and the matching length.
                Case ColKind.Dec : w.Write(New Byte() {&H6A, 17, 38, CByte(c.Scale)})
                Case ColKind.DateTime : w.Write(New Byte() {&H6F, 8})
                Case ColKind.Guid : w.Write(New Byte() {&H24, 16})
                Case ColKind.NVarChar
                    w.Write(CByte(&HE7))
                    ' Character and binary columns are always declared as max types, so their
                    ' values go out in the chunked form, even where SQL Server would send the
                    ' column's declared length.
                    w.Write(CUShort(&HFFFF))
                    ' Every character column gets this one fixed collation, where SQL Server sends
                    ' the collation of the column itself.
                    w.Write(Collation)
                Case ColKind.VarBinary
                    w.Write(CByte(&HA5))
                    w.Write(CUShort(&HFFFF))
            End Select
            BVarChar(w, c.Name)
        Next
    End Sub

    Public Sub Row(cols As IList(Of ColInfo), values As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            WriteValue(cols(i), values(i))
        Next
    End Sub

    Private Sub WriteValue(c As ColInfo, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Kind
            Case ColKind.NVarChar, ColKind.VarBinary
                If isNull Then
                    w.Write(ULong.MaxValue)
                    Return
                End If
                Dim b = If(c.Kind = ColKind.NVarChar, Encoding.Unicode.GetBytes(CStr(v)), CType(v, Byte()))
                w.Write(CULng(b.Length))
                If b.Length > 0 Then
                    w.Write(b.Length)
                    w.Write(b)
                End If
                w.Write(0)
                Return
        End Select
        If isNull Then
            w.Write(CByte(0))
            Return
        End If
        Select Case c.Kind
            Case ColKind.Int1 : w.Write(CByte(1)) : w.Write(CByte(v))
            Case ColKind.Int2 : w.Write(CByte(2)) : w.Write(CShort(v))
            Case ColKind.Int4 : w.Write(CByte(4)) : w.Write(CInt(v))
            Case ColKind.Int8 : w.Write(CByte(8)) : w.Write(CLng(v))
            Case ColKind.Bit : w.Write(CByte(1)) : w.Write(If(CBool(v), CByte(1), CByte(0)))
            Case ColKind.Flt4 : w.Write(CByte(4)) : w.Write(CSng(v))
            Case ColKind.Flt8 : w.Write(CByte(8)) : w.Write(CDbl(v))
            Case ColKind.Dec
                Dim d = Math.Round(CDec(v), c.Scale)
                Dim unscaled = Decimal.Truncate(d * CDec(Math.Pow(10, c.Scale)))
                Dim bits = Decimal.GetBits(unscaled)
                w.Write(CByte(17))
                w.Write(If(unscaled < 0, CByte(0), CByte(1)))
                w.Write(bits(0)) : w.Write(bits(1)) : w.Write(bits(2)) : w.Write(0)
            Case ColKind.DateTime
                Dim d = CDate(v)
                Dim days = (d.Date - New Date(1900, 1, 1)).Days
                Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                w.Write(CByte(8))
                w.Write(days)
                w.Write(CUInt(Math.Min(ticks, 25919999)))
            Case ColKind.Guid
                w.Write(CByte(16))
                w.Write(CType(v, Guid).ToByteArray())
        End Select
    End Sub
End Class
