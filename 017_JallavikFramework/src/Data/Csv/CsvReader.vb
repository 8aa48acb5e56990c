' A forward-only reader of delimited text with an optional header line. frmEditorRisorse here and the data
' patches of 003 read tab-separated files through it; CachedCsvReader builds on it.
Imports System.IO
Imports System.Text

Namespace Jallavik.Framework.Data.Csv

    ''' <summary>A record or field of the input that could not be read.</summary>
    Public Class MalformedCsvException
        Inherits Exception
        ''' <summary>
        ''' The message carries both positions. The record index is zero-based and counts every
        ''' record read since the header, skipped ones included. The field index is the number of
        ''' fields found for a short record, or the expected count for a long one.
        ''' </summary>
        Public Sub New(ByVal message As String, ByVal recordIndex As Long, ByVal fieldIndex As Integer)
            MyBase.New(String.Format("{0} (record {1}, field {2})", message, recordIndex, fieldIndex))
            Me.CurrentRecordIndex = recordIndex
            Me.CurrentFieldIndex = fieldIndex
        End Sub
        Public ReadOnly Property CurrentRecordIndex As Long
        Public ReadOnly Property CurrentFieldIndex As Integer
    End Class

    Public Class ParseErrorEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' priHandleError passes ThrowException as the default action. So a ParseError handler that
        ''' leaves Action unchanged makes the record throw.
        ''' </summary>
        Public Sub New(ByVal err As MalformedCsvException, ByVal defaultAction As ParseErrorAction)
            [Error] = err
            Action = defaultAction
        End Sub
        Public ReadOnly Property [Error] As MalformedCsvException
        ''' <summary>
        ''' Settable so that a ParseError handler can choose the outcome. priHandleError reads it
        ''' back after the event: ThrowException rethrows, AdvanceToNextLine drops the record, and
        ''' any other value keeps it.
        ''' </summary>
        Public Property Action As ParseErrorAction
    End Class

    ''' <summary>
    ''' Reads delimited text record by record: fields are separated by Delimiter, a field in Quote
    ''' characters may hold delimiters, line breaks and doubled quotes, lines starting with Comment
    ''' are skipped. With headers, the first record names the fields.
    ''' </summary>
    Public Class CsvReader
        Implements IDataRecord, IEnumerable(Of String()), IDisposable

        Public Const DefaultDelimiter As Char = ","c
        ''' <summary>
        ''' With the shorter constructors, Quote and Escape are both this character. So inside a
        ''' quoted field a doubled quote reads as one quote character.
        ''' </summary>
        Public Const DefaultQuote As Char = """"c
        Public Const DefaultComment As Char = "#"c

        ''' <summary>
        ''' Dispose disposes this reader and sets the field to Nothing.
        ''' </summary>
        Private _reader As TextReader
        Private ReadOnly _hasHeaders As Boolean
        ''' <summary>
        ''' Set only when hasHeaders is True and the input has a first record. Otherwise it stays
        ''' Nothing and GetFieldHeaders returns an empty array.
        ''' </summary>
        Private _headers As String()
        ''' <summary>
        ''' Header lookups ignore case under the current culture. When two headers share a name, the
        ''' leftmost column wins, because priInit adds only the first.
        ''' </summary>
        Private _headerIndex As Dictionary(Of String, Integer)
        ''' <summary>
        ''' Nothing before the first record and after the end of input. The indexers throw
        ''' InvalidOperationException in those states.
        ''' </summary>
        Private _fields As String()
        ''' <summary>
        ''' -1 means the field count is not yet known. It is fixed once, either from the header
        ''' record in priInit or from the first data record, and every later record is padded or
        ''' checked against it.
        ''' </summary>
        Private _fieldCount As Integer = -1
        ''' <summary>
        ''' Incremented before the field-count checks. A record dropped by AdvanceToNextLine still
        ''' uses up an index, so the next record returned gets the following number.
        ''' </summary>
        Private _currentRecordIndex As Long = -1
        ''' <summary>
        ''' Set as soon as Peek or Read reports the end of input. From then on priReadRecord returns
        ''' Nothing without touching the reader.
        ''' </summary>
        Private _eof As Boolean
        ''' <summary>
        ''' The header line is read lazily, exactly once. Whichever comes first triggers it:
        ''' FieldCount, GetFieldHeaders, GetFieldIndex, GetName or ReadNextRecord.
        ''' </summary>
        Private _initialized As Boolean

        Public Sub New(ByVal reader As TextReader, ByVal hasHeaders As Boolean)
            Me.New(reader, hasHeaders, DefaultDelimiter)
        End Sub

        Public Sub New(ByVal reader As TextReader, ByVal hasHeaders As Boolean, ByVal delimiter As Char)
            ' UnquotedOnly trims unquoted fields and keeps quoted fields exactly as written
            ' between their quotes.
            Me.New(reader, hasHeaders, delimiter, DefaultQuote, DefaultQuote, DefaultComment, ValueTrimmingOptions.UnquotedOnly)
        End Sub

        Public Sub New(ByVal reader As TextReader, ByVal hasHeaders As Boolean, ByVal delimiter As Char, ByVal quote As Char, ByVal escape As Char, ByVal comment As Char, ByVal trimmingOptions As ValueTrimmingOptions)
            If reader Is Nothing Then Throw New ArgumentNullException(NameOf(reader))
            _reader = reader
            _hasHeaders = hasHeaders
            Me.Delimiter = delimiter
            Me.Quote = quote
            Me.Escape = escape
            Me.Comment = comment
            Me.TrimmingOptions = trimmingOptions
        End Sub

        Public ReadOnly Property Delimiter As Char
        Public ReadOnly Property Quote As Char
        Public ReadOnly Property Escape As Char
        Public ReadOnly Property Comment As Char
        Public ReadOnly Property TrimmingOptions As ValueTrimmingOptions
        Public Property MissingFieldAction As MissingFieldAction = MissingFieldAction.ParseError
        ''' <summary>
        ''' Under RaiseEvent with no subscriber, the event args keep their ThrowException default.
        ''' Malformed records then throw.
        ''' </summary>
        Public Property DefaultParseErrorAction As ParseErrorAction = ParseErrorAction.RaiseEvent
        ''' <summary>
        ''' When False, a blank line is read as a record with one empty field. That record is short
        ''' whenever the field count is above one.
        ''' </summary>
        Public Property SkipEmptyLines As Boolean = True

        Public Event ParseError As EventHandler(Of ParseErrorEventArgs)

        Public ReadOnly Property HasHeaders As Boolean
            Get
                Return _hasHeaders
            End Get
        End Property

        Public Overridable ReadOnly Property CurrentRecordIndex As Long
            Get
                Return _currentRecordIndex
            End Get
        End Property

        Public Overridable ReadOnly Property EndOfStream As Boolean
            Get
                Return _eof
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer Implements IDataRecord.FieldCount
            Get
                priInit()
                ' Gives 0 rather than -1 when there are no headers and no record has been read
                ' yet, or when the input is empty.
                Return Math.Max(0, _fieldCount)
            End Get
        End Property

        Public Function GetFieldHeaders() As String()
            priInit()
            ' A copy, so callers cannot rename the reader's columns.
            Return If(_headers Is Nothing, New String() {}, CType(_headers.Clone(), String()))
        End Function

        Public Function GetFieldIndex(ByVal header As String) As Integer
            priInit()
            Dim i As Integer
            ' Returns -1 both when the reader has no headers and when the name is unknown. The
            ' match ignores case.
            If _headerIndex IsNot Nothing AndAlso _headerIndex.TryGetValue(header, i) Then Return i
            Return -1
        End Function

        Default Public Overridable ReadOnly Property Item(ByVal field As Integer) As String
            Get
                If _fields Is Nothing Then Throw New InvalidOperationException("No current record: call ReadNextRecord first.")
                ' The check is against _fieldCount, not the array length. The extra fields of an
                ' over-long record that was kept cannot be reached by index.
                If field < 0 OrElse field >= _fieldCount Then Throw New ArgumentOutOfRangeException(NameOf(field))
                Return _fields(field)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal field As String) As String
            Get
                Dim i As Integer = GetFieldIndex(field)
                ' Throws ArgumentException. GetOrdinal throws IndexOutOfRangeException for the
                ' same case.
                If i < 0 Then Throw New ArgumentException("No field named '" & field & "'.", NameOf(field))
                Return Me(i)
            End Get
        End Property

        Public Overridable Sub CopyCurrentRecordTo(ByVal array As String())
            If _fields Is Nothing Then Throw New InvalidOperationException("No current record.")
            ' Copies min(field count, array length) fields, so a short array receives a prefix and
            ' extra fields are never copied.
            System.Array.Copy(_fields, array, Math.Min(_fieldCount, array.Length))
        End Sub

        ''' <summary>Goes forward to the record of that index (a forward-only reader cannot go back).</summary>
        Public Overridable Function MoveTo(ByVal record As Long) As Boolean
            ' Only moves forward. For example, with the current index at 2, MoveTo(5) reads three
            ' records, and MoveTo(2) returns True without reading. Before any read the index is
            ' -1, so MoveTo(0) reads the first record. The call returns False if the input ends
            ' first.
            If record < _currentRecordIndex Then Return False
            While _currentRecordIndex < record
                If Not ReadNextRecord() Then Return False
            End While
            Return True
        End Function

        Private Sub priInit()
            If _initialized Then Return
            _initialized = True
            If _hasHeaders Then
                ' The header record is read like data, with comment lines and blank lines before
                ' it skipped. On empty input, h is Nothing and the reader stays headerless.
                Dim h As List(Of String) = priReadRecord()
                If h IsNot Nothing Then
                    _headers = h.ToArray()
                    _fieldCount = _headers.Length
                    _headerIndex = New Dictionary(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)
                    For i As Integer = 0 To _headers.Length - 1
                        If Not _headerIndex.ContainsKey(_headers(i)) Then _headerIndex.Add(_headers(i), i)
                    Next
                End If
            End If
        End Sub

        ''' <summary>Reads the next record; False at the end of the input.</summary>
        Public Overridable Function ReadNextRecord() As Boolean
            ' priInit must run first so that the header line is consumed before the first data
            ' record. Each pass of the loop reads one record, and a dropped record loops to the
            ' next.
            priInit()
            Do
                Dim rec As List(Of String) = priReadRecord()
                If rec Is Nothing Then
                    _fields = Nothing
                    Return False
                End If
                ' Without headers, the first record fixes the field count. For example, if the
                ' first record is "a,b,c", a later "x,y" is one field short and "1,2,3,4" one too
                ' many.
                If _fieldCount < 0 Then _fieldCount = rec.Count
                _currentRecordIndex += 1
                If rec.Count < _fieldCount Then
                    Select Case MissingFieldAction
                        Case MissingFieldAction.ReplaceByEmpty
                            ' With a field count of 3, the record "x,y" becomes {"x","y",""}.
                            ' ReplaceByNull pads with Nothing instead, which GetValue reports as
                            ' DBNull.
                            While rec.Count < _fieldCount : rec.Add(String.Empty) : End While
                        Case MissingFieldAction.ReplaceByNull
                            While rec.Count < _fieldCount : rec.Add(Nothing) : End While
                        Case Else
                            ' Continue Do drops this record and reads the next one. A kept record
                            ' is padded with Nothing below.
                            If Not priHandleError(New MalformedCsvException("Missing fields", _currentRecordIndex, rec.Count)) Then Continue Do
                            While rec.Count < _fieldCount : rec.Add(Nothing) : End While
                    End Select
                ElseIf rec.Count > _fieldCount Then
                    ' A kept over-long record stores all its fields in _fields, but the indexers,
                    ' CopyCurrentRecordTo and the enumerator stop at the field count.
                    If Not priHandleError(New MalformedCsvException("Too many fields", _currentRecordIndex, _fieldCount)) Then Continue Do
                End If
                _fields = rec.ToArray()
                If _fields.Length < _fieldCount Then ReDim Preserve _fields(_fieldCount - 1)
                Return True
            Loop
        End Function

        ''' <summary>True to keep the record, False to skip it; throws for ThrowException.</summary>
        Private Function priHandleError(ByVal ex As MalformedCsvException) As Boolean
            ' Only RaiseEvent consults the ParseError handlers; any other DefaultParseErrorAction
            ' is applied directly. The return value tells ReadNextRecord whether to keep the
            ' record.
            Dim action As ParseErrorAction = DefaultParseErrorAction
            If action = ParseErrorAction.RaiseEvent Then
                Dim e As New ParseErrorEventArgs(ex, ParseErrorAction.ThrowException)
                RaiseEvent ParseError(Me, e)
                action = e.Action
            End If
            Select Case action
                Case ParseErrorAction.ThrowException : Throw ex
                Case ParseErrorAction.AdvanceToNextLine : Return False
            End Select
            Return True
        End Function

        Private Function priRead() As Integer
            Return _reader.Read()
        End Function

        ''' <summary>The fields of the next record, or Nothing at the end.</summary>
        Private Function priReadRecord() As List(Of String)
            ' Skips whole comment lines and blank lines before a record. It then reads characters
            ' one at a time until an unquoted line break or the end of input.
            If _eof Then Return Nothing
            Do
                Dim c As Integer = _reader.Peek()
                If c < 0 Then
                    _eof = True
                    Return Nothing
                End If
                ' The comment character counts only in the first column of a line. A NullChar
                ' Comment turns comment skipping off.
                If c = AscW(Comment) AndAlso Comment <> ControlChars.NullChar Then
                    _reader.ReadLine()
                    Continue Do
                End If
                ' Handles CR, LF and CRLF, each as one line break. A line holding only spaces is
                ' not blank and is read as a record.
                If SkipEmptyLines AndAlso (c = 13 OrElse c = 10) Then
                    priRead()
                    If c = 13 AndAlso _reader.Peek() = 10 Then priRead()
                    Continue Do
                End If
                Exit Do
            Loop
            Dim fields As New List(Of String)()
            Dim sb As New StringBuilder()
            ' quoted is true while inside quotes. wasQuoted records that the current field was
            ' opened with a quote, which is what priTrim needs to decide on trimming.
            Dim quoted As Boolean = False
            Dim wasQuoted As Boolean = False
            Do
                Dim ci As Integer = priRead()
                ' At the end of input the pending field is still added. So a last line without a
                ' line break still yields its record, and a quote left open ends with the text
                ' read so far.
                If ci < 0 Then
                    _eof = True
                    fields.Add(priTrim(sb.ToString(), wasQuoted))
                    Return fields
                End If
                Dim ch As Char = ChrW(ci)
                If quoted Then
                    ' Inside quotes, an escape character followed by a quote yields one quote. For
                    ' example, "say ""hi""" reads as say "hi". Line breaks and delimiters inside
                    ' quotes are kept as text.
                    If ch = Escape AndAlso _reader.Peek() = AscW(Quote) AndAlso (Escape <> Quote OrElse True) Then
                        If Escape = Quote Then
                            priRead()
                            sb.Append(Quote)
                        Else
                            priRead()
                            sb.Append(Quote)
                        End If
                    ElseIf ch = Quote Then
                        ' After the closing quote, any characters up to the delimiter are appended
                        ' to the same field. For example, "ab"cd reads as abcd and still counts as
                        ' quoted for trimming.
                        quoted = False
                    Else
                        sb.Append(ch)
                    End If
                ElseIf ch = Quote AndAlso sb.ToString().Trim().Length = 0 Then
                    ' A quote opens a quoted field only when the text so far is blank, and the
                    ' leading spaces are dropped. A quote inside unquoted text, such as ab"c, is
                    ' kept as an ordinary character.
                    quoted = True
                    wasQuoted = True
                    sb.Clear()
                ElseIf ch = Delimiter Then
                    ' Resetting wasQuoted makes each field's trimming depend only on its own
                    ' quoting.
                    fields.Add(priTrim(sb.ToString(), wasQuoted))
                    sb.Clear()
                    wasQuoted = False
                ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf Then
                    ' The LF of a CRLF is consumed here, so the next record does not begin with an
                    ' empty line.
                    If ch = ControlChars.Cr AndAlso _reader.Peek() = 10 Then priRead()
                    fields.Add(priTrim(sb.ToString(), wasQuoted))
                    Return fields
                Else
                    sb.Append(ch)
                End If
            Loop
        End Function

        Private Function priTrim(ByVal s As String, ByVal wasQuoted As Boolean) As String
            ' The options are tested as bit flags. Under UnquotedOnly, the line ` a ," b "` gives
            ' the fields "a" and " b ".
            If wasQuoted AndAlso (TrimmingOptions And ValueTrimmingOptions.QuotedOnly) <> 0 Then Return s.Trim()
            If Not wasQuoted AndAlso (TrimmingOptions And ValueTrimmingOptions.UnquotedOnly) <> 0 Then Return s.Trim()
            Return s
        End Function

#Region " IEnumerable "

        Public Overridable Function GetEnumerator() As IEnumerator(Of String()) Implements IEnumerable(Of String()).GetEnumerator
            ' The reader cannot restart, so each enumeration continues from the current position.
            ' A second enumeration after a full pass yields nothing.
            Return priRecords().GetEnumerator()
        End Function

        Private Iterator Function priRecords() As IEnumerable(Of String())
            While ReadNextRecord()
                ' A new array per record keeps each yielded array valid after the reader moves on.
                ' It is sized to the field count, so extra fields are left out.
                Dim a(_fieldCount - 1) As String
                CopyCurrentRecordTo(a)
                Yield a
            End While
        End Function

        Private Function GetEnumeratorObj() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

#End Region

#Region " IDataRecord "

        Public Function GetName(ByVal i As Integer) As String Implements IDataRecord.GetName
            priInit()
            If _headers IsNot Nothing AndAlso i >= 0 AndAlso i < _headers.Length Then Return _headers(i)
            ' Columns without a header get a generated name, such as "Column3", written with
            ' invariant digits.
            Return "Column" & i.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function GetOrdinal(ByVal name As String) As Integer Implements IDataRecord.GetOrdinal
            Dim i As Integer = GetFieldIndex(name)
            ' Throws IndexOutOfRangeException for an unknown name, as IDataRecord callers expect.
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Public Function GetValue(ByVal i As Integer) As Object Implements IDataRecord.GetValue
            Dim v As String = Me(i)
            ' A null field is one padded with Nothing for missing fields. It is reported as DBNull
            ' here and by IsDBNull.
            Return If(v Is Nothing, DBNull.Value, CObj(v))
        End Function

        Public Function GetValues(ByVal values() As Object) As Integer Implements IDataRecord.GetValues
            ' Returns how many values were copied: the smaller of the array length and the field
            ' count.
            Dim n As Integer = Math.Min(values.Length, _fieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean Implements IDataRecord.IsDBNull
            Return Me(i) Is Nothing
        End Function

        Private ReadOnly Property ItemByIndex(ByVal i As Integer) As Object Implements IDataRecord.Item
            Get
                Return GetValue(i)
            End Get
        End Property

        Private ReadOnly Property ItemByName(ByVal name As String) As Object Implements IDataRecord.Item
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Function GetDataTypeName(ByVal i As Integer) As String Implements IDataRecord.GetDataTypeName
            ' Every column is reported as String, because the reader keeps text only. The typed
            ' getters below parse that text on each call.
            Return GetType(String).FullName
        End Function

        Public Function GetFieldType(ByVal i As Integer) As Type Implements IDataRecord.GetFieldType
            Return GetType(String)
        End Function

        Public Function GetString(ByVal i As Integer) As String Implements IDataRecord.GetString
            Return Me(i)
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean Implements IDataRecord.GetBoolean
            Return Boolean.Parse(Me(i))
        End Function

        Public Function GetByte(ByVal i As Integer) As Byte Implements IDataRecord.GetByte
            ' The numeric and date getters parse with the current culture, so the same text can
            ' give different values under different cultures. GetBoolean, GetChar and GetGuid do
            ' not take a culture.
            Return Byte.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetBytes(ByVal i As Integer, ByVal fieldOffset As Long, ByVal buffer() As Byte, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetBytes
            Throw New NotSupportedException()
        End Function

        Public Function GetChar(ByVal i As Integer) As Char Implements IDataRecord.GetChar
            Return Char.Parse(Me(i))
        End Function

        Public Function GetChars(ByVal i As Integer, ByVal fieldoffset As Long, ByVal buffer() As Char, ByVal bufferoffset As Integer, ByVal length As Integer) As Long Implements IDataRecord.GetChars
            Dim s As String = If(Me(i), String.Empty)
            ' With no buffer, returns the full field length so the caller can size one. A null
            ' field counts as empty.
            If buffer Is Nothing Then Return s.Length
            ' For the field "hello", with fieldoffset 3 and length 10, n = min(10, 5 - 3) = 2, and
            ' "lo" is copied.
            Dim n As Integer = CInt(Math.Max(0, Math.Min(length, s.Length - fieldoffset)))
            s.CopyTo(CInt(fieldoffset), buffer, bufferoffset, n)
            Return n
        End Function

        Public Function GetData(ByVal i As Integer) As IDataReader Implements IDataRecord.GetData
            Throw New NotSupportedException()
        End Function

        Public Function GetDateTime(ByVal i As Integer) As Date Implements IDataRecord.GetDateTime
            Return Date.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetDecimal(ByVal i As Integer) As Decimal Implements IDataRecord.GetDecimal
            Return Decimal.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetDouble(ByVal i As Integer) As Double Implements IDataRecord.GetDouble
            Return Double.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetFloat(ByVal i As Integer) As Single Implements IDataRecord.GetFloat
            Return Single.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetGuid(ByVal i As Integer) As Guid Implements IDataRecord.GetGuid
            Return Guid.Parse(Me(i))
        End Function

        Public Function GetInt16(ByVal i As Integer) As Short Implements IDataRecord.GetInt16
            Return Short.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer Implements IDataRecord.GetInt32
            Return Integer.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

        Public Function GetInt64(ByVal i As Integer) As Long Implements IDataRecord.GetInt64
            Return Long.Parse(Me(i), Globalization.CultureInfo.CurrentCulture)
        End Function

#End Region

        Public Sub Dispose() Implements IDisposable.Dispose
            ' A second call finds _reader Nothing and only suppresses finalization again.
            If _reader IsNot Nothing Then
                _reader.Dispose()
                _reader = Nothing
            End If
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
