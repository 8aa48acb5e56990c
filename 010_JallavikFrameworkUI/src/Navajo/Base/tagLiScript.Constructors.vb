' Constructors of the list item and script tags, for the pages' menus and the script lists of their
' head and body.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Navajo.Base

    Partial Public Class tagLi

        ''' <summary>
        ''' A list item not yet placed under a list.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        ''' <summary>
        ''' Called with only a class, the ParamArray hands the base an empty attribute array, while
        ''' the overloads that take a parent pass Nothing when they are given no attributes.
        ''' </summary>
        Public Sub New(ByVal sClassNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(Nothing, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Each overload below hands its parent to the base unchanged and fills what it leaves out
        ''' with String.Empty for class, id or style and Nothing for the attributes.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' The full form: every other tagLi overload here is this call with some of its values left
        ''' empty.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' The attributes are a plain array here, not a ParamArray, so a caller with none must
        ''' still pass Nothing or an empty array.
        ''' </summary>
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub

    End Class

    Partial Public Class tagScript

        ''' <summary>
        ''' The cast gives Nothing the type of an attribute array, so the call binds to the base
        ''' constructor that takes a parent and attributes. Taking tagHead or tagBody rather than
        ''' any tag limits, at compile time, where a script can be put.
        ''' </summary>
        Public Sub New(ByRef cParentTagHeadNEW As tagHead)
            MyBase.New(cParentTagHeadNEW, CType(Nothing, clNavajoTagAttribute()))
        End Sub

        ''' <summary>
        ''' Same as the head form, for a script among the body's children.
        ''' </summary>
        Public Sub New(ByRef cParentTagBodyNEW As tagBody)
            MyBase.New(cParentTagBodyNEW, CType(Nothing, clNavajoTagAttribute()))
        End Sub

        Public Sub New(ByRef cParentTagHeadNEW As tagHead, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagHeadNEW, cAttributesNEW)
        End Sub

        Public Sub New(ByRef cParentTagBodyNEW As tagBody, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagBodyNEW, cAttributesNEW)
        End Sub

    End Class

End Namespace
