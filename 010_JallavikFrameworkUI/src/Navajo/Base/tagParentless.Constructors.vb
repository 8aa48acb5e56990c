' Constructors of the anchor, div, span, paragraph, list and heading tags for 021's pages and bars: a
' tag made without a parent, with its class (and attributes), placed later through the Tags of another
' tag.
Imports Jallavik.Framework.UI.Navajo.Core

Namespace Navajo.Base

    Partial Public Class tagA
        ''' <summary>
        ''' With no parent, the link goes to the base unplaced, with an empty id and style. Given
        ''' only a class, the ParamArray hands the base an empty attribute array.
        ''' </summary>
        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Chains to the tagA constructor that takes the address first, passing after it the same
        ''' values the base calls get: no parent, the class, an empty id and style, and no
        ''' attributes.
        ''' </summary>
        Public Sub New(ByVal href As System.Uri, ByVal sClassNEW As String)
            Me.New(href, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        ''' <summary>A link without a parent, with its attributes (002's sidebar footer: tooltips).</summary>
        Public Sub New(ByVal href As System.Uri, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' The class is left empty here, and the attributes, which may be Nothing, go through
            ' unchanged.
            Me.New(href, Nothing, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub
    End Class

    Partial Public Class tagDiv
        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' New tagDiv(class, id) with two strings picks the two-string overload below, since a
        ''' string cannot fill the attribute ParamArray. This three-string form also sets an inline
        ''' style.
        ''' </summary>
        Public Sub New(ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(Nothing, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>A div without a parent, with its class and id (002's tiles: the count that their task refreshes).</summary>
        Public Sub New(ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(Nothing, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub
    End Class

    Partial Public Class tagSpan
        ''' <summary>
        ''' An empty span: every value the base takes is left empty or Nothing.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub
    End Class

    Partial Public Class tagP
        ''' <summary>
        ''' Like the span's: a paragraph with nothing set, to be filled and placed later.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub
    End Class

    Partial Public Class tagUl
        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub
    End Class

    Partial Public Class tagH
        ''' <summary>
        ''' The size is passed on unchecked, and no range is enforced here.
        ''' </summary>
        Public Sub New(ByVal bySize As Byte)
            Me.New(bySize, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
    End Class

End Namespace

Namespace Navajo.Base

    Partial Public Class tagH
        Public Sub New(ByVal bySize As Byte, ByVal sClassNEW As String)
            Me.New(bySize, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub
    End Class

    Partial Public Class tagF
        ''' <summary>
        ''' The style goes on unchanged to the fuller tagF constructor, with no parent and no class.
        ''' </summary>
        Public Sub New(ByVal iStyle As Core.Enums.enFStyle)
            Me.New(iStyle, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal iStyle As Core.Enums.enFStyle, ByVal sClassNEW As String)
            Me.New(iStyle, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub
    End Class

    Partial Public Class tagImg
        ''' <summary>
        ''' src and alt go on as given, with no parent. The overload below differs only in taking a
        ''' class.
        ''' </summary>
        Public Sub New(ByVal src As String, ByVal alt As String)
            Me.New(src, alt, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal src As String, ByVal alt As String, ByVal sClassNEW As String)
            Me.New(src, alt, Nothing, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub
    End Class

End Namespace
