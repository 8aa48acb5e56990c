Option Explicit On
Option Strict On

Imports System.Text

Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Base
''' <summary>
''' tagBsImg
''' </summary>
Public Class tagBsImg
    Inherits tagImg

#Region " Shared Methods "

    ''' <summary>Returns the ClassName of the specified enBsImgShapes</summary>
    ''' <param name="byShape">enBsImgShapes</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byShape As enBsImgShapes) As String
        ' Passes an empty extra class, so the result is only the shape class, or an empty string
        ' when the shape is 0 or less.
        Return GetClassName(byShape, String.Empty)
    End Function
    ''' <summary>Returns the ClassName of the specified enBsImgShapes</summary>
    ''' <param name="byShape">enBsImgShapes</param>
    ''' <param name="sClass">String</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byShape As enBsImgShapes, ByVal sClass As String) As String
        ' This is only the builder's starting capacity. Longer class lists still grow past it.
        Const _DEFAULT_SIZE As Int32 = 50
        Dim _sb As New StringBuilder(_DEFAULT_SIZE)

        ' A shape of 0 or below adds no shape class. Member names use underscores where the CSS
        ' class needs hyphens, so a member named a_b is written as "a-b".
        If byShape > 0 Then _sb.Append(byShape.ToString.Replace("_"c, "-"c))
        ' Null and empty both count as no extra class. Whitespace-only text is appended as given.
        If Not String.IsNullOrEmpty(sClass) Then
            ' The separator is added even when no shape class was written, so shape 0 with extra
            ' class "x" yields " x".
            _sb.Append(" ")
            _sb.Append(sClass)
        End If

        Return _sb.ToString
    End Function

#End Region

#Region " Constructors "

    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag)
        ' Every overload below fills the omitted class, id and style with empty strings and the
        ' attributes with Nothing. They all end in the full constructor, which is the only one
        ' that calls the base.
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               sClassNEW, _
               String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byShapeNEW, src, alt, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsImg</summary>
    ''' <param name="byShapeNEW">enBsImgShapes</param>
    ''' <param name="src">String</param>
    ''' <param name="alt">String</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byShapeNEW As enBsImgShapes, _
                   ByVal src As String, _
                   ByVal alt As String, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        ' The shape class is computed here and placed ahead of the caller's class, so tagImg
        ' receives one combined class string. For example, shape a_b with extra class "x" gives
        ' "a-b x".
        MyBase.New(src, alt, cParentTagNEW, _
                   GetClassName(byShapeNEW, sClassNEW), _
                   sIDNEW, sStyleNEW, _
                   cAttributesNEW)
    End Sub

#End Region

End Class
End Namespace
