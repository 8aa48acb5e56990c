' Builds HTML markup from a tree of tags, either by rendering a whole subtree on demand or by
' streaming it into a shared StringBuilder as tags are created and disposed. Each tag renders as
' start tag, inner content and end tag through the overridable proAppend methods, indented four
' spaces per tree level. A child joins the tree in its constructor by adding itself to its
' parent's Tags collection, and collection events then clear cached HTML up the ancestor chain.
' When Source resolves to a builder, the constructor writes the start tag into it and Dispose
' writes the end tag, so children created in between land inside the element.
Namespace Navajo.Core

    Public MustInherit Class absTag
        Implements IDisposable, Interfaces.INavajoTag

#Region "Constants"

        Public Const CLEARFIX As String = "<div class=""clearfix""></div>"
        Public Const HR As String = "<hr></hr>"
        Public Const BR As String = "<br>"
        Public Const NBSP As String = "&nbsp;"

#End Region

#Region "Variables"

        ''' <summary>
        ''' Explicit render mode; UnSet means the effective mode comes from the parent (see
        ''' RenderMode).
        ''' </summary>
        Private byRenderMode As Enums.enTagRenderMode
        ''' <summary>
        ''' Stays Nothing unless the constructor receives a non-empty attribute array; Dispose
        ''' detaches its handlers and sets it back to Nothing.
        ''' </summary>
        Private cAttributes As clNavajoTagAttributeCollection = Nothing
        ''' <summary>
        ''' Created only for StartEnd tags, so a tag of any other closing kind cannot take children.
        ''' Items may be child tags, value-provider delegates or any other object, which is rendered
        ''' through ToString.
        ''' </summary>
        Private cTags As clNavajoTagCollection = Nothing
        ''' <summary>
        ''' Nothing marks the root, which gives Level 0 and ends the Source and RenderMode lookups.
        ''' </summary>
        Private cParentTag As Interfaces.INavajoTag = Nothing
        ''' <summary>
        ''' Cached rendering of the whole tag; String.Empty means stale, so the next HTML read
        ''' rebuilds it.
        ''' </summary>
        Private sHTML As String

        Private disposedValue As Boolean
        ' Set by the parent that streamed this tag whole (end tag included) when it adopted it.
        Friend boStreamedWhole As Boolean = False

#End Region

#Region "Public shared methods"

        ''' <summary>
        ''' Encodes markup characters as HTML entities, for example "a&lt;b &amp; c" becomes
        ''' "a&amp;lt;b &amp;amp; c".
        ''' </summary>
        Public Shared Function CleanText(ByVal sInput As String) As String
            Dim strResult As String
            strResult = System.Web.HttpUtility.HtmlEncode(sInput)
            Return strResult
        End Function

#End Region

#Region "Protected vitual methods"

        ''' <summary>
        ''' Renders the complete tag in three overridable steps and returns False only when sbSource
        ''' is Nothing.
        ''' </summary>
        Protected Overridable Function proAppendTag(ByRef sbSource As Text.StringBuilder) As Boolean
            Dim boResult As Boolean = False
            If sbSource IsNot Nothing Then
                proAppendTagStart(sbSource)
                proAppendInnerHTML(sbSource)
                proAppendTagEnd(sbSource)
                boResult = True
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Writes four spaces per level, e.g. level 2 gives 8 spaces; a count of zero or less
        ''' writes nothing and returns False.
        ''' </summary>
        Protected Overridable Function proAppendTabs(ByRef sbSource As Text.StringBuilder, ByVal iCount As Integer) As Boolean
            Dim boResult As Boolean = False
            Dim iSpaceCount As Integer = iCount * 4
            If iSpaceCount > 0 AndAlso sbSource IsNot Nothing Then
                sbSource.Append(" "c, iSpaceCount)
                boResult = True
            End If
            Return boResult
        End Function

        Protected Overridable Function proAppendTagStart(ByRef sbSource As Text.StringBuilder) As Boolean
            Dim boResult As Boolean = False
            If sbSource IsNot Nothing Then
                sbSource.AppendLine()
                proAppendTabs(sbSource, Level)
                Dim strClosing As String
                ' For End the slash goes before the name, giving "</name"; Empty and StartEnd get
                ' no slash here.
                Select Case Closing
                    Case Enums.enClosingTag.End
                        strClosing = "/"
                    Case Enums.enClosingTag.Empty
                        strClosing = ""
                    Case Else
                        'Probably Start&End
                        strClosing = ""
                End Select
                sbSource.AppendFormat("<{1}{0}", Name, strClosing)
                ' Tags implementing the global-attributes interface write class (trimmed), id and
                ' style first, each only when non-empty, ahead of the collection attributes.
                If TypeOf Me Is Interfaces.INavajoGlobalAttributes Then
                    Dim cTag As Interfaces.INavajoGlobalAttributes
                    cTag = CType(Me, Interfaces.INavajoGlobalAttributes)
                    If Not String.IsNullOrEmpty(cTag.class) Then
                        sbSource.AppendFormat(" class=""{0}""", cTag.class.Trim)
                    End If
                    If Not String.IsNullOrEmpty(cTag.id) Then
                        sbSource.AppendFormat(" id=""{0}""", cTag.id)
                    End If
                    If Not String.IsNullOrEmpty(cTag.style) Then
                        sbSource.AppendFormat(" style=""{0}""", cTag.style)
                    End If
                End If
                If Attributes IsNot Nothing AndAlso Attributes.Count > 0 Then
                    ' Each attribute renders through its own ToString after one space; Nothing
                    ' entries are skipped.
                    For Each cAtt As clNavajoTagAttribute In Attributes
                        If cAtt IsNot Nothing Then
                            sbSource.AppendFormat(" {0}", cAtt.ToString)
                        End If
                    Next
                End If
                sbSource.Append(">")
                ' A container with children breaks the line after ">" so the children start below
                ' it; with no children the end tag follows on the same line, e.g. "<div></div>".
                If Closing = Enums.enClosingTag.StartEnd AndAlso Tags IsNot Nothing AndAlso Tags.Count > 0 Then
                    sbSource.AppendLine()
                End If
                boResult = True
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Renders each item of Tags in order, choosing by type: a child tag contributes its own
        ''' HTML, which begins with the line break written by its proAppendTagStart; a
        ''' value-provider delegate is invoked; anything else becomes an indented line one level
        ''' deeper. Returns True even with no children.
        ''' </summary>
        Protected Overridable Function proAppendInnerHTML(ByRef sbSource As Text.StringBuilder) As Boolean
            Dim boResult As Boolean = False
            If sbSource IsNot Nothing Then
                If Tags IsNot Nothing AndAlso Tags.Count > 0 Then
                    For Each cTag As Object In Tags
                        If cTag IsNot Nothing Then
                            If TypeOf cTag Is Interfaces.INavajoTag Then
                                sbSource.Append(CType(cTag, Interfaces.INavajoTag).HTML)
                            ElseIf TypeOf cTag Is Events.DynamicValueProviderEventHandler Then
                                proAppendInnerDynamic(sbSource, CType(cTag, Events.DynamicValueProviderEventHandler))
                            Else
                                proAppendInnerLine(sbSource, cTag.ToString)
                            End If
                        End If
                    Next
                End If
                boResult = True
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Writes one content line at Level + 1, e.g. text under a level-1 tag gets 8 spaces.
        ''' Returns False when sbSource is Nothing, as when Tags_eTextAppended runs without a
        ''' Source.
        ''' </summary>
        Protected Overridable Function proAppendInnerLine(ByRef sbSource As Text.StringBuilder, ByVal sString As String) As Boolean
            Dim boResult As Boolean = False
            If sbSource IsNot Nothing Then
                sbSource.AppendLine()
                proAppendTabs(sbSource, Level + 1)
                sbSource.Append(sString)
                boResult = True
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' The delegate receives this tag and an argument preset to String.Empty; whatever it
        ''' leaves in Value is written as a content line, and an empty or Nothing result writes
        ''' nothing and returns False.
        ''' </summary>
        Protected Overridable Function proAppendInnerDynamic(ByRef sbSource As Text.StringBuilder, ByVal dele As Events.DynamicValueProviderEventHandler) As Boolean
            Dim boResult As Boolean = False
            If sbSource IsNot Nothing AndAlso dele IsNot Nothing Then
                Dim e As New Framework.EventArgs(Of String)(String.Empty)
                dele.Invoke(Me, e)
                If Not String.IsNullOrEmpty(e.Value) Then
                    boResult = proAppendInnerLine(sbSource, e.Value)
                End If
            End If
            Return boResult
        End Function

        ''' <summary>
        ''' Empty tags write nothing but still return True. With children the end tag goes on its
        ''' own line at this tag's indent. Trace for a level-1 "div" holding the text "hi": a line
        ''' break, 4 spaces, "&lt;div&gt;" and a line break; then a line break, 8 spaces and "hi";
        ''' then a line break, 4 spaces and "&lt;/div&gt;".
        ''' </summary>
        Protected Overridable Function proAppendTagEnd(ByRef sbSource As Text.StringBuilder) As Boolean
            Dim boResult As Boolean = False
            If Closing <> Enums.enClosingTag.Empty Then
                If sbSource IsNot Nothing Then
                    'Single and Partial 
                    If Tags IsNot Nothing AndAlso Tags.Count > 0 Then
                        sbSource.AppendLine()
                        proAppendTabs(sbSource, Level)
                    End If
                    sbSource.AppendFormat("</{0}>", Name)
                    boResult = True
                End If
            Else
                'Empty
                boResult = True
            End If
            Return boResult
        End Function

#End Region

#Region "Protected Event Handlers"

        ''' <summary>
        ''' A tag that already names this tag as parent is accepted as is; it clears this tag's
        ''' cache. An orphan is adopted, clears this tag's cache and is streamed to Source. This tag
        ''' itself, or a tag owned by another parent, is rejected with an exception.
        ''' </summary>
        Protected Overridable Sub Tags_eTagAdded(ByVal sender As Object, ByVal e As Framework.EventArgs(Of Interfaces.INavajoTag))
            If e.Value IsNot Nothing Then
                If e.Value Is Me Then
                    Throw New Exception("Trying to add this tag to this tag collection")
                End If
                If e.Value.ParentTag Is Nothing Then
                    ' Clearing goes through the HTML setter, which also clears ancestor caches.
                    HTML = String.Empty
                    e.Value.ParentTag = Me
                    If Source IsNot Nothing Then
                        ' The orphan's full markup, end tag included, is streamed at once;
                        ' boStreamedWhole then keeps its Dispose from writing the end tag a second
                        ' time.
                        Source.AppendLine(e.Value.HTML)
                        If TypeOf e.Value Is absTag Then CType(e.Value, absTag).boStreamedWhole = True
                    End If
                ElseIf e.Value.ParentTag IsNot Me Then
                    Throw New Exception("Cannot add the tag to the collection, 'cause it has already another parent tag")
                Else
                    ' Taken when a child's constructor adds itself, since it has already set
                    ' ParentTag; that child's start tag is streamed by its constructor instead.
                    HTML = String.Empty
                End If
            End If
        End Sub

        ''' <summary>
        ''' Any removal makes the cache stale and frees the removed child for adoption by another
        ''' parent.
        ''' </summary>
        Protected Overridable Sub Tags_eTagRemoved(ByVal sender As Object, ByVal e As Framework.EventArgs(Of Interfaces.INavajoTag))
            HTML = String.Empty
            If e.Value IsNot Nothing Then
                e.Value.ParentTag = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Appended text is also streamed to Source as an indented line; with no Source it only
        ''' clears the cache.
        ''' </summary>
        Protected Overridable Sub Tags_eTextAppended(ByVal sender As Object, ByVal e As Framework.EventArgs(Of String))
            HTML = String.Empty
            proAppendInnerLine(Source, e.Value)
        End Sub

        Protected Overridable Sub Attributes_eAdded_eRemoved(ByVal sender As Object, ByVal e As Framework.EventArgs(Of clNavajoTagAttribute))
            HTML = String.Empty
        End Sub

#End Region

#Region "Public Interface Properties"

        ''' <summary>
        ''' Read by the base constructor before a derived constructor body runs, so it must not rely
        ''' on fields set there; an empty name suppresses streaming of the start tag.
        ''' </summary>
        Public MustOverride ReadOnly Property Name() As String Implements Interfaces.INavajoTag.Name

        Public Overridable ReadOnly Property Closing() As Enums.enClosingTag Implements Interfaces.INavajoTag.Closing
            Get
                ' Default kind: a start and end tag, with a Tags collection for children.
                Return Enums.enClosingTag.StartEnd
            End Get
        End Property

        Public Overridable Property RenderMode() As Enums.enTagRenderMode Implements Interfaces.INavajoTag.RenderMode
            Get
                ' UnSet resolves through the ancestor chain and a root left UnSet renders as Lazy,
                ' e.g. an UnSet child under a Dynamic parent behaves as Dynamic.
                Select Case byRenderMode
                    Case Enums.enTagRenderMode.UnSet
                        If ParentTag IsNot Nothing Then
                            Return ParentTag.RenderMode
                        Else
                            Return Enums.enTagRenderMode.Lazy
                        End If
                    Case Else
                        Return byRenderMode
                End Select
            End Get
            Set(value As Enums.enTagRenderMode)
                byRenderMode = value
            End Set
        End Property

        Public Property Attributes() As clNavajoTagAttributeCollection Implements Interfaces.INavajoTag.Attributes
            Get
                Return cAttributes
            End Get
            Protected Set(ByVal cAttributtesNEW As clNavajoTagAttributeCollection)
                cAttributes = cAttributtesNEW
            End Set
        End Property

        ''' <summary>
        ''' Walks up to the root; in this class the root returns Nothing, so streaming happens only
        ''' when some ancestor supplies a builder through its own Source.
        ''' </summary>
        Public Overridable ReadOnly Property Source() As System.Text.StringBuilder Implements Interfaces.INavajoTag.Source
            Get
                If ParentTag IsNot Nothing Then
                    Return ParentTag.Source
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Property Tags() As clNavajoTagCollection Implements Interfaces.INavajoTag.Tags
            Get
                Return cTags
            End Get
            Protected Set(ByVal cTagsNEW As clNavajoTagCollection)
                cTags = cTagsNEW
            End Set
        End Property

        Public Overridable Property ParentTag() As Interfaces.INavajoTag Implements Interfaces.INavajoTag.ParentTag
            Get
                Return cParentTag
            End Get
            Set(ByVal cParentEntityNEW As Interfaces.INavajoTag)
                cParentTag = cParentEntityNEW
            End Set
        End Property

        ''' <summary>
        ''' Computed on each read by walking up: root 0, child 1, grandchild 2; it sets the
        ''' indentation.
        ''' </summary>
        Public Overridable ReadOnly Property Level() As Integer Implements Interfaces.INavajoTag.Level
            Get
                If ParentTag Is Nothing Then
                    Return 0
                Else
                    Return ParentTag.Level + 1
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the cache when it is filled and the mode is not Dynamic, otherwise renders
        ''' again. A rendering exception yields String.Empty. Dynamic results are never stored, so
        ''' delegates run on every read.
        ''' </summary>
        Public Overridable Property HTML() As String Implements Interfaces.INavajoTag.HTML
            Get
                Dim sResult As String = sHTML
                If String.IsNullOrEmpty(sResult) Or RenderMode = Enums.enTagRenderMode.Dynamic Then
                    Try
                        Dim sb As New System.Text.StringBuilder(1024)
                        If Not proAppendTag(sb) Then
                            sResult = String.Empty
                        Else
                            sResult = sb.ToString
                        End If
                    Catch ex As Exception
                        sResult = String.Empty
                    Finally
                        If RenderMode <> Enums.enTagRenderMode.Dynamic Then
                            sHTML = sResult
                        End If
                    End Try
                End If
                Return sResult
            End Get
            Protected Set(ByVal sHTMLNEW As String)
                ' Only a real change propagates: the parent's cache is cleared, and its own setter
                ' repeats upward until an ancestor's cache was already empty or the parent is not
                ' an absTag.
                If sHTML <> sHTMLNEW Then
                    sHTML = sHTMLNEW
                    If ParentTag IsNot Nothing AndAlso TypeOf ParentTag Is absTag Then
                        CType(ParentTag, absTag).HTML = String.Empty
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Renders only the children, without this tag's start and end tags, and is never cached;
        ''' exceptions give String.Empty.
        ''' </summary>
        Public Overridable ReadOnly Property InnerHTML() As String Implements Interfaces.INavajoTag.InnerHTML
            Get
                Try
                    Dim sb As New System.Text.StringBuilder(1024)
                    If proAppendInnerHTML(sb) Then
                        Return sb.ToString
                    Else
                        Return String.Empty
                    End If
                Catch ex As Exception
                    Return String.Empty
                End Try
            End Get
        End Property

#End Region

#Region "IDisposable Support"

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The first call writes the end tag into Source, closing the element streamed by the
            ' constructor, unless the parent streamed this tag whole when it adopted it. Handlers
            ' are removed before the collections are cleared, so clearing
            ' does not call back into this tag. disposedValue is set even after an exception, so
            ' later calls do nothing.
            Try
                If Not disposedValue Then
                    If Not boStreamedWhole Then proAppendTagEnd(Source)
                    If Attributes IsNot Nothing Then
                        RemoveHandler Attributes.eAttributeAdded, AddressOf Attributes_eAdded_eRemoved
                        RemoveHandler Attributes.eAttributeRemoved, AddressOf Attributes_eAdded_eRemoved
                        Attributes.Clear()
                        Attributes = Nothing
                    End If
                    If Tags IsNot Nothing Then
                        RemoveHandler Tags.eTagAdded, AddressOf Tags_eTagAdded
                        RemoveHandler Tags.eTagRemoved, AddressOf Tags_eTagRemoved
                        RemoveHandler Tags.eTextAppended, AddressOf Tags_eTextAppended
                        Tags.Clear()
                        Tags = Nothing
                    End If
                End If
            Catch ex As Exception
                'DO NOTHING
            End Try
            disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

#Region "Constructors"

        Protected Sub New()
            MyClass.New(Nothing, CType(Nothing, clNavajoTagAttribute()))
        End Sub

        Public Sub New(ByRef cParentTagNEW As Interfaces.INavajoTag)
            MyClass.New(cParentTagNEW, CType(Nothing, clNavajoTagAttribute()))
        End Sub

        Public Sub New(ByRef cParentTagNEW As Interfaces.INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New()
            ' Only StartEnd parents own a Tags collection, so this check keeps the Tags.Add call
            ' below from meeting Nothing.
            If cParentTagNEW IsNot Nothing AndAlso cParentTagNEW.Closing <> Enums.enClosingTag.StartEnd Then
                Throw New ArgumentException("The parent tag does not allow nested items")
            End If
            'Initialize variables
            byRenderMode = Enums.enTagRenderMode.UnSet
            ' An array that is Nothing or empty leaves Attributes Nothing; otherwise the new
            ' collection is watched so changes clear the cache.
            Attributes = If(cAttributesNEW Is Nothing OrElse cAttributesNEW.Length <= 0, Nothing, New clNavajoTagAttributeCollection(cAttributesNEW))
            If Attributes IsNot Nothing Then
                AddHandler Attributes.eAttributeAdded, AddressOf Attributes_eAdded_eRemoved
                AddHandler Attributes.eAttributeRemoved, AddressOf Attributes_eAdded_eRemoved
            End If
            sHTML = String.Empty
            'ParentTag identification
            ParentTag = cParentTagNEW
            ' ParentTag is set before adding, so the parent's eTagAdded handler takes its
            ' already-owned branch and only clears its cache instead of streaming this unfinished
            ' tag.
            If ParentTag IsNot Nothing Then
                ParentTag.Tags.Add(Me)
            End If
            'Tag collection if full or partial
            If Closing = Enums.enClosingTag.StartEnd Then
                Tags = New clNavajoTagCollection
                AddHandler Tags.eTagAdded, AddressOf Tags_eTagAdded
                AddHandler Tags.eTagRemoved, AddressOf Tags_eTagRemoved
                AddHandler Tags.eTextAppended, AddressOf Tags_eTextAppended
            End If
            ' Opens the element in the shared stream; Dispose later writes the matching end tag,
            ' so tags created and disposed in between, e.g. inside a Using block, end up nested
            ' within it.
            If Source IsNot Nothing AndAlso Not String.IsNullOrEmpty(Name) Then
                'SE non vuoto, scrivo un inizio
                proAppendTagStart(Source)
            End If
        End Sub

#End Region

    End Class

End Namespace
