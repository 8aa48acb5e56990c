' Acts as a nameless root that holds child tags and text and turns them into HTML. It either
' streams into an optional shared StringBuilder as content arrives or builds its markup on
' request. Children live in a clNavajoTagCollection whose added, removed and text-appended events
' are handled here. Each handler clears the cached HTML, adoption sets the child's parent, and
' when a Source exists, new children and text are written into it at once. The HTML property
' rebuilds through proAppendTag and proAppendInnerHTML whenever the cache is empty or the render
' mode is Dynamic, and caches the result otherwise.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System.Text

Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Events


#End Region

Namespace Navajo.Core
    ''' <summary>
    ''' Represent a HTML 5 tag without content
    ''' </summary>
    ''' <remarks>
    ''' This class answer to W3C (https://www.w3.org/TR/html5/syntax.html)
    ''' </remarks>
    Partial Public Class clNavajoTagContainer
        Implements INavajoTag
        Implements IDisposable

#Region " Constructors "

        Public Sub New()
            MyBase.New
            Me.byRenderMode = enTagRenderMode.UnSet
            Me.sHTML = String.Empty
            ' Only a Closing value without the End bit gets a child collection. Closing is
            ' overridable, so a subclass decides this for itself, and without the collection Tags
            ' stays Nothing.
            If (Me.Closing And enClosingTag.End) <> enClosingTag.End Then
                Me.cTags = New clNavajoTagCollection()
                AddHandler Me.cTags.eTagAdded, AddressOf Me.Tags_eTagAdded
                AddHandler Me.cTags.eTagRemoved, AddressOf Me.Tags_eTagRemoved
                AddHandler Me.cTags.eTextAppended, AddressOf Me.Tags_eTextAppended

            End If

        End Sub

        Public Sub New(ByRef cSourceNEW As StringBuilder)
            Me.New()
            ' The buffer is kept by reference and shared with the caller; children and text added
            ' later are appended to it.
            Me.cSource = cSourceNEW

        End Sub

#End Region

#Region " Eventhandlers "

        ''' <summary>
        '''   Handle the eAttributeAdded and eAttributeRemoved events.
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">A <see cref="EventArgs(Of clNavajoTagAttribute)"/> that contains the event data.</param>
        Protected Overridable Sub Attributes_eAdded_eRemoved(sender As Object, e As EventArgs(Of clNavajoTagAttribute))

            ' Clearing the cache makes the next HTML read rebuild from the current content.
            Me.sHTML = String.Empty

        End Sub
        ''' <summary>
        ''' Handle the eTagAdded event to set the tag 
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">A <see cref="EventArgs(Of INavajoTag)"/> that contains the event data.</param>
        Protected Overridable Sub Tags_eTagAdded(sender As Object, e As EventArgs(Of INavajoTag))

            If (e.Value IsNot Nothing) Then

                ' A container cannot hold itself, which would make rendering recurse.
                If ReferenceEquals(e.Value, Me) Then
                    Throw New Exception("Trying to add this tag to this tag collection")

                End If

                ' An orphan is adopted. Its HTML is read only after ParentTag is set, so whatever
                ' the child takes from its parent is already in place.
                If (e.Value.ParentTag Is Nothing) Then

                    'Set the new tag, both as source and as tag
                    Me.HTML = String.Empty
                    e.Value.ParentTag = Me
                    ' Without a Source, the child is only adopted; its markup appears when this
                    ' container's HTML is rebuilt.
                    If (Not Me.Source Is Nothing) Then
                        Me.Source.AppendLine(e.Value.HTML)
                        ' The tag is streamed whole here, so its Dispose writes no second end tag.
                        If TypeOf e.Value Is absTag Then CType(e.Value, absTag).boStreamedWhole = True

                    End If

                ElseIf (Not ReferenceEquals(e.Value.ParentTag, Me)) Then
                    ' A tag owned by another parent is refused rather than moved; it must be
                    ' removed from its old parent first.
                    Throw New Exception("Cannot add the tag to the collection, 'cause it has already another parent tag")

                Else
                    ' A tag made with this container as its parent is new content too.
                    Me.HTML = String.Empty

                End If

            End If
        End Sub
        ''' <summary>
        ''' Handle the eTagRemoved event to update the source
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">A <see cref="EventArgs(Of INavajoTag)"/> that contains the event data.</param>
        Protected Overridable Sub Tags_eTagRemoved(sender As Object, e As EventArgs(Of INavajoTag))

            ' The removed child is detached, so a later add elsewhere takes the orphan branch.
            ' Anything already written to Source stays there.
            Me.HTML = String.Empty
            If (e.Value IsNot Nothing) Then
                e.Value.ParentTag = Nothing

            End If

        End Sub
        ''' <summary>
        ''' Handle the eTextAppended event to create a line in source
        ''' </summary>
        ''' <param name="sender">The source of the event.</param>
        ''' <param name="e">A <see cref="EventArgs(Of String)"/> that contains the event data.</param>
        Protected Overridable Sub Tags_eTextAppended(sender As Object, e As EventArgs(Of String))

            Me.HTML = String.Empty
            ' proAppendInnerLine ignores a Nothing buffer, so without a Source this only
            ' invalidates the cache.
            Me.proAppendInnerLine(Me.Source, e.Value)

        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Base rendering writes only the inner content, since this container has no name or tags
        ''' of its own. It returns False only for a Nothing buffer, which HTML turns into an empty
        ''' string.
        ''' </summary>
        Protected Overridable Function proAppendTag(ByRef sbSource As StringBuilder) As Boolean
            Dim boReturn As Boolean = False

            If (sbSource IsNot Nothing) Then
                Me.proAppendInnerHTML(sbSource)
                boReturn = True

            End If

            Return boReturn

        End Function

        Protected Overridable Function proAppendTabs(ByRef sbSource As StringBuilder, iCount As Integer) As Boolean
            Dim boReturn As Boolean = False
            Dim iTabs As Integer

            ' Four spaces per level, so level 2 gives 8 spaces. A zero or negative count, or a
            ' Nothing buffer, appends nothing and returns False.
            iTabs = (iCount * 4)
            If (iTabs > 0) AndAlso (sbSource IsNot Nothing) Then
                sbSource.Append(" "c, iTabs)
                boReturn = True

            End If

            Return boReturn

        End Function

        Protected Overridable Function proAppendInnerHTML(ByRef sbSource As StringBuilder) As Boolean
            Dim boReturn As Boolean = False

            If (sbSource IsNot Nothing) Then

                ' Child tags are appended as their whole HTML, with no newline or indent of their
                ' own. Dynamic providers and plain items each go on a new line indented one level
                ' deeper than this tag, and Nothing items are skipped.
                If (Me.Tags IsNot Nothing) AndAlso (Me.Tags.Count > 0) Then

                    For Each objTag As Object In Me.Tags
                        If objTag IsNot Nothing Then

                            If TypeOf objTag Is INavajoTag Then
                                sbSource.Append(DirectCast(objTag, INavajoTag).HTML)

                            ElseIf TypeOf (objTag) Is DynamicValueProviderEventHandler Then
                                Me.proAppendInnerDynamic(sbSource, DirectCast(objTag, DynamicValueProviderEventHandler))

                            Else
                                Me.proAppendInnerLine(sbSource, objTag.ToString)

                            End If

                        End If

                    Next

                End If

                boReturn = True

            End If

            Return boReturn

        End Function

        Protected Overridable Function proAppendInnerLine(ByRef sbSource As StringBuilder, sString As String) As Boolean
            Dim boReturn As Boolean = False

            If (sbSource IsNot Nothing) Then
                ' The newline comes before the text, so output starts with a line break and never
                ' ends with one. At Level 0, a line becomes a newline, four spaces, then the text.
                sbSource.AppendLine()
                Me.proAppendTabs(sbSource, Me.Level + 1)
                sbSource.Append(sString)
                boReturn = True

            End If

            Return boReturn

        End Function

        Protected Overridable Function proAppendInnerDynamic(ByRef sbSource As StringBuilder, dele As DynamicValueProviderEventHandler) As Boolean
            Dim boReturn As Boolean = False

            If (sbSource IsNot Nothing) AndAlso (dele IsNot Nothing) Then
                Dim a_Result As New EventArgs(Of String)(String.Empty)

                ' The provider is called with this container as sender and fills in the value. An
                ' empty or Nothing result writes nothing and returns False; otherwise the result
                ' of writing the line is returned.
                dele.Invoke(Me, a_Result)
                If (Not String.IsNullOrEmpty(a_Result.Value)) Then
                    Return Me.proAppendInnerLine(sbSource, a_Result.Value)

                End If

            End If

            Return boReturn

        End Function

#End Region

#Region " INavajoTag "

        Public Overridable ReadOnly Property Name As String Implements INavajoTag.Name
            Get
                Return String.Empty
            End Get
        End Property

        Public Overridable ReadOnly Property Closing As enClosingTag Implements INavajoTag.Closing
            Get
                Return enClosingTag.StartEnd
            End Get
        End Property

        Public Overridable Property RenderMode As enTagRenderMode Implements INavajoTag.RenderMode
            Get
                Return Me.byRenderMode

            End Get
            Set(value As enTagRenderMode)
                Me.byRenderMode = value

            End Set
        End Property
        Private byRenderMode As enTagRenderMode = enTagRenderMode.UnSet

        Public Property Attributes As clNavajoTagAttributeCollection Implements INavajoTag.Attributes
            Get
                ' The container carries no attributes: the getter always returns Nothing and the
                ' setter discards its value.
                Return Nothing

            End Get
            Protected Set(value As clNavajoTagAttributeCollection)

            End Set
        End Property

        Public Overridable ReadOnly Property Source As StringBuilder Implements INavajoTag.Source
            Get
                Return Me.cSource

            End Get
        End Property
        Private cSource As StringBuilder
        Private cTags As clNavajoTagCollection

        Public Property Tags As clNavajoTagCollection Implements INavajoTag.Tags
            Get
                Return Me.cTags

            End Get
            Protected Set(value As clNavajoTagCollection)
                Me.cTags = value

            End Set
        End Property

        Public Overridable Property ParentTag As INavajoTag Implements INavajoTag.ParentTag
            Get
                ' A container is always a root: ParentTag reads Nothing and assignments are
                ' ignored, so adding it to any tag's collection takes the orphan branch every
                ' time.
                Return Nothing

            End Get
            Set(value As INavajoTag)

            End Set
        End Property

        Public Overridable ReadOnly Property Level As Integer Implements INavajoTag.Level
            Get
                ' Level 0 makes inner lines four spaces deep through proAppendInnerLine.
                Return 0

            End Get
        End Property

        Public Overridable Property HTML As String Implements INavajoTag.HTML
            Get
                Dim sReturn As String

                sReturn = Me.sHTML
                ' An empty cache and Dynamic mode both force a rebuild, so content that really
                ' renders empty is rebuilt on every read.
                If String.IsNullOrEmpty(sReturn) Or (Me.RenderMode = enTagRenderMode.Dynamic) Then

                    Try

                        Dim cValue As New StringBuilder(1024)

                        'Calculate the tag
                        If Not Me.proAppendTag(cValue) Then
                            sReturn = String.Empty

                        Else
                            sReturn = cValue.ToString()

                        End If

                    Catch ex As Exception
                        ' Any failure while building yields an empty string instead of an
                        ' exception.
                        sReturn = String.Empty

                    Finally

                        ' Dynamic output is never cached, so each read invokes the dynamic
                        ' providers again. Other modes store the result, including an empty one.
                        If (Me.RenderMode <> enTagRenderMode.Dynamic) Then
                            Me.sHTML = sReturn

                        End If

                    End Try

                End If

                Return sReturn

            End Get
            Protected Set(value As String)

                ' Event handlers invalidate the cache by setting String.Empty here.
                If sHTML <> value Then
                    Me.sHTML = value

                End If

            End Set
        End Property
        Private sHTML As String = String.Empty

        Public Overridable ReadOnly Property InnerHTML As String Implements INavajoTag.InnerHTML
            Get
                Dim sReturn As String

                ' InnerHTML is rebuilt on every read and never cached, and any error becomes an
                ' empty string.
                Try
                    Dim cValue As New StringBuilder(1024)

                    If Me.proAppendInnerHTML(cValue) Then
                        sReturn = cValue.ToString()

                    Else
                        sReturn = String.Empty

                    End If

                Catch ex As Exception
                    sReturn = String.Empty

                End Try

                Return sReturn

            End Get
        End Property

#End Region

#Region " Idisposable "

        ''' <summary>
        ''' Dispose of internal tags collection
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)

            Try

                ' Handlers are removed before Clear, so events raised by clearing do not reach
                ' this container, and Tags becomes Nothing afterwards.
                If (Not Me.disposedValue) Then

                    If (Me.cTags IsNot Nothing) Then
                        RemoveHandler Me.cTags.eTagAdded, AddressOf Me.Tags_eTagAdded
                        RemoveHandler Me.cTags.eTagRemoved, AddressOf Me.Tags_eTagRemoved
                        RemoveHandler Me.cTags.eTextAppended, AddressOf Me.Tags_eTextAppended

                        Me.cTags.Clear()
                        Me.cTags = Nothing

                    End If

                End If
            Catch ex As Exception
                'Silent catch: better use logger
            Finally
                ' Set in Finally, so even a failed first attempt counts as done and later calls do
                ' nothing.
                Me.disposedValue = True

            End Try

        End Sub
        Private disposedValue As Boolean ' To detect redundant calls

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class
End Namespace
