' An INI document kept as its lines, so comments and blank lines survive a load and save.
' ThemeManager reads and writes the themes through these types; IniFileWriter writes their elements.
Imports System.IO
Imports System.Text

Namespace Jallavik.Framework.Core.INI

    ''' <summary>How INI text is read and written.</summary>
    Public NotInheritable Class IniFileSettings
        Private Sub New()
        End Sub

        ''' <summary>Keep each line as read; otherwise lines are written in the default form ("key=value").</summary>
        Public Shared Property PreserveFormatting As Boolean = True
        Public Shared Property AllowBlankLines As Boolean = True
        Public Shared Property AllowEmptyValues As Boolean = True
        Public Shared Property CommentChars As Char() = New Char() {";"c, "#"c}
        Public Shared Property EqualsString As String = "="
        ''' <summary>Section and key names compare without case.</summary>
        Public Shared Property CaseSensitive As Boolean = False
    End Class

    ''' <summary>One line of an INI document.</summary>
    Public MustInherit Class IniFileElement
        Private sLine As String

        Protected Sub New(ByVal line As String)
            sLine = line
        End Sub

        ''' <summary>The text of the line.</summary>
        Public Property Line As String
            Get
                Return sLine
            End Get
            Protected Set(value As String)
                sLine = value
            End Set
        End Property

        ''' <summary>Rewrites the line in the default form.</summary>
        Public Overridable Sub FormatDefault()
            sLine = sLine.Trim()
        End Sub

        Public Overrides Function ToString() As String
            Return sLine
        End Function

        ''' <summary>Reads one line into the element it is.</summary>
        Public Shared Function Parse(ByVal line As String) As IniFileElement
            Dim t As String = line.Trim()
            If t.Length = 0 Then Return New IniFileBlankLine()
            If Array.IndexOf(IniFileSettings.CommentChars, t(0)) >= 0 Then Return New IniFileCommentary(line)
            If t.StartsWith("[") AndAlso t.EndsWith("]") Then Return New IniFileSectionStart(line)
            If t.Contains(IniFileSettings.EqualsString) Then Return New IniFileValue(line)
            Return New IniFileCommentary(line)
        End Function
    End Class

    Public Class IniFileBlankLine
        Inherits IniFileElement
        Public Sub New()
            MyBase.New(String.Empty)
        End Sub
    End Class

    ''' <summary>A comment, or a line that is neither a section nor a value (kept as it is).</summary>
    Public Class IniFileCommentary
        Inherits IniFileElement
        Public Sub New(ByVal line As String)
            MyBase.New(line)
        End Sub
    End Class

    ''' <summary>A "[name]" line, the start of a section.</summary>
    Public Class IniFileSectionStart
        Inherits IniFileElement

        Public Sub New(ByVal line As String)
            MyBase.New(line)
        End Sub

        Public Shared Function FromName(ByVal sectionName As String) As IniFileSectionStart
            Return New IniFileSectionStart("[" & sectionName & "]")
        End Function

        Public ReadOnly Property SectionName As String
            Get
                Dim t As String = Line.Trim()
                Return t.Substring(1, t.Length - 2).Trim()
            End Get
        End Property

        Public Overrides Sub FormatDefault()
            Line = "[" & SectionName & "]"
        End Sub
    End Class

    ''' <summary>A "key=value" line.</summary>
    Public Class IniFileValue
        Inherits IniFileElement

        Public Sub New(ByVal line As String)
            MyBase.New(line)
        End Sub

        Public Shared Function FromData(ByVal key As String, ByVal value As String) As IniFileValue
            Return New IniFileValue(key & IniFileSettings.EqualsString & value)
        End Function

        Public ReadOnly Property Key As String
            Get
                Return Line.Substring(0, Line.IndexOf(IniFileSettings.EqualsString, StringComparison.Ordinal)).Trim()
            End Get
        End Property

        ''' <summary>The text after the first "=", trimmed.</summary>
        Public Property Value As String
            Get
                Return Line.Substring(Line.IndexOf(IniFileSettings.EqualsString, StringComparison.Ordinal) + IniFileSettings.EqualsString.Length).Trim()
            End Get
            Set(value As String)
                Dim i As Integer = Line.IndexOf(IniFileSettings.EqualsString, StringComparison.Ordinal)
                Line = Line.Substring(0, i + IniFileSettings.EqualsString.Length) & value
            End Set
        End Property

        Public Overrides Sub FormatDefault()
            Line = Key & IniFileSettings.EqualsString & Value
        End Sub
    End Class

    ''' <summary>The values of one section of an IniFile, read and written by key.</summary>
    Public Class IniFileSection
        Friend ReadOnly parent As IniFile
        Friend ReadOnly sectionStart As IniFileSectionStart

        Friend Sub New(ByVal parent As IniFile, ByVal sectionStart As IniFileSectionStart)
            Me.parent = parent
            Me.sectionStart = sectionStart
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sectionStart.SectionName
            End Get
        End Property

        ''' <summary>The value lines of the section, in order.</summary>
        Public Function Values() As List(Of IniFileValue)
            Dim res As New List(Of IniFileValue)()
            For i As Integer = parent.elements.IndexOf(sectionStart) + 1 To parent.elements.Count - 1
                Dim el As IniFileElement = parent.elements(i)
                If TypeOf el Is IniFileSectionStart Then Exit For
                If TypeOf el Is IniFileValue Then res.Add(DirectCast(el, IniFileValue))
            Next
            Return res
        End Function

        Private Function priFind(ByVal key As String) As IniFileValue
            Return Values().FirstOrDefault(Function(v) String.Equals(v.Key, key, If(IniFileSettings.CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)))
        End Function

        ''' <summary>The value of the key, or defaultValue when the section has no such key.</summary>
        Default Public ReadOnly Property Item(ByVal key As String, ByVal defaultValue As String) As String
            Get
                Dim v As IniFileValue = priFind(key)
                Return If(v Is Nothing, defaultValue, v.Value)
            End Get
        End Property

        ''' <summary>The value of the key (Nothing when missing); setting adds the key at the end of the section.</summary>
        Default Public Property Item(ByVal key As String) As String
            Get
                Dim v As IniFileValue = priFind(key)
                Return If(v Is Nothing, Nothing, v.Value)
            End Get
            Set(value As String)
                Dim v As IniFileValue = priFind(key)
                If v IsNot Nothing Then
                    v.Value = If(value, String.Empty)
                Else
                    Dim idx As Integer = parent.elements.IndexOf(sectionStart) + 1
                    While idx < parent.elements.Count AndAlso Not TypeOf parent.elements(idx) Is IniFileSectionStart
                        idx += 1
                    End While
                    ' A new key goes after the last value, before the blank lines that close the section.
                    While idx - 1 > parent.elements.IndexOf(sectionStart) AndAlso TypeOf parent.elements(idx - 1) Is IniFileBlankLine
                        idx -= 1
                    End While
                    parent.elements.Insert(idx, IniFileValue.FromData(key, If(value, String.Empty)))
                End If
            End Set
        End Property
    End Class

    ''' <summary>An INI document: its lines in order, read by section and key.</summary>
    Public Class IniFile
        Friend ReadOnly elements As New List(Of IniFileElement)()

        Public Sub New()
        End Sub

        Public Shared Function FromString(ByVal text As String) As IniFile
            Using sr As New StringReader(If(text, String.Empty))
                Return FromTextReader(sr)
            End Using
        End Function

        ''' <summary>Reads the document from the stream (UTF-8 unless a byte order mark tells otherwise); the stream stays open.</summary>
        Public Shared Function FromStream(ByVal stream As Stream) As IniFile
            Using sr As New StreamReader(stream, Encoding.UTF8, True, 4096, True)
                Return FromTextReader(sr)
            End Using
        End Function

        Public Shared Function FromFile(ByVal path As String) As IniFile
            Using sr As New StreamReader(path, Encoding.UTF8, True)
                Return FromTextReader(sr)
            End Using
        End Function

        Private Shared Function FromTextReader(ByVal reader As TextReader) As IniFile
            Dim ini As New IniFile()
            Dim line As String = reader.ReadLine()
            While line IsNot Nothing
                ini.elements.Add(IniFileElement.Parse(line))
                line = reader.ReadLine()
            End While
            Return ini
        End Function

        Public ReadOnly Property SectionNames As List(Of String)
            Get
                Return elements.OfType(Of IniFileSectionStart)().Select(Function(s) s.SectionName).ToList()
            End Get
        End Property

        ''' <summary>The section of that name; it is added (at the end) when missing.</summary>
        Default Public ReadOnly Property Item(ByVal sectionName As String) As IniFileSection
            Get
                Dim cmp As StringComparison = If(IniFileSettings.CaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
                Dim start As IniFileSectionStart = elements.OfType(Of IniFileSectionStart)().FirstOrDefault(Function(s) String.Equals(s.SectionName, sectionName, cmp))
                If start Is Nothing Then
                    If elements.Count > 0 AndAlso Not TypeOf elements(elements.Count - 1) Is IniFileBlankLine Then elements.Add(New IniFileBlankLine())
                    start = IniFileSectionStart.FromName(sectionName)
                    elements.Add(start)
                End If
                Return New IniFileSection(Me, start)
            End Get
        End Property

        ''' <summary>Writes the document to the stream; the stream stays open.</summary>
        Public Sub Save(ByVal stream As Stream)
            Dim w As New IniFileWriter(stream, New UTF8Encoding(False))
            w.WriteIniFile(Me)
            w.Flush()
        End Sub

        Public Sub Save(ByVal path As String)
            Using w As New IniFileWriter(path)
                w.WriteIniFile(Me)
            End Using
        End Sub

        Public Overrides Function ToString() As String
            Using ms As New MemoryStream()
                Save(ms)
                Return Encoding.UTF8.GetString(ms.ToArray())
            End Using
        End Function
    End Class

End Namespace
