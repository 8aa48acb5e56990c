Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Navajo.Base

    ''' <summary>
    ''' The Anchor element (a)
    ''' </summary>
    Public Class tagA
        Inherits absTagGlobalAttributes

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Attributes
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   PRIVATE:    attrSelf As clNavajoTagAttribute
        Private Shared attrSelf As clNavajoTagAttribute

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   PUBLIC:     Shared ReadOnly Property Self As clNavajoTagAttribute
        Public Shared ReadOnly Property Self() As clNavajoTagAttribute
            Get
                ' Created on the first read and kept in a Shared field, so every later read
                ' returns that same instance to all anchors.
                If IsNothing(attrSelf) Then attrSelf = New clNavajoTagAttribute("href", "#")
                Return attrSelf
            End Get
        End Property
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overrides ReadOnly Property Name() As String
            Get
                ' Fixed as "a" and not taken from enTElement.
                Return "a"
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   as argument
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(ByRef cParentTagNEW As INavajoTag)
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            ' Without a Uri, no href is added. Pass tagA.Self in the attribute array to get
            ' href="#". Class, id and style are empty.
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
            ' Attributes only; any href must be among them.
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
            ' All overloads without a Uri end here and hand their attributes to the base as given.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   and a Uri as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag)
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag)
            ' In the Uri forms, href must not be Nothing, because the last constructor calls its
            ' ToString. Class, id and style are empty.
            Me.New(href, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a Uri as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
            ' Class given; id and style are empty, attributes Nothing.
            Me.New(href, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a Uri as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
            ' Class and id given; style is empty, attributes Nothing.
            Me.New(href, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a Uri as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            ' Class, id and style given; attributes Nothing.
            Me.New(href, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   a Uri and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, cAttributesNEW As clNavajoTagAttribute())
            ' Uri and attributes given; class, id and style are empty.
            Me.New(href, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a Uri and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class and attributes given; id and style are empty.
            Me.New(href, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and a Uri and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class, id and attributes given; style is empty.
            Me.New(href, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id, style and a Uri and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(href As System.Uri, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' The href value is Uri.ToString, the unescaped canonical form, not OriginalString. It
            ' is combined with cAttributesNEW through AttributeMixer before the base constructor
            ' receives them.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("href", href.ToString())}))
        End Sub

    End Class

End Namespace
