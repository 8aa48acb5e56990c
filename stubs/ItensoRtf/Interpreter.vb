' Stand-in for Itenso.Rtf (interpreter): a small working replacement written for this project.
' Walks the parsed tree with the character format of each group (bold, italic, underline, strike,
' size, hidden) and gives the listeners text runs, paragraph/line/page breaks, tabs and pictures.
' Font, colour, style and list tables, document info, headers/footers, field instructions and
' "\*" destinations (except \shppict pictures) are not content and are skipped. \'hh bytes are
' read with the document's \ansicpg code page (1252 when none), \uN with its \uc fallback skipped.

Imports System.IO
Imports System.Text
Imports Itenso.Rtf.Model

Namespace Itenso.Rtf.Interpreter

    Friend Class RtfInterpreter

        Private Shared ReadOnly hsSkipDestinations As New HashSet(Of String)(StringComparer.Ordinal) From {
            "fonttbl", "colortbl", "stylesheet", "info", "listtable", "listoverridetable", "rsidtbl", "generator",
            "xmlnstbl", "latentstyles", "themedata", "colorschememapping", "datastore", "pgdsctbl", "header",
            "footer", "headerl", "headerr", "headerf", "footerl", "footerr", "footerf", "fldinst", "nonshppict",
            "pn", "filetbl", "revtbl", "mmathPr", "listtext", "objdata", "bkmkstart", "bkmkend", "footnote", "annotation", "xe", "tc"}

        Private Class FormatState
            Public Bold As Boolean
            Public Italic As Boolean
            Public Underline As Boolean
            Public Strike As Boolean
            Public FontSize As Integer = 24
            Public Hidden As Boolean
            Public UnicodeSkip As Integer = 1

            Public Function Copy() As FormatState
                Return CType(Me.MemberwiseClone(), FormatState)
            End Function
        End Class

        Private ReadOnly lisListeners As New List(Of IRtfInterpreterListener)
        Private encText As Encoding
        Private ReadOnly sbPending As New StringBuilder()
        Private fmtPending As RtfTextFormat
        Private ReadOnly lisBytes As New List(Of Byte)
        Private fmtBytes As FormatState
        Private iSkip As Integer

        Public Sub New(ByVal ParamArray listeners() As IRtfInterpreterListener)
            If listeners IsNot Nothing Then
                For Each l In listeners
                    If l IsNot Nothing Then lisListeners.Add(l)
                Next
            End If
        End Sub

        Public Sub Interpret(ByVal rtfGroup As IRtfGroup)
            If rtfGroup Is Nothing Then Throw New ArgumentNullException(NameOf(rtfGroup))
            encText = priEncoding(1252)
            sbPending.Clear()
            fmtPending = Nothing
            lisBytes.Clear()
            iSkip = 0
            For Each l In lisListeners
                l.BeginDocument()
            Next
            priWalk(rtfGroup, New FormatState())
            priFlushBytes()
            priFlushText()
            For Each l In lisListeners
                l.EndDocument()
            Next
        End Sub

        Private Shared Function priEncoding(ByVal codePage As Integer) As Encoding
            Try
                Return Encoding.GetEncoding(codePage)
            Catch ex As Exception
                Return Encoding.GetEncoding("iso-8859-1")
            End Try
        End Function

        Private Sub priWalk(ByVal group As IRtfGroup, ByVal parentState As FormatState)
            Dim st As FormatState = parentState.Copy()
            Dim contents = group.Contents
            If contents.Count > 0 Then
                Dim first = TryCast(contents(0), IRtfTag)
                If first IsNot Nothing Then
                    If first.Name = "*" Then
                        ' An optional destination: only pictures in \shppict are read.
                        If group.Destination <> "shppict" Then Return
                    ElseIf hsSkipDestinations.Contains(first.Name) Then
                        Return
                    ElseIf first.Name = "pict" Then
                        priPicture(group)
                        Return
                    End If
                End If
            End If

            For Each el In contents
                Dim subGroup = TryCast(el, IRtfGroup)
                If subGroup IsNot Nothing Then
                    priFlushBytes()
                    priWalk(subGroup, st)
                    Continue For
                End If
                Dim txt = TryCast(el, IRtfText)
                If txt IsNot Nothing Then
                    priFlushBytes()
                    Dim s As String = txt.Text
                    If iSkip > 0 Then
                        Dim n As Integer = Math.Min(iSkip, s.Length)
                        s = s.Substring(n)
                        iSkip -= n
                    End If
                    priAppendText(s, st)
                    Continue For
                End If
                Dim tag = TryCast(el, IRtfTag)
                If tag IsNot Nothing Then priTag(tag, st)
            Next
            priFlushBytes()
        End Sub

        Private Shared Function priOn(ByVal tag As IRtfTag) As Boolean
            Return Not tag.HasValue OrElse tag.ValueAsNumber <> 0
        End Function

        Private Sub priTag(ByVal tag As IRtfTag, ByVal st As FormatState)
            If tag.Name = "'" Then
                If iSkip > 0 Then
                    iSkip -= 1
                    Return
                End If
                If lisBytes.Count > 0 AndAlso fmtBytes IsNot st Then priFlushBytes()
                fmtBytes = st
                lisBytes.Add(CByte(tag.ValueAsNumber And &HFF))
                Return
            End If
            priFlushBytes()
            If tag.Name <> "u" Then iSkip = 0
            Select Case tag.Name
                Case "ansicpg"
                    If tag.HasValue Then encText = priEncoding(tag.ValueAsNumber)
                Case "b" : st.Bold = priOn(tag)
                Case "i" : st.Italic = priOn(tag)
                Case "strike", "striked" : st.Strike = priOn(tag)
                Case "ul", "uld", "uldb", "uldash", "uldashd", "uldashdd", "ulhwave", "ulth", "ulw", "ulwave", "ulthd", "ulthdash"
                    st.Underline = priOn(tag)
                Case "ulnone" : st.Underline = False
                Case "fs" : If tag.HasValue Then st.FontSize = tag.ValueAsNumber
                Case "v" : st.Hidden = priOn(tag)
                Case "uc" : If tag.HasValue Then st.UnicodeSkip = Math.Max(0, tag.ValueAsNumber)
                Case "plain"
                    st.Bold = False : st.Italic = False : st.Underline = False : st.Strike = False : st.FontSize = 24 : st.Hidden = False
                Case "u"
                    If tag.HasValue Then
                        Dim iCode As Integer = tag.ValueAsNumber
                        If iCode < 0 Then iCode += 65536
                        priAppendText(ChrW(iCode And &HFFFF).ToString(), st)
                        iSkip = st.UnicodeSkip
                    End If
                ' \sect gives a paragraph break in this stub; Itenso.Rtf reports it with a
                ' separate section break kind.
                Case "par", "sect" : priVisual(New RtfVisualBreak(RtfVisualBreakKind.Paragraph), st)
                Case "line", "row" : priVisual(New RtfVisualBreak(RtfVisualBreakKind.Line), st)
                Case "page" : priVisual(New RtfVisualBreak(RtfVisualBreakKind.Page), st)
                Case "tab", "cell" : priVisual(New RtfVisualSpecialChar(RtfVisualSpecialCharKind.Tab), st)
                ' \~, \_, \emdash, \endash, \bullet and the quote words become plain characters
                ' inside the current text run in this stub. Itenso.Rtf instead reports each of
                ' them to the listeners as an RtfVisualSpecialChar of its own kind. Here a tab is
                ' the only special character a listener ever receives.
                Case "~" : priAppendText(ChrW(&HA0).ToString(), st)
                Case "_" : priAppendText(ChrW(&H2011).ToString(), st)
                Case "emdash" : priAppendText(ChrW(&H2014).ToString(), st)
                Case "endash" : priAppendText(ChrW(&H2013).ToString(), st)
                Case "bullet" : priAppendText(ChrW(&H2022).ToString(), st)
                Case "lquote" : priAppendText(ChrW(&H2018).ToString(), st)
                Case "rquote" : priAppendText(ChrW(&H2019).ToString(), st)
                Case "ldblquote" : priAppendText(ChrW(&H201C).ToString(), st)
                Case "rdblquote" : priAppendText(ChrW(&H201D).ToString(), st)
                ' These three space words become an ordinary space in this stub, whereas
                ' Itenso.Rtf gives the EmSpace, EnSpace and QmSpace special characters.
                Case "emspace", "enspace", "qmspace" : priAppendText(" ", st)
            End Select
        End Sub

        Private Sub priFlushBytes()
            If lisBytes.Count = 0 Then Return
            Dim s As String = encText.GetString(lisBytes.ToArray())
            lisBytes.Clear()
            priAppendText(s, fmtBytes)
        End Sub

        Private Sub priAppendText(ByVal s As String, ByVal st As FormatState)
            If String.IsNullOrEmpty(s) OrElse st.Hidden Then Return
            Dim fmt As New RtfTextFormat(st.Bold, st.Italic, st.Underline, st.Strike, st.FontSize)
            If sbPending.Length > 0 AndAlso Not fmt.SameAs(fmtPending) Then priFlushText()
            fmtPending = fmt
            sbPending.Append(s)
        End Sub

        Private Sub priFlushText()
            If sbPending.Length = 0 Then Return
            Dim v As New RtfVisualText(sbPending.ToString(), fmtPending)
            sbPending.Clear()
            For Each l In lisListeners
                l.InsertVisual(v)
            Next
        End Sub

        Private Sub priVisual(ByVal v As IRtfVisual, ByVal st As FormatState)
            If st.Hidden Then Return
            priFlushText()
            For Each l In lisListeners
                l.InsertVisual(v)
            Next
        End Sub

        ''' <summary>A \pict group: its kind, sizes and hex (or \bin) data.</summary>
        Private Sub priPicture(ByVal group As IRtfGroup)
            Dim fmt As RtfVisualImageFormat = RtfVisualImageFormat.Unknown
            Dim w, h, wGoal, hGoal As Integer
            Dim sbHex As New StringBuilder()
            Dim bin As Byte() = Nothing
            For Each el In group.Contents
                Dim tag = TryCast(el, IRtfTag)
                If tag IsNot Nothing Then
                    Select Case tag.Name
                        Case "pngblip" : fmt = RtfVisualImageFormat.Png
                        Case "jpegblip" : fmt = RtfVisualImageFormat.Jpg
                        Case "wmetafile" : fmt = RtfVisualImageFormat.Wmf
                        Case "emfblip" : fmt = RtfVisualImageFormat.Emf
                        Case "dibitmap", "wbitmap" : fmt = RtfVisualImageFormat.Bmp
                        Case "picw" : w = tag.ValueAsNumber
                        Case "pich" : h = tag.ValueAsNumber
                        Case "picwgoal" : wGoal = tag.ValueAsNumber
                        Case "pichgoal" : hGoal = tag.ValueAsNumber
                        Case "bin" : bin = Encoding.GetEncoding("iso-8859-1").GetBytes(tag.ValueAsText)
                    End Select
                    Continue For
                End If
                Dim txt = TryCast(el, IRtfText)
                If txt IsNot Nothing Then sbHex.Append(txt.Text)
            Next
            Dim data As Byte() = If(bin, priHexToBytes(sbHex.ToString()))
            priVisual(New RtfVisualImage(fmt, w, h, wGoal, hGoal, data), New FormatState())
        End Sub

        Private Shared Function priHexToBytes(ByVal s As String) As Byte()
            Dim res As New List(Of Byte)(s.Length \ 2)
            Dim hi As Integer = -1
            For Each ch As Char In s
                Dim v As Integer = If(ch >= "0"c AndAlso ch <= "9"c, AscW(ch) - 48, If(ch >= "a"c AndAlso ch <= "f"c, AscW(ch) - 87, If(ch >= "A"c AndAlso ch <= "F"c, AscW(ch) - 55, -1)))
                If v < 0 Then Continue For
                If hi < 0 Then
                    hi = v
                Else
                    res.Add(CByte(hi * 16 + v))
                    hi = -1
                End If
            Next
            Return res.ToArray()
        End Function
    End Class

    ''' <summary>Collects the visual content into a document.</summary>
    Friend Class RtfDocumentBuilder
        Implements IRtfInterpreterListener

        ''' <summary>
        ''' The document built here holds only the visual content. Itenso.Rtf's document also
        ''' carries the font table, colour table and document info, which this stub's interpreter
        ''' skips.
        ''' </summary>
        Private docCurrent As New RtfDocument()

        Public ReadOnly Property Document As IRtfDocument
            Get
                Return docCurrent
            End Get
        End Property

        Public Sub BeginDocument() Implements IRtfInterpreterListener.BeginDocument
            docCurrent = New RtfDocument()
        End Sub

        Public Sub InsertVisual(ByVal visual As IRtfVisual) Implements IRtfInterpreterListener.InsertVisual
            docCurrent.VisualContent.Add(visual)
        End Sub

        Public Sub EndDocument() Implements IRtfInterpreterListener.EndDocument
        End Sub
    End Class

    ''' <summary>Writes one line a visual item to a log file.</summary>
    Public Class RtfInterpreterListenerFileLogger
        Implements IRtfInterpreterListener

        Private ReadOnly sFileName As String
        Private swLog As StreamWriter

        Public Sub New(ByVal fileName As String)
            sFileName = fileName
        End Sub

        Public Sub BeginDocument() Implements IRtfInterpreterListener.BeginDocument
            priClose()
            swLog = New StreamWriter(sFileName, True, Encoding.UTF8)
            swLog.WriteLine("BeginDocument " & DateTime.Now.ToString("s"))
        End Sub

        Public Sub InsertVisual(ByVal visual As IRtfVisual) Implements IRtfInterpreterListener.InsertVisual
            If swLog Is Nothing Then Return
            If TypeOf visual Is RtfVisualText Then
                Dim t = DirectCast(visual, RtfVisualText)
                swLog.WriteLine("Text [{0}{1}{2}{3} fs{4}] '{5}'", If(t.Format.IsBold, "b", ""), If(t.Format.IsItalic, "i", ""), If(t.Format.IsUnderline, "u", ""), If(t.Format.IsStrikeThrough, "s", ""), t.Format.FontSize, t.Text)
            ElseIf TypeOf visual Is RtfVisualBreak Then
                swLog.WriteLine("Break " & DirectCast(visual, RtfVisualBreak).BreakKind.ToString())
            ElseIf TypeOf visual Is RtfVisualSpecialChar Then
                swLog.WriteLine("SpecialChar " & DirectCast(visual, RtfVisualSpecialChar).CharKind.ToString())
            ElseIf TypeOf visual Is RtfVisualImage Then
                Dim img = DirectCast(visual, RtfVisualImage)
                swLog.WriteLine("Image {0} {1}x{2} ({3} bytes)", img.Format, img.Width, img.Height, If(img.ImageData Is Nothing, 0, img.ImageData.Length))
            End If
        End Sub

        Public Sub EndDocument() Implements IRtfInterpreterListener.EndDocument
            If swLog IsNot Nothing Then swLog.WriteLine("EndDocument")
            priClose()
        End Sub

        Private Sub priClose()
            If swLog IsNot Nothing Then
                swLog.Dispose()
                swLog = Nothing
            End If
        End Sub
    End Class

End Namespace

Namespace Itenso.Rtf.Support

    Public NotInheritable Class RtfParserTool
        Private Sub New()
        End Sub

        Public Shared Function Parse(ByVal rtfText As String) As IRtfGroup
            Return New Itenso.Rtf.Parser.RtfParser().Parse(rtfText)
        End Function
    End Class

    Public NotInheritable Class RtfInterpreterTool
        Private Sub New()
        End Sub

        Public Shared Sub Interpret(ByVal rtfGroup As IRtfGroup, ByVal ParamArray listeners() As IRtfInterpreterListener)
            Dim interp As New Itenso.Rtf.Interpreter.RtfInterpreter(listeners)
            interp.Interpret(rtfGroup)
        End Sub

        ''' <summary>Parses and interprets the source; the listeners take part, the document is returned.</summary>
        Public Shared Function BuildDoc(ByVal rtfText As String, ByVal ParamArray listeners() As IRtfInterpreterListener) As IRtfDocument
            Dim builder As New Itenso.Rtf.Interpreter.RtfDocumentBuilder()
            Dim all As New List(Of IRtfInterpreterListener) From {builder}
            If listeners IsNot Nothing Then all.AddRange(listeners)
            Interpret(RtfParserTool.Parse(rtfText), all.ToArray())
            Return builder.Document
        End Function
    End Class

End Namespace
