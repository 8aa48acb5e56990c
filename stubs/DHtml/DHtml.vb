' Stand-in for DOL.DHtml: a small working replacement written for this project.
' Parses HTML into a tree of elements (name, attributes, child nodes), text and markup (doctype,
' comments), edits it and writes it back. Text and attribute values stay as written in the source
' (entities are not decoded), so a page loaded and saved unchanged comes out the same apart from
' attribute quoting. Void elements (br, img, meta, ...) take no children; script, style, textarea and
' title hold their content as one text node; an end tag closes the nearest open element of its name,
' and li, p, td/th, tr, option close an open one of their kind. Unclosed elements end with the input.
' A collection asked for an index it doesn't have gives Nothing.

Imports System.IO
Imports System.Text
Imports DOL.DHtml.DHtmlParser.Node

Namespace DOL.DHtml.DHtmlParser

    ''' <summary>Turns HTML source into nodes.</summary>
    Public Class DHtmlGeneralParser

        Private Shared ReadOnly hsVoid As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "area", "base", "br", "col", "embed", "hr", "img", "input", "link", "meta", "param", "source", "track", "wbr", "basefont", "frame", "isindex"}
        Private Shared ReadOnly hsRawText As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"script", "style", "textarea", "title"}

        Public Function Parse(ByVal html As String) As DHtmlNodeCollection
            Dim root As New DHtmlElement("#root")
            Dim stack As New List(Of DHtmlElement) From {root}
            Dim s As String = If(html, String.Empty)
            Dim pos As Integer = 0
            Dim sbText As New StringBuilder()

            Dim current = Function() stack(stack.Count - 1)
            Dim flush = Sub()
                            If sbText.Length > 0 Then current().Nodes.Add(New DHtmlText(sbText.ToString()))
                            sbText.Clear()
                        End Sub

            While pos < s.Length
                Dim ch As Char = s(pos)
                If ch <> "<"c OrElse pos + 1 >= s.Length Then
                    sbText.Append(ch)
                    pos += 1
                    Continue While
                End If
                Dim nx As Char = s(pos + 1)
                If String.CompareOrdinal(s, pos, "<!--", 0, 4) = 0 Then
                    flush()
                    Dim iEnd As Integer = s.IndexOf("-->", pos + 4, StringComparison.Ordinal)
                    Dim iStop As Integer = If(iEnd < 0, s.Length, iEnd + 3)
                    current().Nodes.Add(New DHtmlMarkup(s.Substring(pos, iStop - pos)))
                    pos = iStop
                ElseIf nx = "!"c OrElse nx = "?"c Then
                    flush()
                    Dim iEnd As Integer = s.IndexOf(">"c, pos)
                    Dim iStop As Integer = If(iEnd < 0, s.Length, iEnd + 1)
                    current().Nodes.Add(New DHtmlMarkup(s.Substring(pos, iStop - pos)))
                    pos = iStop
                ElseIf nx = "/"c AndAlso pos + 2 < s.Length AndAlso Char.IsLetter(s(pos + 2)) Then
                    flush()
                    Dim iEnd As Integer = s.IndexOf(">"c, pos)
                    Dim iStop As Integer = If(iEnd < 0, s.Length, iEnd + 1)
                    Dim sName As String = priReadName(s, pos + 2)
                    pos = iStop
                    ' Closes the nearest open element of that name; an end tag with none open is dropped.
                    For i As Integer = stack.Count - 1 To 1 Step -1
                        If String.Equals(stack(i).Name, sName, StringComparison.OrdinalIgnoreCase) Then
                            stack.RemoveRange(i, stack.Count - i)
                            Exit For
                        End If
                    Next
                ElseIf Char.IsLetter(nx) Then
                    flush()
                    Dim el As DHtmlElement = Nothing
                    Dim boSelfClosed As Boolean
                    pos = priReadStartTag(s, pos, el, boSelfClosed)
                    priAutoClose(stack, el.Name)
                    current().Nodes.Add(el)
                    If hsVoid.Contains(el.Name) OrElse boSelfClosed Then
                        el.IsTerminated = boSelfClosed
                    ElseIf hsRawText.Contains(el.Name) Then
                        Dim iEnd As Integer = s.IndexOf("</" & el.Name, pos, StringComparison.OrdinalIgnoreCase)
                        Dim iStop As Integer = If(iEnd < 0, s.Length, iEnd)
                        If iStop > pos Then el.Nodes.Add(New DHtmlText(s.Substring(pos, iStop - pos)))
                        pos = iStop
                        If iEnd >= 0 Then
                            Dim iGt As Integer = s.IndexOf(">"c, iEnd)
                            pos = If(iGt < 0, s.Length, iGt + 1)
                        End If
                    Else
                        stack.Add(el)
                    End If
                Else
                    sbText.Append(ch)
                    pos += 1
                End If
            End While
            flush()

            Dim res As New DHtmlNodeCollection(Nothing)
            For Each n As DHtmlNode In root.Nodes.ToList()
                res.Add(n)
                n.Parent = Nothing
            Next
            Return res
        End Function

        ''' <summary>An li, p, option, tr, td or th start tag closes an open element of its kind first.</summary>
        Private Shared Sub priAutoClose(ByVal stack As List(Of DHtmlElement), ByVal sName As String)
            Dim closes As String()
            Dim stops As String()
            Select Case sName
                Case "li" : closes = {"li"} : stops = {"ul", "ol"}
                Case "p" : closes = {"p"} : stops = {"div", "td", "th", "li", "body"}
                Case "option" : closes = {"option"} : stops = {"select"}
                Case "tr" : closes = {"tr", "td", "th"} : stops = {"table", "tbody", "thead", "tfoot"}
                Case "td", "th" : closes = {"td", "th"} : stops = {"tr", "table"}
                Case Else : Return
            End Select
            For i As Integer = stack.Count - 1 To 1 Step -1
                Dim sOpen As String = stack(i).Name
                If stops.Contains(sOpen) Then Return
                If closes.Contains(sOpen) Then
                    stack.RemoveRange(i, stack.Count - i)
                    Return
                End If
            Next
        End Sub

        Private Shared Function priReadName(ByVal s As String, ByVal pos As Integer) As String
            Dim iStart As Integer = pos
            While pos < s.Length AndAlso Not Char.IsWhiteSpace(s(pos)) AndAlso s(pos) <> ">"c AndAlso s(pos) <> "/"c
                pos += 1
            End While
            Return s.Substring(iStart, pos - iStart).ToLowerInvariant()
        End Function

        ''' <summary>Reads "&lt;name attr=value ...&gt;" from pos; returns the position after it.</summary>
        Private Shared Function priReadStartTag(ByVal s As String, ByVal pos As Integer, ByRef el As DHtmlElement, ByRef boSelfClosed As Boolean) As Integer
            Dim sName As String = priReadName(s, pos + 1)
            el = New DHtmlElement(sName)
            pos += 1 + sName.Length
            boSelfClosed = False
            While pos < s.Length
                Dim ch As Char = s(pos)
                If Char.IsWhiteSpace(ch) Then
                    pos += 1
                ElseIf ch = ">"c Then
                    Return pos + 1
                ElseIf ch = "/"c Then
                    If pos + 1 < s.Length AndAlso s(pos + 1) = ">"c Then
                        boSelfClosed = True
                        Return pos + 2
                    End If
                    pos += 1
                Else
                    Dim iStart As Integer = pos
                    While pos < s.Length AndAlso Not Char.IsWhiteSpace(s(pos)) AndAlso s(pos) <> "="c AndAlso s(pos) <> ">"c AndAlso Not (s(pos) = "/"c AndAlso pos + 1 < s.Length AndAlso s(pos + 1) = ">"c)
                        pos += 1
                    End While
                    Dim sAttr As String = s.Substring(iStart, pos - iStart)
                    Dim iAfterName As Integer = pos
                    While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                        pos += 1
                    End While
                    Dim sValue As String = Nothing
                    If pos < s.Length AndAlso s(pos) = "="c Then
                        pos += 1
                        While pos < s.Length AndAlso Char.IsWhiteSpace(s(pos))
                            pos += 1
                        End While
                        If pos < s.Length AndAlso (s(pos) = """"c OrElse s(pos) = "'"c) Then
                            Dim q As Char = s(pos)
                            Dim iEnd As Integer = s.IndexOf(q, pos + 1)
                            If iEnd < 0 Then iEnd = s.Length
                            sValue = s.Substring(pos + 1, iEnd - pos - 1)
                            pos = Math.Min(s.Length, iEnd + 1)
                        Else
                            Dim iVal As Integer = pos
                            While pos < s.Length AndAlso Not Char.IsWhiteSpace(s(pos)) AndAlso s(pos) <> ">"c
                                pos += 1
                            End While
                            sValue = s.Substring(iVal, pos - iVal)
                        End If
                    Else
                        pos = iAfterName
                    End If
                    If sAttr.Length > 0 Then el.Attributes.Add(New DHtmlAttribute(sAttr, sValue))
                End If
            End While
            Return pos
        End Function
    End Class

    ''' <summary>An HTML page: loaded from a file or a string, edited through its nodes, saved back.</summary>
    Public Class DHtmlDocument
        Private ReadOnly parHtml As DHtmlGeneralParser
        Private colNodes As New DHtmlNodeCollection(Nothing)
        Private encFile As Encoding = New UTF8Encoding(False)

        Public Sub New()
            Me.New(New DHtmlGeneralParser())
        End Sub

        Public Sub New(ByVal parser As DHtmlGeneralParser)
            parHtml = If(parser, New DHtmlGeneralParser())
        End Sub

        Public ReadOnly Property Nodes As DHtmlNodeCollection
            Get
                Return colNodes
            End Get
        End Property

        Friend ReadOnly Property HTML As String
            Get
                Return colNodes.HTML
            End Get
        End Property

        ''' <summary>Reads the file (its encoding from the byte-order mark, else UTF-8) and parses it.</summary>
        Public Sub Load(ByVal fileName As String)
            Using sr As New StreamReader(fileName, New UTF8Encoding(False), True)
                Dim sHtml As String = sr.ReadToEnd()
                encFile = sr.CurrentEncoding
                Me.LoadHtml(sHtml)
            End Using
        End Sub

        Public Sub LoadHtml(ByVal html As String)
            colNodes = parHtml.Parse(html)
        End Sub

        ''' <summary>Writes the page in the encoding it was loaded with.</summary>
        Public Sub Save(ByVal fileName As String)
            File.WriteAllText(fileName, Me.HTML, encFile)
        End Sub
    End Class

    ''' <summary>Child nodes of an element (or the top nodes of a page). Adding a node makes that element its parent.</summary>
    Public Class DHtmlNodeCollection
        Implements IEnumerable(Of DHtmlNode)

        Private ReadOnly lisNodes As New List(Of DHtmlNode)
        Private ReadOnly elOwner As DHtmlElement

        Friend Sub New(ByVal owner As DHtmlElement)
            elOwner = owner
        End Sub

        ''' <summary>The node at that position, or Nothing when there is none.</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As DHtmlNode
            Get
                If index < 0 OrElse index >= lisNodes.Count Then Return Nothing
                Return lisNodes(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lisNodes.Count
            End Get
        End Property

        Public Function Add(ByVal node As DHtmlNode) As Integer
            If node Is Nothing Then Throw New ArgumentNullException(NameOf(node))
            If elOwner IsNot Nothing Then node.Parent = elOwner
            lisNodes.Add(node)
            Return lisNodes.Count - 1
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal node As DHtmlNode)
            If node Is Nothing Then Throw New ArgumentNullException(NameOf(node))
            If elOwner IsNot Nothing Then node.Parent = elOwner
            lisNodes.Insert(index, node)
        End Sub

        Public Function IndexOf(ByVal node As DHtmlNode) As Integer
            Return lisNodes.IndexOf(node)
        End Function

        Public Sub RemoveAt(ByVal index As Integer)
            lisNodes.RemoveAt(index)
        End Sub

        Public Sub Clear()
            lisNodes.Clear()
        End Sub

        ''' <summary>The elements of this collection (not their descendants) with that tag name.</summary>
        Public Function FindByName(ByVal name As String) As DHtmlNodeCollection
            Dim res As New DHtmlNodeCollection(Nothing)
            For Each n In lisNodes
                Dim el = TryCast(n, DHtmlElement)
                If el IsNot Nothing AndAlso String.Equals(el.Name, name, StringComparison.OrdinalIgnoreCase) Then res.lisNodes.Add(el)
            Next
            Return res
        End Function

        Friend ReadOnly Property HTML As String
            Get
                Dim sb As New StringBuilder()
                For Each n In lisNodes
                    sb.Append(n.HTML)
                Next
                Return sb.ToString()
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of DHtmlNode) Implements IEnumerable(Of DHtmlNode).GetEnumerator
            Return lisNodes.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lisNodes.GetEnumerator()
        End Function
    End Class

    ''' <summary>An attribute: name and value as written (Nothing for an attribute without value).</summary>
    Public Class DHtmlAttribute
        Public Sub New()
        End Sub

        Friend Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Me.Value = value
        End Sub

        Public Property Name As String = String.Empty
        Public Property Value As String

        Friend ReadOnly Property HTML As String
            Get
                If Value Is Nothing Then Return Name
                If Value.Contains("""") Then Return Name & "='" & Value & "'"
                Return Name & "=""" & Value & """"
            End Get
        End Property
    End Class

    Public Class DHtmlAttributeCollection
        Implements IEnumerable(Of DHtmlAttribute)

        Private ReadOnly lisAttributes As New List(Of DHtmlAttribute)

        Default Public ReadOnly Property Item(ByVal index As Integer) As DHtmlAttribute
            Get
                If index < 0 OrElse index >= lisAttributes.Count Then Return Nothing
                Return lisAttributes(index)
            End Get
        End Property

        ''' <summary>The attribute of that name (any case), or Nothing.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As DHtmlAttribute
            Get
                Return lisAttributes.FirstOrDefault(Function(a) String.Equals(a.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lisAttributes.Count
            End Get
        End Property

        Public Function Add(ByVal attribute As DHtmlAttribute) As Integer
            If attribute Is Nothing Then Throw New ArgumentNullException(NameOf(attribute))
            lisAttributes.Add(attribute)
            Return lisAttributes.Count - 1
        End Function

        Public Function HasAttribute(ByVal name As String) As Boolean
            Return Me.Item(name) IsNot Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator(Of DHtmlAttribute) Implements IEnumerable(Of DHtmlAttribute).GetEnumerator
            Return lisAttributes.GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lisAttributes.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace DOL.DHtml.DHtmlParser.Node

    ''' <summary>A node of the page.</summary>
    Public MustInherit Class DHtmlNode
        Private elParent As DHtmlElement

        ''' <summary>The element holding this node (Nothing for a top node of a page).</summary>
        Public Property Parent As DHtmlElement
            Get
                Return elParent
            End Get
            Friend Set(ByVal value As DHtmlElement)
                elParent = value
            End Set
        End Property

        ''' <summary>Tag name of an element, "#text" for text, "#markup" for comments and declarations.</summary>
        Public MustOverride ReadOnly Property NodeName As String

        ''' <summary>The node written as HTML.</summary>
        Public MustOverride ReadOnly Property HTML As String

        Public Overrides Function ToString() As String
            Return Me.HTML
        End Function
    End Class

    Public Class DHtmlElement
        Inherits DHtmlNode

        Private ReadOnly sName As String
        Private ReadOnly colNodes As DHtmlNodeCollection
        Private ReadOnly colAttributes As New DHtmlAttributeCollection()

        Friend Sub New(ByVal name As String)
            sName = If(name, String.Empty).ToLowerInvariant()
            colNodes = New DHtmlNodeCollection(Me)
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return sName
            End Get
        End Property

        Public Overrides ReadOnly Property NodeName As String
            Get
                Return sName
            End Get
        End Property

        Public ReadOnly Property Nodes As DHtmlNodeCollection
            Get
                Return colNodes
            End Get
        End Property

        Public ReadOnly Property Attributes As DHtmlAttributeCollection
            Get
                Return colAttributes
            End Get
        End Property

        ''' <summary>Written as "&lt;x /&gt;" (no end tag) when True and the element has no children.</summary>
        Friend Property IsTerminated As Boolean

        Private ReadOnly Property IsVoid As Boolean
            Get
                Select Case sName
                    Case "area", "base", "br", "col", "embed", "hr", "img", "input", "link", "meta", "param", "source", "track", "wbr", "basefont", "frame", "isindex"
                        Return True
                End Select
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property HTML As String
            Get
                Dim sb As New StringBuilder()
                sb.Append("<"c).Append(sName)
                For Each a In colAttributes
                    sb.Append(" "c).Append(a.HTML)
                Next
                If colNodes.Count = 0 AndAlso (IsTerminated OrElse IsVoid) Then
                    Return sb.Append(If(IsTerminated, " />", ">")).ToString()
                End If
                sb.Append(">"c)
                For Each n In colNodes
                    sb.Append(n.HTML)
                Next
                Return sb.Append("</").Append(sName).Append(">"c).ToString()
            End Get
        End Property
    End Class

    ''' <summary>Text between tags, as written in the source.</summary>
    Public Class DHtmlText
        Inherits DHtmlNode

        Friend Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Property Text As String

        Public Overrides ReadOnly Property NodeName As String
            Get
                Return "#text"
            End Get
        End Property

        Public Overrides ReadOnly Property HTML As String
            Get
                Return If(Me.Text, String.Empty)
            End Get
        End Property
    End Class

    ''' <summary>A comment, doctype or processing instruction, kept as written.</summary>
    Friend NotInheritable Class DHtmlMarkup
        Inherits DHtmlNode

        Private ReadOnly sMarkup As String

        Public Sub New(ByVal markup As String)
            sMarkup = markup
        End Sub

        Public Overrides ReadOnly Property NodeName As String
            Get
                Return "#markup"
            End Get
        End Property

        Public Overrides ReadOnly Property HTML As String
            Get
                Return sMarkup
            End Get
        End Property
    End Class

End Namespace
