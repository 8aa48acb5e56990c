' Stand-in for the WebBrowser control (Internet Explorer's ActiveX control, which System.Windows.Forms.WebBrowser
' hosts on Windows; Mono's has no engine here and shows nothing): a small working replacement written for this
' project. It lays out the text of an HTML page (headings, bold, paragraphs, lists, table rows, links) and lets a
' click on a link navigate: the link raises Navigating, as the real control does, and a page that is not cancelled
' is loaded (a file, an http address or about:blank) and raises DocumentTitleChanged and DocumentCompleted
' afterwards, as the real control does once the page is in. No stylesheet, image or script is loaded (Bootstrap's modal
' dialogs, which its stylesheet hides until a script shows them, stay hidden); of scripts
' it runs only calls on window.external (the object the program hands as ObjectForScripting), the one way the
' program's pages call back into it. HtmlView is the page view; 010's HTML Renderer stand-in draws through it too.
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Namespace WebBrowserStandIn

    ''' <summary>
    ''' Shows an HTML page as laid-out text and links; a click on a link calls OnLinkClick.
    ''' </summary>
    Public Class HtmlView
        Inherits Panel

        ''' <summary>One word, space, break or gap of the page, with the style it is drawn in.</summary>
        Private Class Item
            Public Kind As Char  ' W word, S space, B line break, P paragraph break, G gap
            Public Text As String
            Public Bold As Boolean
            Public Size As Single = 1.0!
            Public Link As LinkTarget
            Public Indent As Integer
        End Class

        ''' <summary>An element of the page being read: what it gives the text inside it.</summary>
        Private Class Frame
            Public Name As String
            Public Hidden As Boolean
            Public Bold As Boolean
            Public Size As Single = 1.0!
            Public Link As LinkTarget
            Public Indent As Integer
            Public Ordered As Boolean
            Public Counter As Integer
            Public Title As String
            Public Start As Integer
        End Class

        ''' <summary>A word placed on the page.</summary>
        Private Class Piece
            Public Text As String
            Public Font As Font
            Public Link As LinkTarget
            Public Bounds As Rectangle
        End Class

        ''' <summary>Where a link leads: its href and the script of its onclick.</summary>
        Public Class LinkTarget
            Public Href As String
            Public OnClick As String
        End Class

        Private Shared ReadOnly VoidTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "br", "img", "input", "hr", "meta", "link", "area", "base", "col", "embed", "param", "source", "track", "wbr"}
        Private Shared ReadOnly BlockTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "p", "div", "section", "header", "footer", "nav", "aside", "article", "main", "ul", "ol", "li", "table",
            "tr", "h1", "h2", "h3", "h4", "h5", "h6", "form", "blockquote", "dl", "dt", "dd", "hr", "pre", "address",
            "fieldset", "figure", "caption", "thead", "tbody", "tfoot", "br"}
        Private Shared ReadOnly ParagraphTags As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "p", "h1", "h2", "h3", "h4", "h5", "h6", "table", "ul", "ol", "blockquote", "hr"}
        Private Shared ReadOnly HeadingSizes As New Dictionary(Of String, Single)(StringComparer.OrdinalIgnoreCase) From {
            {"h1", 1.6!}, {"h2", 1.4!}, {"h3", 1.2!}, {"h4", 1.1!}, {"h5", 1.0!}, {"h6", 1.0!}}
        Friend Shared ReadOnly TagPattern As New Regex("<(/?)([A-Za-z][A-Za-z0-9]*)((?:[^>""']|""[^""]*""|'[^']*')*)>", RegexOptions.Compiled)
        Private Shared ReadOnly AttributePattern As New Regex("([A-Za-z_:][-A-Za-z0-9_:.]*)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s""'>]+)))?", RegexOptions.Compiled)

        Private sHtml As String = String.Empty
        Private sTitle As String = String.Empty
        Private lItems As New List(Of Item)
        Private lPieces As New List(Of Piece)
        Private iLaidOutWidth As Integer = -1
        Private cHover As LinkTarget
        Private ReadOnly dicFonts As New Dictionary(Of String, Font)

        Public Sub New()
            MyBase.New()
            Me.AutoScroll = True
            Me.DoubleBuffered = True
            Me.BackColor = SystemColors.Window
        End Sub

        ''' <summary>The HTML shown.</summary>
        Protected Property Html As String
            Get
                Return sHtml
            End Get
            Set(ByVal value As String)
                sHtml = If(value, String.Empty)
                Dim m As Match = Regex.Match(sHtml, "<title[^>]*>(.*?)</title\s*>", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                sTitle = If(m.Success, WebUtility.HtmlDecode(Regex.Replace(m.Groups(1).Value, "\s+", " ")).Trim(), String.Empty)
                lItems = Parse(sHtml)
                iLaidOutWidth = -1
                Me.Relayout()
            End Set
        End Property

        ''' <summary>The text of the page's title element.</summary>
        Protected ReadOnly Property Title As String
            Get
                Return sTitle
            End Get
        End Property

        ''' <summary>The href or script of the link under the mouse, empty when none.</summary>
        Protected Overridable Sub OnLinkHover(ByVal link As LinkTarget)
        End Sub

        ''' <summary>A link was clicked.</summary>
        Protected Overridable Sub OnLinkClick(ByVal link As LinkTarget)
        End Sub

        Friend Shared Function ParseAttributes(ByVal sAttributes As String) As Dictionary(Of String, String)
            Dim dic As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each m As Match In AttributePattern.Matches(sAttributes)
                Dim sValue As String = m.Groups(2).Value & m.Groups(3).Value & m.Groups(4).Value
                If Not dic.ContainsKey(m.Groups(1).Value) Then dic(m.Groups(1).Value) = WebUtility.HtmlDecode(sValue)
            Next
            Return dic
        End Function

        ''' <summary>The words, breaks and links of a page, in order.</summary>
        Private Shared Function Parse(ByVal sSource As String) As List(Of Item)
            Dim lst As New List(Of Item)
            Dim s As String = Regex.Replace(sSource, "<!--.*?-->|<![^>]*>|<(script|style|head|title|template)\b[^>]*>.*?</\1\s*>", " ", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim stack As New List(Of Frame) From {New Frame With {.Name = String.Empty}}
            Dim iPos As Integer = 0
            Dim mTag As Match = TagPattern.Match(s)
            Do
                Dim iEnd As Integer = If(mTag.Success, mTag.Index, s.Length)
                If iEnd > iPos Then AddText(lst, stack(stack.Count - 1), WebUtility.HtmlDecode(s.Substring(iPos, iEnd - iPos)))
                If Not mTag.Success Then Exit Do
                iPos = mTag.Index + mTag.Length
                Dim sName As String = mTag.Groups(2).Value.ToLowerInvariant()
                Dim top As Frame = stack(stack.Count - 1)
                If mTag.Groups(1).Value = "/" Then
                    Dim i As Integer = stack.FindLastIndex(Function(f) f.Name = sName)
                    If i > 0 Then
                        Dim f As Frame = stack(i)
                        stack.RemoveRange(i, stack.Count - i)
                        ' A link with no text of its own (an icon) shows its title.
                        If f.Link IsNot Nothing AndAlso f.Link IsNot stack(stack.Count - 1).Link AndAlso Not String.IsNullOrEmpty(f.Title) AndAlso Not lst.Skip(f.Start).Any(Function(x) x.Kind = "W"c) Then AddText(lst, f, f.Title)
                        If Not top.Hidden Then
                            If sName = "td" OrElse sName = "th" Then
                                lst.Add(New Item With {.Kind = "G"c, .Indent = top.Indent})
                            ElseIf BlockTags.Contains(sName) Then
                                lst.Add(New Item With {.Kind = If(ParagraphTags.Contains(sName), "P"c, "B"c), .Indent = stack(stack.Count - 1).Indent})
                            End If
                        End If
                    End If
                Else
                    Dim dicAttr As Dictionary(Of String, String) = ParseAttributes(mTag.Groups(3).Value)
                    Dim f As New Frame With {.Name = sName, .Hidden = top.Hidden, .Bold = top.Bold, .Size = top.Size, .Link = top.Link, .Indent = top.Indent}
                    Dim sStyle As String = Nothing, sClass As String = Nothing
                    dicAttr.TryGetValue("style", sStyle)
                    dicAttr.TryGetValue("class", sClass)
                    If dicAttr.ContainsKey("hidden") OrElse (sStyle IsNot Nothing AndAlso Regex.IsMatch(sStyle, "display\s*:\s*none", RegexOptions.IgnoreCase)) OrElse sName = "select" Then f.Hidden = True
                    ' A Bootstrap modal dialog (class "modal"), which its stylesheet hides until a script shows it.
                    If sClass IsNot Nothing AndAlso Array.IndexOf(sClass.Split(" "c), "modal") >= 0 Then f.Hidden = True
                    If sName = "b" OrElse sName = "strong" OrElse sName = "th" Then f.Bold = True
                    If HeadingSizes.ContainsKey(sName) Then f.Bold = True : f.Size = HeadingSizes(sName)
                    Dim sHref As String = Nothing, sOnClick As String = Nothing
                    dicAttr.TryGetValue("href", sHref)
                    dicAttr.TryGetValue("onclick", sOnClick)
                    If (sName = "a" OrElse sName = "button") AndAlso (Not String.IsNullOrEmpty(sHref) OrElse Not String.IsNullOrEmpty(sOnClick)) Then
                        f.Link = New LinkTarget With {.Href = sHref, .OnClick = sOnClick}
                        dicAttr.TryGetValue("title", f.Title)
                        f.Start = lst.Count
                    End If
                    If Not f.Hidden Then
                        If sName = "ul" OrElse sName = "ol" Then
                            f.Indent += 20
                            f.Ordered = (sName = "ol")
                        End If
                        If BlockTags.Contains(sName) Then lst.Add(New Item With {.Kind = If(ParagraphTags.Contains(sName), "P"c, "B"c), .Indent = f.Indent})
                        If sName = "li" Then
                            Dim list As Frame = stack.LastOrDefault(Function(x) x.Name = "ul" OrElse x.Name = "ol")
                            Dim sBullet As String = ChrW(&H2022)
                            If list IsNot Nothing AndAlso list.Ordered Then
                                list.Counter += 1
                                sBullet = list.Counter & "."
                            End If
                            lst.Add(New Item With {.Kind = "W"c, .Text = sBullet, .Indent = f.Indent})
                            lst.Add(New Item With {.Kind = "S"c, .Indent = f.Indent})
                        ElseIf sName = "input" AndAlso Not String.IsNullOrEmpty(sOnClick) Then
                            Dim sValue As String = Nothing
                            If dicAttr.TryGetValue("value", sValue) Then AddText(lst, New Frame With {.Indent = f.Indent, .Link = New LinkTarget With {.OnClick = sOnClick}}, "[" & sValue & "]")
                        End If
                    End If
                    If Not VoidTags.Contains(sName) AndAlso Not mTag.Groups(3).Value.TrimEnd().EndsWith("/") Then stack.Add(f)
                End If
                mTag = mTag.NextMatch()
            Loop
            Return lst
        End Function

        Private Shared Sub AddText(ByVal lst As List(Of Item), ByVal f As Frame, ByVal sText As String)
            If f.Hidden OrElse sText.Length = 0 Then Return
            Dim iStart As Integer = 0
            For Each m As Match In Regex.Matches(sText, "\S+")
                If m.Index > iStart Then lst.Add(New Item With {.Kind = "S"c, .Bold = f.Bold, .Size = f.Size, .Link = f.Link, .Indent = f.Indent})
                lst.Add(New Item With {.Kind = "W"c, .Text = m.Value, .Bold = f.Bold, .Size = f.Size, .Link = f.Link, .Indent = f.Indent})
                iStart = m.Index + m.Length
            Next
            If iStart < sText.Length Then lst.Add(New Item With {.Kind = "S"c, .Bold = f.Bold, .Size = f.Size, .Link = f.Link, .Indent = f.Indent})
        End Sub

        Private Function GetFont(ByVal it As Item) As Font
            Dim sKey As String = it.Bold & "|" & it.Size & "|" & (it.Link IsNot Nothing)
            Dim fnt As Font = Nothing
            If Not dicFonts.TryGetValue(sKey, fnt) Then
                Dim st As FontStyle = If(it.Bold, FontStyle.Bold, FontStyle.Regular) Or If(it.Link IsNot Nothing, FontStyle.Underline, FontStyle.Regular)
                fnt = New Font(Me.Font.FontFamily, Me.Font.Size * it.Size, st)
                dicFonts(sKey) = fnt
            End If
            Return fnt
        End Function

        ''' <summary>Places the words in lines as wide as the view.</summary>
        Private Sub Relayout()
            Dim iWidth As Integer = Math.Max(50, Me.ClientSize.Width - Me.Padding.Horizontal - 4)
            iLaidOutWidth = Me.ClientSize.Width
            lPieces = New List(Of Piece)
            Dim flags As TextFormatFlags = TextFormatFlags.NoPadding Or TextFormatFlags.NoPrefix
            Dim iLeft As Integer = Me.Padding.Left + 2
            Dim x As Integer = 0, y As Integer = Me.Padding.Top + 2, iLineH As Integer = 0
            Dim iBaseH As Integer = TextRenderer.MeasureText("Ag", Me.Font, Size.Empty, flags).Height
            Dim lLine As New List(Of Piece)
            Dim boAfterParagraph As Boolean = True
            Dim NewLine = Sub(iIndent As Integer)
                              For Each p As Piece In lLine
                                  p.Bounds.Y = y + iLineH - p.Bounds.Height
                              Next
                              y += iLineH
                              lLine.Clear()
                              iLineH = 0
                              x = iIndent
                          End Sub
            For Each it As Item In lItems
                Select Case it.Kind
                    Case "W"c
                        Dim fnt As Font = GetFont(it)
                        Dim sz As Size = TextRenderer.MeasureText(it.Text, fnt, Size.Empty, flags)
                        If x + sz.Width > iWidth AndAlso lLine.Count > 0 Then NewLine(it.Indent)
                        If lLine.Count = 0 Then x = Math.Max(x, it.Indent)
                        Dim p As New Piece With {.Text = it.Text, .Font = fnt, .Link = it.Link, .Bounds = New Rectangle(iLeft + x, y, sz.Width, sz.Height)}
                        lPieces.Add(p)
                        lLine.Add(p)
                        x += sz.Width
                        iLineH = Math.Max(iLineH, sz.Height)
                        boAfterParagraph = False
                    Case "S"c
                        If lLine.Count > 0 Then x += TextRenderer.MeasureText(" ", GetFont(it), Size.Empty, flags).Width + 1
                    Case "G"c
                        If lLine.Count > 0 Then x += 16
                    Case "B"c, "P"c
                        If lLine.Count > 0 Then NewLine(it.Indent) Else x = it.Indent
                        If it.Kind = "P"c AndAlso Not boAfterParagraph Then
                            y += iBaseH \ 2
                            boAfterParagraph = True
                        End If
                End Select
            Next
            If lLine.Count > 0 Then NewLine(0)
            Me.AutoScrollMinSize = New Size(0, y + Me.Padding.Bottom + 4)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            dicFonts.Clear()
            MyBase.OnFontChanged(e)
            Me.Relayout()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            If Me.ClientSize.Width <> iLaidOutWidth Then Me.Relayout()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim pt As Point = Me.AutoScrollPosition
            For Each p As Piece In lPieces
                Dim rc As Rectangle = p.Bounds
                rc.Offset(pt)
                If rc.IntersectsWith(e.ClipRectangle) Then
                    TextRenderer.DrawText(e.Graphics, p.Text, p.Font, rc.Location, If(p.Link Is Nothing, Me.ForeColor, Color.Blue), TextFormatFlags.NoPadding Or TextFormatFlags.NoPrefix)
                End If
            Next
        End Sub

        ''' <summary>The link at a point of the view, Nothing when there is none.</summary>
        Protected Function LinkAt(ByVal pt As Point) As LinkTarget
            Dim ptDoc As New Point(pt.X - Me.AutoScrollPosition.X, pt.Y - Me.AutoScrollPosition.Y)
            For Each p As Piece In lPieces
                If p.Link IsNot Nothing AndAlso p.Bounds.Contains(ptDoc) Then Return p.Link
            Next
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim link As LinkTarget = Me.LinkAt(e.Location)
            If link IsNot cHover Then
                cHover = link
                Me.Cursor = If(link Is Nothing, Cursors.Default, Cursors.Hand)
                Me.OnLinkHover(link)
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            If cHover IsNot Nothing Then
                cHover = Nothing
                Me.Cursor = Cursors.Default
                Me.OnLinkHover(Nothing)
            End If
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Me.Focus()
            If e.Button <> MouseButtons.Left Then Return
            Dim link As LinkTarget = Me.LinkAt(e.Location)
            If link IsNot Nothing Then Me.OnLinkClick(link)
        End Sub

    End Class

    ''' <summary>
    ''' The WebBrowser control: navigates to pages (files, http addresses, about:blank, or its DocumentText), shows
    ''' them through HtmlView and raises the control's events around each navigation.
    ''' </summary>
    Public Class WebBrowser
        Inherits HtmlView

        Public Event Navigating As WebBrowserNavigatingEventHandler
        Public Event DocumentCompleted As WebBrowserDocumentCompletedEventHandler
        Public Event DocumentTitleChanged As EventHandler
        Public Event StatusTextChanged As EventHandler
        ''' <summary>
        ''' ProgressChanged is declared but never raised in this stub, while the real control raises
        ''' it as a page downloads.
        ''' </summary>
        Public Event ProgressChanged As WebBrowserProgressChangedEventHandler

        Private uUrl As Uri
        Private sStatusText As String = String.Empty
        Private lPending As New List(Of Action)

        ''' <summary>
        ''' These three settings are only stored and nothing here reads them, whereas in the real
        ''' control they govern dropping files onto it, its shortcut menu and its keyboard
        ''' shortcuts.
        ''' </summary>
        Public Property AllowWebBrowserDrop As Boolean = True
        Public Property IsWebBrowserContextMenuEnabled As Boolean = True
        Public Property WebBrowserShortcutsEnabled As Boolean = True
        Public Property AllowNavigation As Boolean = True
        Public Property ScriptErrorsSuppressed As Boolean

        ''' <summary>The object whose public methods the page's script reaches as window.external.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ObjectForScripting As Object

        ''' <summary>The version of Internet Explorer whose pages this control stands in for showing (the last, 11).</summary>
        Public ReadOnly Property Version As Version
            Get
                ' Fixed at 11.0 in this stub; the real property reports the version of Internet
                ' Explorer installed on the machine.
                Return New Version(11, 0)
            End Get
        End Property

        ''' <summary>The address of the page shown.</summary>
        Public ReadOnly Property Url As Uri
            Get
                Return uUrl
            End Get
        End Property

        Public ReadOnly Property DocumentTitle As String
            Get
                Return Me.Title
            End Get
        End Property

        ''' <summary>The address of the link under the mouse.</summary>
        Public ReadOnly Property StatusText As String
            Get
                Return sStatusText
            End Get
        End Property

        ''' <summary>The HTML of the page; setting it shows it at about:blank.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DocumentText As String
            Get
                Return Me.Html
            End Get
            Set(ByVal value As String)
                Me.proNavigate(New Uri("about:blank"), If(value, String.Empty))
            End Set
        End Property

        ''' <summary>The page shown, Nothing before the first one is in.</summary>
        <Browsable(False)>
        Public ReadOnly Property Document As HtmlDocument
            Get
                If uUrl Is Nothing Then Return Nothing
                Return New HtmlDocument(Me)
            End Get
        End Property

        Friend Property DocumentHtml As String
            Get
                Return Me.Html
            End Get
            Set(ByVal value As String)
                Dim pt As Point = Me.AutoScrollPosition
                Me.Html = value
                Me.AutoScrollPosition = New Point(-pt.X, -pt.Y)
            End Set
        End Property

        ''' <summary>An address, or the path of a file.</summary>
        Public Overloads Sub Navigate(ByVal sUrl As String)
            Dim u As Uri = Nothing
            If Path.IsPathRooted(sUrl) OrElse Not Uri.TryCreate(sUrl, UriKind.Absolute, u) Then u = New Uri(Path.GetFullPath(sUrl))
            Me.Navigate(u)
        End Sub

        Public Overloads Sub Navigate(ByVal uNewUrl As Uri)
            Me.proNavigate(uNewUrl, Nothing)
        End Sub

        ''' <summary>With boNewWindow the page opens in a window of the system's own browser.</summary>
        Public Overloads Sub Navigate(ByVal uNewUrl As Uri, ByVal boNewWindow As Boolean)
            If Not boNewWindow Then
                Me.Navigate(uNewUrl)
            Else
                Try
                    ' The address goes to Process.Start, so the system's default handler opens it
                    ' and a failure is only traced, where the real control opens the page in a new
                    ' Internet Explorer window.
                    Process.Start(uNewUrl.ToString())
                Catch ex As Exception
                    Trace.WriteLine(ex.Message)
                End Try
            End If
        End Sub

        ''' <summary>Loads the page shown again.</summary>
        Public Overrides Sub Refresh()
            MyBase.Refresh()
            If uUrl IsNot Nothing AndAlso Not uUrl.Scheme = "about" Then Me.proQueue(Sub() Me.proLoad(uUrl, Nothing))
        End Sub

        ''' <summary>Raises Navigating, then loads the page after the caller has gone on, as the real control does.</summary>
        Private Sub proNavigate(ByVal uNewUrl As Uri, ByVal sText As String)
            Dim e As New WebBrowserNavigatingEventArgs(uNewUrl, String.Empty)
            RaiseEvent Navigating(Me, e)
            If e.Cancel Then Return
            Me.proQueue(Sub() Me.proLoad(uNewUrl, sText))
        End Sub

        Private Sub proQueue(ByVal act As Action)
            If Me.IsHandleCreated Then
                Me.BeginInvoke(act)
            Else
                lPending.Add(act)
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            For Each act As Action In lPending
                Me.BeginInvoke(act)
            Next
            lPending.Clear()
        End Sub

        Private Sub proLoad(ByVal uNewUrl As Uri, ByVal sText As String)
            Dim sOldTitle As String = Me.DocumentTitle
            If sText Is Nothing Then
                Try
                    If uNewUrl.IsFile Then
                        sText = File.ReadAllText(uNewUrl.LocalPath)
                    ElseIf uNewUrl.Scheme = "about" Then
                        sText = String.Empty
                    Else
                        Using wc As New WebClient()
                            wc.Encoding = Encoding.UTF8
                            sText = wc.DownloadString(uNewUrl)
                        End Using
                    End If
                Catch ex As Exception
                    sText = "<html><head><title>" & WebUtility.HtmlEncode(uNewUrl.ToString()) & "</title></head><body><p>" & WebUtility.HtmlEncode(ex.Message) & "</p></body></html>"
                End Try
            End If
            uUrl = uNewUrl
            Me.Html = sText
            Me.AutoScrollPosition = Point.Empty
            If Me.DocumentTitle <> sOldTitle Then RaiseEvent DocumentTitleChanged(Me, EventArgs.Empty)
            RaiseEvent DocumentCompleted(Me, New WebBrowserDocumentCompletedEventArgs(uNewUrl))
        End Sub

        Protected Overrides Sub OnLinkHover(ByVal link As LinkTarget)
            sStatusText = If(link Is Nothing, String.Empty, If(String.IsNullOrEmpty(link.Href) OrElse link.Href.StartsWith("javascript:"), String.Empty, link.Href))
            RaiseEvent StatusTextChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Runs the link's onclick, then follows its href (a javascript: href is run as script).</summary>
        Protected Overrides Sub OnLinkClick(ByVal link As LinkTarget)
            ' The href is followed whatever the onclick script returns, since only its
            ' window.external calls run; in the real control an onclick that returns false stops
            ' the navigation.
            If Not String.IsNullOrEmpty(link.OnClick) Then Me.RunScript(link.OnClick)
            Dim sHref As String = link.Href
            If String.IsNullOrEmpty(sHref) OrElse sHref.StartsWith("#") Then Return
            If sHref.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) Then
                Me.RunScript(sHref.Substring(11))
            ElseIf Me.AllowNavigation Then
                Dim u As Uri = Nothing
                If uUrl IsNot Nothing AndAlso Not uUrl.Scheme = "about" Then
                    If Not Uri.TryCreate(uUrl, sHref, u) Then Return
                ElseIf Not Uri.TryCreate(sHref, UriKind.Absolute, u) Then
                    Return
                End If
                Me.proNavigate(u, Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Runs the calls on window.external of a script (with literal arguments) on ObjectForScripting; the rest
        ''' of the script is not run. Returns what the last call returned.
        ''' </summary>
        Friend Function RunScript(ByVal sScript As String) As Object
            Dim oRet As Object = Nothing
            If Me.ObjectForScripting Is Nothing OrElse String.IsNullOrEmpty(sScript) Then Return Nothing
            For Each m As Match In Regex.Matches(sScript, "window\.external\.(\w+)\s*\(((?:[^()""']|""(?:\\.|[^""\\])*""|'(?:\\.|[^'\\])*')*)\)")
                Dim lArgs As New List(Of Object)
                For Each a As Match In Regex.Matches(m.Groups(2).Value, """((?:\\.|[^""\\])*)""|'((?:\\.|[^'\\])*)'|(-?\d+(?:\.\d+)?)|(true|false)")
                    If a.Groups(3).Success Then
                        lArgs.Add(Double.Parse(a.Groups(3).Value, Globalization.CultureInfo.InvariantCulture))
                    ElseIf a.Groups(4).Success Then
                        lArgs.Add(a.Groups(4).Value = "true")
                    Else
                        lArgs.Add(Regex.Unescape((a.Groups(1).Value & a.Groups(2).Value).Replace("\'", "'").Replace("\/", "/")))
                    End If
                Next
                Try
                    ' Any public instance method of ObjectForScripting is reached by reflection,
                    ' its name matched without regard to case, and the object's type need not be
                    ' COM-visible, whereas the real control's ObjectForScripting setter throws
                    ' ArgumentException for a type that is not.
                    oRet = Me.ObjectForScripting.GetType().InvokeMember(m.Groups(1).Value, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase, Nothing, Me.ObjectForScripting, lArgs.ToArray())
                Catch ex As Exception
                    ' With ScriptErrorsSuppressed False the exception reaches whoever called
                    ' RunScript, such as OnLinkClick or InvokeScript; the real control shows a
                    ' script error dialog instead.
                    If Not Me.ScriptErrorsSuppressed Then Throw
                    Trace.WriteLine(ex.Message)
                End Try
            Next
            Return oRet
        End Function

    End Class

    ''' <summary>The page shown by a WebBrowser: its elements by id, and its script.</summary>
    Public Class HtmlDocument

        Private ReadOnly cOwner As WebBrowser

        Friend Sub New(ByVal cOwnerNEW As WebBrowser)
            cOwner = cOwnerNEW
        End Sub

        Public ReadOnly Property Title As String
            Get
                Return cOwner.DocumentTitle
            End Get
        End Property

        Public ReadOnly Property Url As Uri
            Get
                Return cOwner.Url
            End Get
        End Property

        ''' <summary>The element of that id; Nothing when the page has none.</summary>
        Public Function GetElementById(ByVal sId As String) As HtmlElement
            Return If(HtmlElement.Find(cOwner.DocumentHtml, sId, False) Is Nothing, Nothing, New HtmlElement(cOwner, sId, False))
        End Function

        ''' <summary>The page's elements, by id or name.</summary>
        Public ReadOnly Property All As HtmlElementCollection
            Get
                Return New HtmlElementCollection(cOwner)
            End Get
        End Property

        ''' <summary>Runs a function of the page's script: "eval" runs its argument (see WebBrowser.RunScript).</summary>
        Public Function InvokeScript(ByVal sScriptName As String, ByVal args As Object()) As Object
            ' Only "eval" is handled here and any other name gives Nothing; the real InvokeScript
            ' calls whatever script function of the page bears that name, with the given
            ' arguments.
            If sScriptName = "eval" AndAlso args IsNot Nothing AndAlso args.Length > 0 Then Return cOwner.RunScript(CStr(args(0)))
            Return Nothing
        End Function

    End Class

    ''' <summary>The elements of a page, looked up by id or name.</summary>
    Public Class HtmlElementCollection

        Private ReadOnly cOwner As WebBrowser

        Friend Sub New(ByVal cOwnerNEW As WebBrowser)
            cOwner = cOwnerNEW
        End Sub

        Default Public ReadOnly Property Item(ByVal sName As String) As HtmlElement
            Get
                If HtmlElement.Find(cOwner.DocumentHtml, sName, False) IsNot Nothing Then Return New HtmlElement(cOwner, sName, False)
                If HtmlElement.Find(cOwner.DocumentHtml, sName, True) IsNot Nothing Then Return New HtmlElement(cOwner, sName, True)
                Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>An element of the page shown; setting its InnerHtml or OuterHtml changes the page in place.</summary>
    Public Class HtmlElement

        Private ReadOnly cOwner As WebBrowser
        Private ReadOnly sKey As String
        Private ReadOnly boByName As Boolean

        Friend Sub New(ByVal cOwnerNEW As WebBrowser, ByVal sKeyNEW As String, ByVal boByNameNEW As Boolean)
            cOwner = cOwnerNEW
            sKey = sKeyNEW
            boByName = boByNameNEW
        End Sub

        ''' <summary>
        ''' Where the element stands in the HTML: start of its start tag, start and end of its content, end of its
        ''' end tag. Nothing when no element has that id (or name).
        ''' </summary>
        Friend Shared Function Find(ByVal sHtml As String, ByVal sKey As String, ByVal boByName As Boolean) As Integer()
            Dim m As Match = HtmlView.TagPattern.Match(sHtml)
            While m.Success
                If m.Groups(1).Value <> "/" Then
                    Dim sValue As String = Nothing
                    If HtmlView.ParseAttributes(m.Groups(3).Value).TryGetValue(If(boByName, "name", "id"), sValue) AndAlso sValue = sKey Then
                        Dim sName As String = m.Groups(2).Value
                        Dim iContent As Integer = m.Index + m.Length
                        If m.Groups(3).Value.TrimEnd().EndsWith("/") Then Return {m.Index, iContent, iContent, iContent}
                        Dim iDepth As Integer = 1
                        Dim n As Match = m.NextMatch()
                        While n.Success
                            If String.Equals(n.Groups(2).Value, sName, StringComparison.OrdinalIgnoreCase) AndAlso Not n.Groups(3).Value.TrimEnd().EndsWith("/") Then
                                iDepth += If(n.Groups(1).Value = "/", -1, 1)
                                If iDepth = 0 Then Return {m.Index, iContent, n.Index, n.Index + n.Length}
                            End If
                            n = n.NextMatch()
                        End While
                        Return {m.Index, iContent, sHtml.Length, sHtml.Length}
                    End If
                End If
                m = m.NextMatch()
            End While
            Return Nothing
        End Function

        Public Property InnerHtml As String
            Get
                Dim a As Integer() = Find(cOwner.DocumentHtml, sKey, boByName)
                Return If(a Is Nothing, Nothing, cOwner.DocumentHtml.Substring(a(1), a(2) - a(1)))
            End Get
            Set(ByVal value As String)
                Dim s As String = cOwner.DocumentHtml
                Dim a As Integer() = Find(s, sKey, boByName)
                If a IsNot Nothing Then cOwner.DocumentHtml = s.Substring(0, a(1)) & value & s.Substring(a(2))
            End Set
        End Property

        Public Property OuterHtml As String
            Get
                Dim a As Integer() = Find(cOwner.DocumentHtml, sKey, boByName)
                Return If(a Is Nothing, Nothing, cOwner.DocumentHtml.Substring(a(0), a(3) - a(0)))
            End Get
            Set(ByVal value As String)
                Dim s As String = cOwner.DocumentHtml
                Dim a As Integer() = Find(s, sKey, boByName)
                If a IsNot Nothing Then cOwner.DocumentHtml = s.Substring(0, a(0)) & value & s.Substring(a(3))
            End Set
        End Property

    End Class

End Namespace
