' Stand-in for Itenso.Rtf (parser): a small working replacement written for this project.
' Reads RTF source into a tree of groups, control words/symbols and text. Escaped \\ \{ \} become
' text; \'hh keeps its byte for the interpreter (which knows the code page); \bin data is kept raw.

Imports System.Text

Namespace Itenso.Rtf.Parser

    Friend Class RtfGroup
        Implements IRtfGroup

        Private ReadOnly lisContents As New List(Of IRtfElement)

        Public ReadOnly Property Contents As IList(Of IRtfElement) Implements IRtfGroup.Contents
            Get
                Return lisContents
            End Get
        End Property

        Public ReadOnly Property Destination As String Implements IRtfGroup.Destination
            Get
                For Each el In lisContents
                    Dim tag = TryCast(el, IRtfTag)
                    If tag IsNot Nothing Then
                        If tag.Name = "*" Then Continue For
                        Return tag.Name
                    End If
                    Return Nothing
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Friend Class RtfTag
        Implements IRtfTag

        Public Sub New(ByVal name As String, ByVal hasValue As Boolean, ByVal valueAsNumber As Integer, ByVal valueAsText As String)
            Me.Name = name
            Me.HasValue = hasValue
            Me.ValueAsNumber = valueAsNumber
            Me.ValueAsText = valueAsText
        End Sub

        Public ReadOnly Property Name As String Implements IRtfTag.Name
        Public ReadOnly Property HasValue As Boolean Implements IRtfTag.HasValue
        Public ReadOnly Property ValueAsNumber As Integer Implements IRtfTag.ValueAsNumber
        Public ReadOnly Property ValueAsText As String Implements IRtfTag.ValueAsText
    End Class

    Friend Class RtfText
        Implements IRtfText

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public ReadOnly Property Text As String Implements IRtfText.Text
    End Class

    ''' <summary>Turns RTF source into its group tree (RtfParserTool.Parse calls it).</summary>
    Public Class RtfParser

        ''' <summary>The outermost group of the source. Groups left open at the end are closed.</summary>
        Public Function Parse(ByVal rtf As String) As IRtfGroup
            If rtf Is Nothing Then Throw New ArgumentNullException(NameOf(rtf))
            Dim pos As Integer = 0
            While pos < rtf.Length AndAlso Char.IsWhiteSpace(rtf(pos))
                pos += 1
            End While
            If pos >= rtf.Length OrElse rtf(pos) <> "{"c Then Throw New FormatException("RTF source does not start with a group '{'")

            Dim root As RtfGroup = Nothing
            Dim stack As New Stack(Of RtfGroup)
            Dim sbText As New StringBuilder()

            Dim flush = Sub()
                            If sbText.Length > 0 AndAlso stack.Count > 0 Then
                                stack.Peek().Contents.Add(New RtfText(sbText.ToString()))
                            End If
                            sbText.Clear()
                        End Sub

            While pos < rtf.Length
                Dim ch As Char = rtf(pos)
                Select Case ch
                    Case "{"c
                        flush()
                        Dim g As New RtfGroup()
                        If stack.Count > 0 Then
                            stack.Peek().Contents.Add(g)
                        ElseIf root Is Nothing Then
                            root = g
                        Else
                            Exit While ' a second top-level group: the document has ended
                        End If
                        stack.Push(g)
                        pos += 1
                    Case "}"c
                        flush()
                        If stack.Count > 0 Then stack.Pop()
                        pos += 1
                        If stack.Count = 0 Then Exit While
                    Case "\"c
                        pos += 1
                        If pos >= rtf.Length Then Exit While
                        Dim c2 As Char = rtf(pos)
                        If c2 = "\"c OrElse c2 = "{"c OrElse c2 = "}"c Then
                            sbText.Append(c2)
                            pos += 1
                        ElseIf Char.IsLetter(c2) AndAlso AscW(c2) < 128 Then
                            flush()
                            Dim iStart As Integer = pos
                            While pos < rtf.Length AndAlso AscW(rtf(pos)) < 128 AndAlso Char.IsLetter(rtf(pos))
                                pos += 1
                            End While
                            Dim sName As String = rtf.Substring(iStart, pos - iStart)
                            Dim iNumStart As Integer = pos
                            If pos < rtf.Length AndAlso rtf(pos) = "-"c Then pos += 1
                            While pos < rtf.Length AndAlso Char.IsDigit(rtf(pos))
                                pos += 1
                            End While
                            Dim sNum As String = rtf.Substring(iNumStart, pos - iNumStart)
                            Dim hasValue As Boolean = sNum.Length > 0 AndAlso sNum <> "-"
                            If Not hasValue Then pos = iNumStart
                            Dim iValue As Integer = 0
                            If hasValue Then
                                Dim lValue As Long
                                If Long.TryParse(sNum, lValue) Then iValue = CInt(Math.Max(Integer.MinValue, Math.Min(Integer.MaxValue, lValue)))
                            End If
                            If pos < rtf.Length AndAlso rtf(pos) = " "c Then pos += 1
                            If sName = "bin" AndAlso hasValue AndAlso iValue > 0 Then
                                Dim iLen As Integer = Math.Min(iValue, rtf.Length - pos)
                                stack.Peek().Contents.Add(New RtfTag("bin", True, iLen, rtf.Substring(pos, iLen)))
                                pos += iLen
                            Else
                                stack.Peek().Contents.Add(New RtfTag(sName, hasValue, iValue, If(hasValue, sNum, String.Empty)))
                            End If
                        ElseIf c2 = "'"c Then
                            flush()
                            Dim sHex As String = If(pos + 2 < rtf.Length, rtf.Substring(pos + 1, 2), String.Empty)
                            Dim iByte As Integer
                            If sHex.Length = 2 AndAlso Integer.TryParse(sHex, Globalization.NumberStyles.HexNumber, Globalization.CultureInfo.InvariantCulture, iByte) Then
                                stack.Peek().Contents.Add(New RtfTag("'", True, iByte, sHex))
                                pos += 3
                            Else
                                pos += 1
                            End If
                        ElseIf c2 = ControlChars.Cr OrElse c2 = ControlChars.Lf Then
                            ' A backslash before a line end is a paragraph mark.
                            flush()
                            stack.Peek().Contents.Add(New RtfTag("par", False, 0, String.Empty))
                            pos += 1
                            If c2 = ControlChars.Cr AndAlso pos < rtf.Length AndAlso rtf(pos) = ControlChars.Lf Then pos += 1
                        Else
                            flush()
                            stack.Peek().Contents.Add(New RtfTag(c2.ToString(), False, 0, String.Empty))
                            pos += 1
                        End If
                    Case ControlChars.Cr, ControlChars.Lf
                        pos += 1
                    Case Else
                        sbText.Append(ch)
                        pos += 1
                End Select
            End While
            ' Groups still open at the end of the source are closed silently in this stub, and the
            ' partial tree is returned; Itenso.Rtf raises a brace-nesting error for unbalanced
            ' braces instead.
            flush()
            Return root
        End Function

    End Class

End Namespace
