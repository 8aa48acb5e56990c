' Models a blockquote element in the Navajo tag tree. The Name property supplies the fixed element
' name. Every constructor overload forwards to the absTagGlobalAttributes base constructor, which
' takes parent, class, id, style and attributes in that order. Any value a shorter overload omits
' is passed as String.Empty, or as Nothing for the attribute array.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    ''' <summary>
    ''' Holds no state of its own, so class, id, style and attribute handling all come from
    ''' absTagGlobalAttributes.
    ''' </summary>
    Public Class tagBlockquote
        Inherits absTagGlobalAttributes

#Region " Properties "

        Public Overrides ReadOnly Property Name As String
            Get
                ' The same literal is returned for every instance, whatever arguments built it.
                Return "blockquote"
            End Get
        End Property

#End Region ' Properties

#Region " Constructors "

        ''' <summary>
        ''' Bare element under the given parent, with empty class, id and style and no extra
        ''' attributes.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)

            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        ''' <summary>
        ''' Sets only the class; id and style stay empty.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        ''' <summary>
        ''' Attribute-only overload: the array is handed on unchanged while class, id and style are
        ''' empty.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Full overload: all five arguments reach the base constructor exactly as given. Each
        ''' shorter overload is equivalent to this call with empty strings and Nothing in the
        ''' missing places.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, _
                       ByVal sClassNEW As String, _
                       ByVal sIDNEW As String, _
                       ByVal sStyleNEW As String, _
                       ByVal cAttributesNEW() As clNavajoTagAttribute)

            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub

#End Region ' Constructors

    End Class ' tagBlockquote

End Namespace
