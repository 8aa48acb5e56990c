' A small JSON writer and reader. The licence windows
' and engine of this part send and read JSON through JSON.Instance.
Imports System.Globalization
Imports System.Text

Namespace Jallavik.Framework.Data.JSON

    ''' <summary>How ToJSON writes.</summary>
    Public Class JSONParameters
        ''' <summary>Escape the characters of key strings too (quotes and controls are always escaped in values).</summary>
        Public Property UseEscapeCharacterInKeyStrings As Boolean = True
        ''' <summary>Write "\uXXXX" for characters above 127.</summary>
        Public Property UseEscapedUnicode As Boolean = True
        ''' <summary>Write dates as UTC.</summary>
        Public Property UseUTCDateTime As Boolean = True
        ''' <summary>Write members whose value is Nothing.</summary>
        Public Property SerializeNullValues As Boolean = True
        ''' <summary>Write each object's type (of an entity proxy: its base type) as "$type", so ToObject makes it again.</summary>
        Public Property UseBaseType As Boolean = False
    End Class

    ''' <summary>
    ''' Writes dictionaries, lists, data rows and plain values as JSON, and reads JSON back into
    ''' Dictionary(Of String, Object), List(Of Object), String, Long, Double, Boolean and Nothing.
    ''' </summary>
    Public NotInheritable Class JSON

        ''' <summary>
        ''' The constructor is private, so every caller shares this one instance and its Parameters.
        ''' </summary>
        Private Shared ReadOnly cInstance As New JSON()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Instance As JSON
            Get
                Return cInstance
            End Get
        End Property

        ''' <summary>
        ''' Changing these settings affects every later ToJSON call that has no parameters of its
        ''' own.
        ''' </summary>
        Public Property Parameters As New JSONParameters()

        Public Function ToJSON(ByVal obj As Object) As String
            Return ToJSON(obj, Parameters)
        End Function

        Public Function ToJSON(ByVal obj As Object, ByVal param As JSONParameters) As String
            Dim sb As New StringBuilder()
            ' A Nothing param falls back to Parameters.
            priWrite(sb, obj, If(param, Parameters))
            Return sb.ToString()
        End Function

        Private Sub priWrite(ByVal sb As StringBuilder, ByVal obj As Object, ByVal p As JSONParameters)
            ' The tests run in order and the first match wins. Strings are handled before
            ' IEnumerable so they are not written as arrays of characters. Enums come before
            ' numbers, so they are written by name. Dictionaries come before IEnumerable, so they
            ' become objects.
            If obj Is Nothing OrElse TypeOf obj Is DBNull Then
                sb.Append("null")
            ElseIf TypeOf obj Is String OrElse TypeOf obj Is Char OrElse TypeOf obj Is Guid Then
                ' Char and Guid values are written as JSON strings of their ToString text.
                priString(sb, obj.ToString(), p, True)
            ElseIf TypeOf obj Is Boolean Then
                sb.Append(If(CBool(obj), "true", "false"))
            ElseIf TypeOf obj Is DateTime Then
                Dim d As DateTime = CDate(obj)
                If p.UseUTCDateTime Then d = d.ToUniversalTime()
                ' The text has the form yyyy-MM-dd HH:mm:ss, with "Z" appended only when the value
                ' was converted to UTC.
                priString(sb, d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & If(p.UseUTCDateTime, "Z", String.Empty), p, True)
            ElseIf TypeOf obj Is [Enum] Then
                priString(sb, obj.ToString(), p, True)
            ElseIf TypeOf obj Is IConvertible AndAlso IsNumeric(obj) Then
                ' Numbers are written with the invariant culture, so the decimal separator is
                ' always a point; 1.5 is written as 1.5 under any culture.
                sb.Append(Convert.ToString(obj, CultureInfo.InvariantCulture))
            ElseIf TypeOf obj Is IDictionary Then
                sb.Append("{"c)
                Dim first As Boolean = True
                For Each de As DictionaryEntry In CType(obj, IDictionary)
                    ' Null members are skipped entirely when SerializeNullValues is off. first
                    ' flips only after a member is written, so no stray comma appears.
                    If de.Value Is Nothing AndAlso Not p.SerializeNullValues Then Continue For
                    If Not first Then sb.Append(","c)
                    first = False
                    ' Keys are converted with the invariant culture. The flag only affects
                    ' backslashes and characters above 127, because quotes and control characters
                    ' are always escaped.
                    priString(sb, Convert.ToString(de.Key, CultureInfo.InvariantCulture), p, p.UseEscapeCharacterInKeyStrings)
                    sb.Append(":"c)
                    priWrite(sb, de.Value, p)
                Next
                sb.Append("}"c)
            ElseIf TypeOf obj Is DataRow Then
                ' A DataRow becomes an object keyed by column name. DBNull cells become null
                ' through the first test.
                Dim row As DataRow = CType(obj, DataRow)
                Dim dic As New Dictionary(Of String, Object)()
                For Each c As DataColumn In row.Table.Columns
                    dic(c.ColumnName) = row(c)
                Next
                priWrite(sb, dic, p)
            ElseIf TypeOf obj Is IEnumerable Then
                sb.Append("["c)
                Dim first As Boolean = True
                For Each o As Object In CType(obj, IEnumerable)
                    If Not first Then sb.Append(","c)
                    first = False
                    priWrite(sb, o, p)
                Next
                sb.Append("]"c)
            Else
                ' Any other object becomes an object of its readable, non-indexed public
                ' properties. Each value is written by the same dispatch.
                Dim dic As New Dictionary(Of String, Object)()
                ' The object's type (of an entity proxy: the entity's own type) lets ToObject make it again
                If p.UseBaseType Then dic("$type") = priBaseType(obj.GetType()).AssemblyQualifiedName
                For Each pi As Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If pi.CanRead AndAlso pi.GetIndexParameters().Length = 0 Then dic(pi.Name) = pi.GetValue(obj, Nothing)
                Next
                priWrite(sb, dic, p)
            End If
        End Sub

        Private Shared Sub priString(ByVal sb As StringBuilder, ByVal s As String, ByVal p As JSONParameters, ByVal escape As Boolean)
            sb.Append(""""c)
            For Each ch As Char In s
                Select Case ch
                    Case """"c : sb.Append("\""")
                    Case "\"c : sb.Append(If(escape, "\\", "\"))
                    Case ControlChars.Cr : sb.Append("\r")
                    Case ControlChars.Lf : sb.Append("\n")
                    Case ControlChars.Tab : sb.Append("\t")
                    Case ControlChars.Back : sb.Append("\b")
                    Case ControlChars.FormFeed : sb.Append("\f")
                    Case Else
                        If AscW(ch) < 32 OrElse (p.UseEscapedUnicode AndAlso escape AndAlso AscW(ch) > 127) Then
                            sb.Append("\u").Append(AscW(ch).ToString("x4"))
                        Else
                            sb.Append(ch)
                        End If
                End Select
            Next
            sb.Append(""""c)
        End Sub

        ''' <summary>
        ''' Reads JSON text as a T: a list, a dictionary (values converted to the dictionary's value
        ''' type), an exception (from its "Message") or a plain value.
        ''' </summary>
        Public Function ToObject(Of T)(ByVal json As String) As T
            ' JSON null gives the default of T: Nothing for reference types and zero for numeric
            ' value types.
            Dim o As Object = Parse(json)
            If o Is Nothing Then Return Nothing
            ' A parse result already of type T is returned as is. For example, T = Dictionary(Of
            ' String, Object), List(Of Object) or Long.
            If TypeOf o Is T Then Return CType(o, T)
            Dim target As Type = GetType(T)
            Dim dic As Dictionary(Of String, Object) = TryCast(o, Dictionary(Of String, Object))
            If dic IsNot Nothing Then
                If GetType(Exception).IsAssignableFrom(target) Then
                    Dim msg As Object = Nothing
                    dic.TryGetValue("Message", msg)
                    ' The exception type needs a constructor taking one String. A missing
                    ' "Message" key passes Nothing through Convert.ToString, which gives an empty
                    ' string.
                    Return CType(Activator.CreateInstance(target, New Object() {Convert.ToString(msg, CultureInfo.InvariantCulture)}), T)
                End If
                If GetType(IDictionary).IsAssignableFrom(target) Then
                    Dim res As IDictionary = CType(Activator.CreateInstance(target), IDictionary)
                    ' The value type is the last generic argument. For Dictionary(Of String,
                    ' Integer), the JSON 5, parsed as Long, is stored as Integer 5. A non-generic
                    ' dictionary keeps the values as parsed.
                    Dim valueType As Type = If(target.IsGenericType, target.GetGenericArguments().Last(), GetType(Object))
                    For Each kv As KeyValuePair(Of String, Object) In dic
                        res(kv.Key) = If(kv.Value Is Nothing, Nothing, Convert.ChangeType(kv.Value, valueType, CultureInfo.InvariantCulture))
                    Next
                    Return CType(res, T)
                End If
            End If
            Dim lis As List(Of Object) = TryCast(o, List(Of Object))
            If lis IsNot Nothing AndAlso GetType(IList).IsAssignableFrom(target) Then
                Dim res As IList = CType(Activator.CreateInstance(target), IList)
                For Each item As Object In lis
                    ' Elements are added as parsed, without conversion. The target list must
                    ' therefore accept Long, Double, String, Boolean, dictionaries and lists as
                    ' they come.
                    res.Add(item)
                Next
                Return CType(res, T)
            End If
            ' Covers plain values, such as T = Integer from the JSON 42, which was parsed as Long.
            Return CType(Convert.ChangeType(o, target, CultureInfo.InvariantCulture), T)
        End Function

        ''' <summary>
        ''' Reads JSON text as Parse does; an object written with UseBaseType becomes again an object of its
        ''' type, with the properties that it can set.
        ''' </summary>
        Public Function ToObject(ByVal json As String) As Object
            ' Only the outermost object is rebuilt. Nested objects and arrays are not
            ' IConvertible, so properties holding them stay at the new object's defaults.
            Return priToTyped(Parse(json))
        End Function

        Private Shared Function priToTyped(ByVal o As Object) As Object
            Dim dic As Dictionary(Of String, Object) = TryCast(o, Dictionary(Of String, Object))
            Dim sType As Object = Nothing
            If dic Is Nothing OrElse Not dic.TryGetValue("$type", sType) Then Return o
            ' With throwOnError False, an unknown type name gives Nothing, and the dictionary is
            ' returned as parsed.
            Dim t As Type = Type.GetType(CStr(sType), False)
            If t Is Nothing Then Return o
            ' The named type needs a public parameterless constructor.
            Dim res As Object = Activator.CreateInstance(t)
            For Each pi As Reflection.PropertyInfo In t.GetProperties()
                Dim v As Object = Nothing
                ' Only writable, non-indexed properties whose names appear in the JSON are set.
                ' The others keep their constructor values.
                If Not pi.CanWrite OrElse pi.GetIndexParameters().Length > 0 OrElse Not dic.TryGetValue(pi.Name, v) Then Continue For
                Dim pt As Type = If(Nullable.GetUnderlyingType(pi.PropertyType), pi.PropertyType)
                Try
                    If v Is Nothing Then
                        ' null is set only on reference types and Nullable properties. pt differs
                        ' from the property type exactly when the property is Nullable, and a
                        ' plain value-type property keeps its default.
                        If Not pt.IsValueType OrElse pt IsNot pi.PropertyType Then pi.SetValue(res, Nothing, Nothing)
                    ElseIf pt Is GetType(Guid) Then
                        ' Guids and enums arrive as strings, because priWrite writes them that
                        ' way.
                        pi.SetValue(res, New Guid(CStr(v)), Nothing)
                    ElseIf pt.IsEnum Then
                        pi.SetValue(res, [Enum].Parse(pt, CStr(v)), Nothing)
                    ElseIf pt Is GetType(DateTime) Then
                        ' Dates are read as UTC. Text without a zone mark is taken as UTC too.
                        pi.SetValue(res, DateTime.Parse(CStr(v), CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal Or DateTimeStyles.AssumeUniversal), Nothing)
                    ElseIf TypeOf v Is IConvertible AndAlso GetType(IConvertible).IsAssignableFrom(pt) Then
                        ' JSON numbers arrive as Long or Double and are converted to the property
                        ' type, such as Long 3 to an Integer property. A value out of range throws
                        ' and is caught below, leaving the property unset.
                        pi.SetValue(res, Convert.ChangeType(v, pt, CultureInfo.InvariantCulture), Nothing)
                    End If
                Catch ex As Exception
                    ' A value that doesn't fit its property is left out
                End Try
            Next
            Return res
        End Function

        ''' <summary>
        ''' Returns the first type in the base chain that does not come from a dynamic assembly, or
        ''' the root type if the chain ends first.
        ''' </summary>
        Private Shared Function priBaseType(ByVal t As Type) As Type
            ' Entity Framework's proxies are types made at run time in an assembly of their own
            While t.BaseType IsNot Nothing AndAlso t.Assembly.IsDynamic
                t = t.BaseType
            End While
            Return t
        End Function

        ''' <summary>Reads JSON text; an object becomes Dictionary(Of String, Object), an array List(Of Object).</summary>
        Public Function Parse(ByVal json As String) As Object
            ' The cursor i is passed ByRef through every helper, and each leaves it just past what
            ' it consumed. Only whitespace may follow the value. For example, "[1,2] x" fails at
            ' 6.
            Dim i As Integer = 0
            Dim res As Object = priValue(json, i)
            priSkip(json, i)
            If i <> json.Length Then Throw New FormatException("JSON: unexpected text at " & i)
            Return res
        End Function

        Private Shared Sub priSkip(ByVal s As String, ByRef i As Integer)
            ' Char.IsWhiteSpace accepts more characters than the four whitespace characters JSON
            ' defines.
            While i < s.Length AndAlso Char.IsWhiteSpace(s(i))
                i += 1
            End While
        End Sub

        Private Shared Function priValue(ByVal s As String, ByRef i As Integer) As Object
            priSkip(s, i)
            If i >= s.Length Then Throw New FormatException("JSON: unexpected end")
            Select Case s(i)
                Case "{"c
                    Dim dic As New Dictionary(Of String, Object)()
                    i += 1
                    priSkip(s, i)
                    ' Handles empty objects such as "{}" and "{ }".
                    If s(i) = "}"c Then
                        i += 1
                        Return dic
                    End If
                    Do
                        priSkip(s, i)
                        ' Keys must be quoted strings; priStringValue throws FormatException on
                        ' anything else.
                        Dim key As String = priStringValue(s, i)
                        priSkip(s, i)
                        If s(i) <> ":"c Then Throw New FormatException("JSON: ':' expected at " & i)
                        i += 1
                        ' For a repeated key, the later value replaces the earlier one.
                        dic(key) = priValue(s, i)
                        priSkip(s, i)
                        If s(i) = ","c Then
                            i += 1
                        ElseIf s(i) = "}"c Then
                            i += 1
                            Return dic
                        Else
                            Throw New FormatException("JSON: ',' or '}' expected at " & i)
                        End If
                    Loop
                Case "["c
                    Dim lis As New List(Of Object)()
                    i += 1
                    priSkip(s, i)
                    If s(i) = "]"c Then
                        i += 1
                        Return lis
                    End If
                    Do
                        ' priValue skips the whitespace before each element.
                        lis.Add(priValue(s, i))
                        priSkip(s, i)
                        If s(i) = ","c Then
                            i += 1
                        ElseIf s(i) = "]"c Then
                            i += 1
                            Return lis
                        Else
                            Throw New FormatException("JSON: ',' or ']' expected at " & i)
                        End If
                    Loop
                Case """"c
                    Return priStringValue(s, i)
                Case Else
                    Dim start As Integer = i
                    ' A bare token runs until a comma, a closing bracket or brace, a space, a tab,
                    ' CR or LF.
                    While i < s.Length AndAlso (",]} " & ControlChars.Tab & ControlChars.Cr & ControlChars.Lf).IndexOf(s(i)) < 0
                        i += 1
                    End While
                    Dim tok As String = s.Substring(start, i - start)
                    ' The literals are case-sensitive. "True" falls through to number parsing and
                    ' raises FormatException.
                    Select Case tok
                        Case "true" : Return True
                        Case "false" : Return False
                        Case "null" : Return Nothing
                    End Select
                    Dim l As Long
                    ' Integers that fit in a Long become Long; anything else becomes Double. For
                    ' example, "42" gives 42L, "4.2" gives 4.2, "1e3" gives 1000.0, and
                    ' "9999999999999999999", being above Long.MaxValue, gives a Double.
                    If Long.TryParse(tok, NumberStyles.Integer, CultureInfo.InvariantCulture, l) Then Return l
                    Return Double.Parse(tok, NumberStyles.Float, CultureInfo.InvariantCulture)
            End Select
        End Function

        Private Shared Function priStringValue(ByVal s As String, ByRef i As Integer) As String
            ' Expects the cursor on the opening quote and leaves it just past the closing quote.
            ' Escapes other than n, r, t, b, f and u stand for the character itself, so \" gives "
            ' and \\ gives \.
            If s(i) <> """"c Then Throw New FormatException("JSON: string expected at " & i)
            i += 1
            Dim sb As New StringBuilder()
            While s(i) <> """"c
                If s(i) = "\"c Then
                    i += 1
                    Select Case s(i)
                        Case "n"c : sb.Append(ControlChars.Lf)
                        Case "r"c : sb.Append(ControlChars.Cr)
                        Case "t"c : sb.Append(ControlChars.Tab)
                        Case "b"c : sb.Append(ControlChars.Back)
                        Case "f"c : sb.Append(ControlChars.FormFeed)
                        Case "u"c
                            sb.Append(ChrW(Integer.Parse(s.Substring(i + 1, 4), NumberStyles.HexNumber)))
                            i += 4
                        Case Else : sb.Append(s(i))
                    End Select
                Else
                    sb.Append(s(i))
                End If
                i += 1
            End While
            i += 1
            Return sb.ToString()
        End Function

    End Class

End Namespace
