Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Navajo.Base.Tables

    ''' <summary>
    ''' This class represents the foundation for all Table element classes.
    ''' It derives the tag name from the table element it represents.
    ''' </summary>
    Public MustInherit Class absTable
        Inherits absTagGlobalAttributes

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Private sName As String
        '   Element
        Private byElement As enTElement

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overrides ReadOnly Property Name As String
            Get
                ' Nothing while the base constructor runs, because this class's constructor body
                ' sets sName only after MyBase.New returns.
                Return sName
            End Get
        End Property
        '   Element
        Public Property Element As enTElement
            Get
                Return byElement
            End Get
            Protected Set(value As enTElement)
                ' Derived classes may switch the element; sName is set again on the next line so
                ' Name and Element never disagree.
                byElement = value
                ' The name is the enum member's name in lower case, so enTElement.Table gives
                ' "table". A value with no defined member gives its number as text.
                sName = byElement.ToString().ToLowerInvariant()
            End Set
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   as argument
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag)
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag)
            ' The shorter overloads pass empty class, id and style and Nothing for attributes, and
            ' all of them end at the six-argument constructor. cParentTagNEW is passed ByRef along
            ' the whole chain.
            Me.New(byElementNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and a
        '   class
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
            ' Class given; id and style are empty and there are no extra attributes.
            Me.New(byElementNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and id
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
            ' Class and id given; style is empty and there are no extra attributes.
            Me.New(byElementNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and style
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            ' Class, id and style given; attributes are Nothing.
            Me.New(byElementNEW, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
            ' Attributes only; class, id and style are empty.
            Me.New(byElementNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class and attributes given; id and style are empty.
            Me.New(byElementNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class, id and attributes given; style is empty.
            Me.New(byElementNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id, style and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Protected Sub New(byElementNEW As enTElement, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' This runs before byElement and sName are assigned, so Name reads Nothing for its
            ' whole duration.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
            '   Assign variables
            byElement = byElementNEW
            ' Same derivation as the Element setter. It must come before the tag start is written,
            ' because that step runs only when Source is set and Name is not empty.
            sName = byElement.ToString().ToLowerInvariant()
            '   Append the start of the tag
            If Not Source Is Nothing AndAlso Not String.IsNullOrEmpty(Name) Then proAppendTagStart(Source)
        End Sub

    End Class

End Namespace
