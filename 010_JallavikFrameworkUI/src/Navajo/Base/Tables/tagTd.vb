Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces


Namespace Navajo.Base.Tables

    Partial Public Class tagTd
        Inherits absTagGlobalAttributes

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Properties
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Name
        Public Overrides ReadOnly Property Name As String
            Get
                ' Fixed as "td"; unlike absTable subclasses, this name does not come from
                ' enTElement.
                Return "td"
            End Get
        End Property

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   and column span amount as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr)
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr)
            ' The spans come before the parent, and the parent must be a tagTr, so a cell can only
            ' be created under a row. Class, id and style are empty, attributes Nothing. colspan
            ' is passed on unchanged to the six-argument form.
            Me.New(colspan, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span amount as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String)
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String)
            ' Class given; id and style are empty, attributes Nothing.
            Me.New(colspan, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span amount as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String)
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String)
            ' Class and id given; style is empty, attributes Nothing.
            Me.New(colspan, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span amount as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            ' Class, id and style given; attributes Nothing.
            Me.New(colspan, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   a column span amount and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, cAttributesNEW As clNavajoTagAttribute())
            ' Attributes given; class, id and style are empty.
            Me.New(colspan, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a column span amount and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class and attributes given; id and style are empty.
            Me.New(colspan, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and a column span amount and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class, id and attributes given; style is empty.
            Me.New(colspan, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow only a parent
        '   and column span and row span amounts as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr)
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr)
            ' Row-span forms take rowspan second, after colspan, and end at the seven-argument
            ' form. Both spans are passed on unchanged. Class, id and style are empty, attributes
            ' Nothing.
            Me.New(colspan, rowspan, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span and row span amounts as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String)
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String)
            ' Class given; id and style are empty, attributes Nothing.
            Me.New(colspan, rowspan, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span and row span amounts as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String)
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String)
            ' Class and id given; style is empty, attributes Nothing.
            Me.New(colspan, rowspan, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub


        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent,
        '   class and column span and row span amounts as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            ' Class, id and style given; attributes Nothing.
            Me.New(colspan, rowspan, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent and
        '   a column span and row span amounts and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, cAttributesNEW As clNavajoTagAttribute())
            ' Attributes given; class, id and style are empty.
            Me.New(colspan, rowspan, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class
        '   and a column span and row span amounts and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class and attributes given; id and style are empty.
            Me.New(colspan, rowspan, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Constructor interface for classes that allow a parent, class,
        '   id and a column span and row span amounts and an array of attributes as arguments
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '   Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
        Public Sub New(colspan As Int32, rowspan As Int32, ByRef cParentTagNEW As tagTr, sClassNEW As String, sIDNEW As String, cAttributesNEW As clNavajoTagAttribute())
            ' Class, id and attributes given; style is empty.
            Me.New(colspan, rowspan, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

    End Class

End Namespace
