Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Navajo.Base

    ''' <summary>
    ''' The Aside element (aside)
    ''' </summary>
    Public Class tagAside
        Inherits absTagGlobalAttributes

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overrides ReadOnly Property Name() As String
            Get
                ' Fixed as "aside" and not taken from enTElement.
                Return "aside"
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   as argument
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag)
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            ' Parent only; class, id and style are empty and no extra attributes are added.
            ' cParentTagNEW goes ByRef unchanged to the base.
            Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   a class
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
            ' Class given; id and style are empty, attributes Nothing.
            Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and id
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
            ' Class and id given; style is empty, attributes Nothing.
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and style
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            ' Class, id and style given; attributes Nothing.
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
            ' Attributes only; class, id and style are empty.
            Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, a
        '   class and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class and attributes given; id and style are empty.
            Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, a
        '   class, an id and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class, id and attributes given; style is empty.
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, a
        '   class, an id, a style and an array of attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Every overload ends here, and all arguments reach the base unchanged; this element
            ' adds no attributes of its own.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

    End Class

End Namespace
