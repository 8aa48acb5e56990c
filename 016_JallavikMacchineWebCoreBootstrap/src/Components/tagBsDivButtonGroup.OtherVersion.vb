Option Explicit On
Option Strict On

Imports System.Text

Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Components
''' <summary>
''' tagBsDivButtonGroup
''' </summary>
Public Class tagBsDivButtonGroup
    Inherits tagDiv

#Region " Shared Methods "

    ''' <summary>Returns the ClassName of the specified enBsDivButtonGroupClass</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byClass As enBsDivButtonGroupClass) As String
        ' Size 0 means no size class and an empty extra class adds nothing, so only the group
        ' class is returned.
        Return GetClassName(byClass, CType(0, enBsButtonSizes), String.Empty)
    End Function
    ''' <summary>Returns the ClassName of the specified enBsDivButtonGroupClass</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="sClass">String</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byClass As enBsDivButtonGroupClass, ByVal sClass As String) As String
        Return GetClassName(byClass, CType(0, enBsButtonSizes), sClass)
    End Function
    ''' <summary>Returns the ClassName of the specified enBsDivButtonGroupClass</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byClass As enBsDivButtonGroupClass, ByVal bySize As enBsButtonSizes) As String
        Return GetClassName(byClass, bySize, String.Empty)
    End Function
    ''' <summary>Returns the ClassName of the specified enBsDivButtonGroupClass</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="sClass">String</param>
    ''' <returns>String</returns>
    Public Shared Function GetClassName(ByVal byClass As enBsDivButtonGroupClass, ByVal bySize As enBsButtonSizes, ByVal sClass As String) As String
        ' The group class is always written first, taken from the member name with underscores
        ' turned into hyphens. Unlike the image shape there is no zero check, so every value
        ' writes some class text.
        Dim _sb As New StringBuilder(byClass.ToString.Replace("_"c, "-"c))

        ' A size of 0 or below skips the size class.
        If bySize > 0 Then
            ' Sizes are mapped by hand instead of taken from the member name, because names such
            ' as lg_large carry a suffix the CSS class does not use; lg_large gives "
            ' btn-group-lg". Any positive value other than these three adds nothing.
            Select Case bySize
                Case enBsButtonSizes.lg_large
                    _sb.Append(" btn-group-lg")
                Case enBsButtonSizes.sm_small
                    _sb.Append(" btn-group-sm")
                Case enBsButtonSizes.xs_extrasmall
                    _sb.Append(" btn-group-xs")
            End Select
        End If

        ' Null and empty count as no extra class. Other text is appended untrimmed after one
        ' space, so group a_b with sm_small and "x" gives "a-b btn-group-sm x".
        If Not String.IsNullOrEmpty(sClass) Then
            _sb.Append(" ")
            _sb.Append(sClass)
        End If

        Return _sb.ToString
    End Function

#End Region

#Region " Constructors "

    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag)
        ' Overloads without a size pass 0, which GetClassName treats as no size class. Each one
        ' fills missing class, id and style with empty strings and attributes with Nothing.
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        ' This overload ends the size-less chain by forwarding to the sized constructor with size
        ' 0, so both chains meet in one constructor.
        Me.New(byClass, CType(0, enBsButtonSizes), cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag)
        ' The sized overloads keep the given size and apply the same empty-string and Nothing
        ' defaults as the size-less ones.
        Me.New(byClass, bySize, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String)
        Me.New(byClass, bySize, cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String)
        Me.New(byClass, bySize, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String)
        Me.New(byClass, bySize, cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, bySize, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, bySize, cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byClass, bySize, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivButtonGroup</summary>
    ''' <param name="byClass">enBsDivButtonGroupClass</param>
    ''' <param name="bySize">enBsButtonSizes</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byClass As enBsDivButtonGroupClass, _
                   ByVal bySize As enBsButtonSizes, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        ' This is the only call to the base constructor. Group, size and extra classes are joined
        ' into one class string before tagDiv receives it, and the attributes are passed on with
        ' nothing added.
        MyBase.New(cParentTagNEW, _
                   GetClassName(byClass, bySize, sClassNEW), _
                   sIDNEW, sStyleNEW, _
                   cAttributesNEW)
    End Sub

#End Region

End Class
End Namespace
