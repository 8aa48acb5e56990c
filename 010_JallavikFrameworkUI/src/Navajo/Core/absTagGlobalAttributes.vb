' Builds an HTML element that carries the class, id and style global attributes on top of absTag,
' and wires it into a tree of tags as it is constructed. Every overload leads to the five-argument
' constructor. That constructor checks that the parent accepts children, wraps the attribute array
' in a collection and records the global attributes. It then joins the parent's Tags collection
' and, when the tag has a source buffer and a name, streams its start tag at once. Two shared
' helpers, AttributeMixer and StyleMixer, let callers assemble attribute arrays and style strings
' before construction.
#Region " Option Statements "

Option Explicit On
Option Strict On
Option Infer Off

#End Region

#Region " Imports "

Imports System

Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Core.Enums

#End Region

Namespace Navajo.Core
    ''' <summary>
    ''' Represent a HTML 5 tag with global attributes 
    ''' </summary>
    ''' <remarks>
    ''' This class answer to W3C (https://www.w3.org/TR/html5/syntax.html)
    ''' </remarks>
    Partial Public MustInherit Class absTagGlobalAttributes
        Inherits absTag
        Implements INavajoGlobalAttributes

#Region " Constructors "

        ''' <summary>
        ''' Each short overload fills the omitted class, id and style with String.Empty and the
        ''' attributes with Nothing, then defers to the five-argument constructor.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String)
            Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String, sIDNEW As String)
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          cAttributesNEW As clNavajoTagAttribute())
            Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String,
                          cAttributesNEW As clNavajoTagAttribute())
            Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String, sIDNEW As String,
                          cAttributesNEW As clNavajoTagAttribute())
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag,
                          sClassNEW As String, sIDNEW As String, sStyleNEW As String,
                          cAttributesNEW As clNavajoTagAttribute())
            ' The base is made without the parent: this constructor checks, adds and streams the tag
            ' itself once its class, id and style are set (else the start tag is written twice).
            MyBase.New()
            ' A parent whose Closing flags lack the Start bit refuses children, while a Nothing
            ' parent is allowed and leaves the tag detached. The check runs before any state is
            ' set, so a refused tag is never added to the parent.
            If (Not cParentTagNEW Is Nothing) AndAlso ((cParentTagNEW.Closing And enClosingTag.Start) <> enClosingTag.Start) Then
                Throw New ArgumentException("The parent tag does not allow nested items")

            End If

            Me.RenderMode = enTagRenderMode.UnSet

            'Set attributes
            If (cAttributesNEW Is Nothing) OrElse (cAttributesNEW.Length <= 0) Then
                ' A missing or zero-length array leaves Attributes as Nothing rather than an empty
                ' collection, so code that reads Attributes must allow for Nothing.
                Me.Attributes = Nothing

            Else
                ' The collection copies the array into its own list, so later changes to the
                ' caller's array do not reach the tag.
                Me.Attributes = New clNavajoTagAttributeCollection(cAttributesNEW)

            End If

            'Set events
            If (Me.Attributes IsNot Nothing) Then
                ' Handlers are attached only to a real collection; any later add or remove through
                ' it calls Attributes_eAdded_eRemoved on this tag.
                AddHandler Me.Attributes.eAttributeAdded, AddressOf Me.Attributes_eAdded_eRemoved
                AddHandler Me.Attributes.eAttributeRemoved, AddressOf Me.Attributes_eAdded_eRemoved

            End If

            'Set global attributes
            Me.sClass = sClassNEW
            Me.sID = sIDNEW
            Me.sStyle = sStyleNEW

            'Set the output
            Me.HTML = String.Empty

            'Set parents and childs
            Me.ParentTag = cParentTagNEW
            ' Adding to the parent's Tags raises its eTagAdded. Because ParentTag already points
            ' at that parent, a clNavajoTagContainer parent takes its same-parent branch and only
            ' clears its cached HTML instead of streaming this tag again.
            If (Not Me.ParentTag Is Nothing) Then
                Me.ParentTag.Tags.Add(Me)

            End If
            ' Only a Closing value without the End bit gets a child collection; for any other tag
            ' Tags stays Nothing.
            If (Me.Closing And enClosingTag.End) <> enClosingTag.End Then
                Me.Tags = New clNavajoTagCollection()
                AddHandler Me.Tags.eTagAdded, AddressOf Me.Tags_eTagAdded
                AddHandler Me.Tags.eTagRemoved, AddressOf Me.Tags_eTagRemoved
                AddHandler Me.Tags.eTextAppended, AddressOf Me.Tags_eTextAppended

            End If

            'Set base tag
            If (Not Me.Source Is Nothing) AndAlso (Not String.IsNullOrEmpty(Me.Name)) Then
                ' Streaming needs both a source buffer and a non-empty Name; otherwise nothing is
                ' written to a buffer here.
                Me.proAppendTagStart(Me.Source)

            End If

        End Sub

#End Region

#Region " Attributes "

        ''' <summary>
        ''' Returns a new array holding the base items in order, Nothing entries included, followed
        ''' by the non-Nothing extras. For example, base [a] with extras (Nothing, b) gives [a, b].
        ''' A Nothing base with no extras gives an empty array, which the constructor treats as no
        ''' attributes.
        ''' </summary>
        Public Shared Function AttributeMixer(cAttributesNEW As clNavajoTagAttribute(), ParamArray cAdditionalAttibutes As clNavajoTagAttribute()) As clNavajoTagAttribute()
            Dim lisAttributes As List(Of clNavajoTagAttribute)

            'Be sure we have a collection to work with 
            If (cAttributesNEW Is Nothing) Then
                lisAttributes = New List(Of clNavajoTagAttribute)

            Else
                ' Copying into a fresh list leaves the caller's array unchanged.
                lisAttributes = New List(Of clNavajoTagAttribute)(cAttributesNEW)

            End If

            'Loop the additional item list and add the non empty ones
            If (cAdditionalAttibutes IsNot Nothing) AndAlso (cAdditionalAttibutes.Length > 0) Then

                For Each cItem As clNavajoTagAttribute In cAdditionalAttibutes
                    If (cItem IsNot Nothing) Then
                        lisAttributes.Add(cItem)

                    End If

                Next

            End If

            Return lisAttributes.ToArray

        End Function

#End Region

#Region " GlobalAttributes "

        ''' <summary>
        ''' Puts sStyleInsert in front of sStyleNEW with a semicolon between them, ensures a
        ''' trailing semicolon and can append !important. Both strings must be non-Nothing, since
        ''' Trim is called on each. Example: base "color:red", insert "margin:0" and important True
        ''' give "margin:0; color:red", then "margin:0; color:red;", then "margin:0; color:red;
        ''' !important".
        ''' </summary>
        Public Shared Function StyleMixer(sStyleNEW As String, sStyleInsert As String, boIsImportant As Boolean) As String
            Dim sReturn As String

            'Sanitize the style value
            sReturn = sStyleNEW.Trim

            'Be sure that both style have always a semicolon
            If (Not String.IsNullOrEmpty(sStyleInsert.Trim)) Then
                If String.IsNullOrEmpty(sReturn) Then
                    ' When the base is empty, the insert is used as given, untrimmed.
                    sReturn = sStyleInsert

                Else
                    If Not sStyleInsert.EndsWith(";"c) Then
                        sReturn = $"{sStyleInsert}; {sReturn}"

                    Else
                        sReturn = $"{sStyleInsert} {sReturn}"

                    End If

                End If

            End If

            'Be sure we always have the semicolon at the end of the style
            If (Not String.IsNullOrEmpty(sReturn)) AndAlso Not sReturn.EndsWith(";"c) Then
                sReturn = $"{sReturn};"

            End If

            'Add !important if required
            If (Not String.IsNullOrEmpty(sReturn)) Then
                ' An empty result stays empty and never gets !important.
                If boIsImportant AndAlso (Not sReturn.EndsWith("!important")) Then
                    sReturn = $"{sReturn} !important"

                End If

            End If

            Return sReturn

        End Function


#End Region

#Region " Properties "

        ''' <summary>
        ''' Gets/Sets the class global attribute
        ''' </summary>
        Public Property [class] As String Implements INavajoGlobalAttributes.[class]
            Get
                Return Me.sClass

            End Get
            Set(value As String)
                ' Setting a global attribute only stores the value; no event is raised and nothing
                ' already written to a buffer is rewritten.
                Me.sClass = value

            End Set
        End Property
        Private sClass As String

        ''' <summary>
        ''' Gets/Sets the id global attribute
        ''' </summary>
        Public Property id As String Implements INavajoGlobalAttributes.id
            Get
                Return Me.sID

            End Get
            Set(value As String)
                Me.sID = value

            End Set
        End Property
        Private sID As String

        ''' <summary>
        ''' Gets/Sets the style global attribute
        ''' </summary>
        Public Property style As String Implements INavajoGlobalAttributes.style
            Get
                Return Me.sStyle

            End Get
            Set(value As String)
                Me.sStyle = value

            End Set
        End Property
        Private sStyle As String

#End Region

    End Class
End Namespace
