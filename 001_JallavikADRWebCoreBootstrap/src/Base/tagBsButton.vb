' Turns a Bootstrap button description (option, size, active flag, extra classes) into a CSS class
' string, and builds Navajo button tags that carry it. The five shorter GetClassName overloads
' fill in defaults and delegate to the four-argument version, which does all the string assembly.
' Each constructor overload likewise fills in defaults (no size, not active, empty class, id and
' style, no attributes) and ends in the nine-argument constructor. That constructor computes the
' class string and hands it to the base tagButton constructor, together with the type, parent, id,
' style and attributes. The class keeps no state of its own beyond what the base holds.
Imports Enums = Jallavik.ADR.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports System.Text

Namespace Base
''' <summary>Creates a bootstrap button in a web page. This is a navajo button with added bootstrap properties (mostly for css purposes)</summary>
''' <remarks>http://www.w3schools.com/bootstrap/bootstrap_buttons.asp</remarks>
Public Class tagBsButton
    Inherits Framework.UI.Navajo.Base.tagButton

    ''' <summary>
    ''' Option-only form: Nothing passed for the size converts to the enum's zero value, so no size
    ''' class is added, and the active flag stays off.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions) As String
        Return GetClassName(byOptions, Nothing, False, String.Empty)
    End Function

    ''' <summary>
    ''' Same as the option-only form, but sClass is appended last; an empty or Nothing sClass adds
    ''' nothing.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions, sClass As String) As String
        Return GetClassName(byOptions, Nothing, False, sClass)
    End Function

    ''' <summary>
    ''' Option plus size, with no extra class and the active flag off.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes) As String
        Return GetClassName(byOptions, bySize, False, String.Empty)
    End Function

    ''' <summary>
    ''' Option, size and extra class, with the active flag off.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, sClass As String) As String
        Return GetClassName(byOptions, bySize, False, sClass)
    End Function

    ''' <summary>
    ''' Option, size and active flag, with no extra class appended.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean) As String
        Return GetClassName(byOptions, bySize, boActive, String.Empty)
    End Function

    ''' <summary>
    ''' Builds the space-separated class list in a fixed order: "btn", then the option name, then
    ''' the size class, then "active" when boActive is set, then sClass. Every result starts with "btn", whatever the other inputs are.
    ''' </summary>
    Public Shared Function GetClassName(byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, sClass As String) As String
        Const _STR_button As String = "btn"
        ' The builder is seeded with "btn", and every later piece is written with its own leading
        ' space, so classes stay separated by single spaces.
        Dim oClass As New System.Text.StringBuilder(_STR_button)
        ' A zero option (which is also what Nothing converts to) adds no option class, so the
        ' result can be just "btn".
        If byOptions > 0 Then
            oClass.Append(" ")
            ' The enum member's name is emitted with underscores turned into hyphens, so a member
            ' named a_b yields "a-b". Renaming an enum member therefore changes the rendered CSS
            ' class.
            oClass.Append(byOptions.ToString().Replace("_"c, "-"c))
        End If
        ' A zero size skips the block. A positive size that is not one of the three cases below
        ' also adds nothing, because the Select has no Case Else.
        If bySize > 0 Then
            Select Case bySize
                Case Enums.enBsButtonSizes.xs_extrasmall
                    oClass.Append(" btn-xs")
                Case Enums.enBsButtonSizes.sm_small
                    oClass.Append(" btn-sm")
                Case Enums.enBsButtonSizes.lg_large
                    oClass.Append(" btn-lg")
            End Select
        End If
        If boActive Then
            oClass.Append(" active")
        End If
        ' Only Nothing and the empty string are skipped; a whitespace-only sClass is appended as
        ' is. Example: option a_b, size sm_small, active True and sClass "x" give "btn a-b btn-sm
        ' active x".
        If Not String.IsNullOrEmpty(sClass) Then
            oClass.Append(" ")
            oClass.Append(sClass)
        End If
        Return oClass.ToString()
    End Function

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Overloads without a size argument pass Nothing, which becomes the zero size, so no size
    ''' class is emitted. Every overload without boActive passes False.
    ''' </summary>
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, Nothing, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' Sized overloads use the same defaults as above, but include the size class when bySize is
    ''' one of the three sizes handled in GetClassName.
    ''' </summary>
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' Overloads that take boActive pass it straight through, so "active" is added to the class
    ''' list when it is True.
    ''' </summary>
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' A button not yet placed under a parent tag, with the given attributes.
    ''' </summary>
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)
        ' Called with no attributes, the ParamArray receives an empty array rather than Nothing.
        ' Id, style and extra class are empty, and this button is never active.
        Me.New(bytype, byOptions, bySize, False, Nothing, String.Empty, String.Empty, String.Empty, cAttributesNEW)
    End Sub
    ''' <summary>
    ''' Every other constructor ends here. GetClassName is Shared, which lets it be evaluated inside
    ''' the MyBase.New argument list, where instance members cannot yet be used. The combined string
    ''' replaces sClassNEW as the class given to the base, so caller classes always follow the
    ''' Bootstrap ones.
    ''' </summary>
    Sub New(ByVal bytype As enButtonType, byOptions As Enums.enBsButtonOptions, bySize As Enums.enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, cAttributesNEW() As clNavajoTagAttribute)
        MyBase.New(bytype, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
    End Sub
#End Region

End Class
End Namespace
