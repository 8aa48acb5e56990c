' Models an HTML img element as a tag node named img with the Empty closing kind. Every
' constructor funnels into the last one, filling any omitted class, id or style with String.Empty
' and any omitted extra attributes with Nothing. That last constructor builds the src and alt
' attributes itself. It merges them with the caller's attributes through AttributeMixer, then
' hands everything, with the parent tag, to the base class.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base


    ''' <summary>
    ''' Represents an Image element.
    ''' </summary>
    Public Class tagImg
        Inherits absTagGlobalAttributes

        Public Overrides ReadOnly Property Name As String
            Get
                Return "img"
            End Get
        End Property

        Public Overrides ReadOnly Property Closing As enClosingTag
            Get
                Return enClosingTag.Empty
            End Get
        End Property

        ''' <summary>
        ''' Overloads differ only in which of class, id, style and extra attributes they take. None
        ''' takes style without id, so a style-only image passes String.Empty for class and id.
        ''' </summary>
        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag)
            Me.New(src, alt, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
            Me.New(src, alt, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
            Me.New(src, alt, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
            Me.New(src, alt, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
            Me.New(src, alt, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            Me.New(src, alt, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            Me.New(src, alt, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(src As String, alt As String, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
            ' A src ending in .webp is swapped for .png: img/logo.webp becomes img/logo.png, while
            ' img/logo.png is kept as is. Replace changes every .webp in the string, not only the
            ' ending. An empty or Nothing alt puts Nothing in the list in place of an alt
            ' attribute.
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, absTagGlobalAttributes.AttributeMixer(cAttributesNEW, {
                                                                           New clNavajoTagAttribute("src", If(src.EndsWith(".webp"), src.Replace(".webp", ".png"), src)),
                                                                           (If(String.IsNullOrEmpty(alt), Nothing, New clNavajoTagAttribute("alt", alt)))
                                                                           }))
        End Sub

    End Class

End Namespace
