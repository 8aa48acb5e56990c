' Builds Bootstrap-style button tags on top of tagButton by turning a style option, a size, an
' active flag and extra classes into one class attribute. The Shared GetClassName overloads fill
' in missing arguments and end in the four-argument form, which builds the class string. The
' constructors work the same way. Each one supplies defaults and chains, directly or through the
' Uri overload, to the nine-argument constructor. That constructor computes the class string and
' passes it, with id, style, parent and attributes, to the tagButton constructor.
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core


Namespace Base

    ''' <summary>
    ''' Declares no fields or overrides, so the class string is computed once during construction
    ''' and everything after that is left to the inherited tagButton.
    ''' </summary>
    Public Class tagBsButton
        Inherits tagButton


        ''' <summary>
        ''' Each shorter overload forwards NOT_SET for size, False for active and String.Empty for
        ''' the extra class, which the four-argument form treats as absent; GetClassName(x)
        ''' therefore equals GetClassName(x, enBsButtonSizes.NOT_SET, False, "").
        ''' </summary>
        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions) As String
            Return GetClassName(byOptions, enBsButtonSizes.NOT_SET, False, String.Empty)
        End Function

        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions, sClass As String) As String
            Return GetClassName(byOptions, enBsButtonSizes.NOT_SET, False, sClass)
        End Function

        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions, bySize As enBsButtonSizes) As String
            Return GetClassName(byOptions, bySize, False, String.Empty)
        End Function

        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions, bySize As enBsButtonSizes, sClass As String) As String
            Return GetClassName(byOptions, bySize, False, sClass)
        End Function

        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean) As String
            Return GetClassName(byOptions, bySize, boActive, String.Empty)
        End Function


        ''' <summary>
        ''' The result always starts with "btn", followed by the style, then the size, then "active"
        ''' when boActive is set, then sClass,
        ''' each separated by one space. For example, size sm_small with sClass "pull-right" and no
        ''' style gives "btn btn-sm pull-right".
        ''' </summary>
        Public Overloads Shared Function GetClassName(byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, sClass As String) As String
            ' Seeding the builder with "btn" keeps the base class even when every other argument
            ' is empty. Each later part brings its own leading space, so the result never ends
            ' with a space or holds two in a row.
            Dim sb As New System.Text.StringBuilder("btn")

            ' Only an option value above zero adds a style. The text comes from the enum's
            ' ToString, so the member name, with every underscore turned into a hyphen, must
            ' already read as the wanted CSS class. A value with no member of its own yields
            ' whatever ToString prints for it instead.
            If byOptions > 0 Then
                sb.Append(" ")
                sb.Append(byOptions.ToString.Replace("_"c, "-"c))

            End If


            ' Sizes not above NOT_SET are skipped, and inside the Select only the three listed
            ' sizes add a class. Any other size member adds nothing, so a new size needs its own
            ' Case here.
            If bySize > enBsButtonSizes.NOT_SET Then
                Select Case bySize
                    Case enBsButtonSizes.xs_extrasmall
                        sb.Append(" btn-xs")
                    Case enBsButtonSizes.sm_small
                        sb.Append(" btn-sm")
                    Case enBsButtonSizes.lg_large
                        sb.Append(" btn-lg")

                End Select
            End If

            ' The active class always lands after the size and before sClass, whatever order the
            ' caller thinks of them in.
            If boActive Then
                sb.Append(" active")
            End If

            ' Null and empty both mean no extra class. Otherwise sClass is appended verbatim, with
            ' no trimming and no duplicate check, so option 0, NOT_SET and sClass "btn" give "btn
            ' btn".
            If Not String.IsNullOrEmpty(sClass) Then
                sb.Append(" ")
                sb.Append(sClass)
            End If

            Return sb.ToString
        End Function


        ''' <summary>
        ''' The parent is ByRef and every overload passes it on by reference, so if the tagButton
        ''' constructor reassigns it, the caller's own variable changes.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag)

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub

        ''' <summary>
        ''' When no attributes are listed, the ParamArray arrives as an empty array. Overloads
        ''' without an attributes parameter pass Nothing instead, so the base constructor can
        ''' receive either.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>
        ''' Unlike the ParamArray overloads, this one takes a plain array, so callers must build the
        ''' array themselves or pass Nothing.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String,
                       ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String,
                       ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, sClassNEW As String,
                       sIDNEW As String, sStyleNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, enBsButtonSizes.NOT_SET, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub


        ''' <summary>
        ''' The size-bearing forms mirror the ones above and still fix active to False; only
        ''' overloads that take boActive can mark the button active.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, sClassNEW As String)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       sClassNEW As String, sIDNEW As String)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       sClassNEW As String, sIDNEW As String, sStyleNEW As String)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub


        ''' <summary>A button without a parent (added later to a parent's Tags), with its attributes.</summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)

            ' A call with only type, options and size resolves here with an empty attribute array,
            ' and class, id and style stay String.Empty.
            Me.New(bytype, byOptions, bySize, False, Nothing, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       sClassNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       sClassNEW As String, sIDNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        ''' <summary>A button in cParentTagNEW that navigates to uNavigateNEW when clicked.</summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal uNavigateNEW As System.Uri)

            ' Only the onclick attribute is set, and its script comes from
            ' tagButton.OnClickNavigateNavajo. The call resolves to the parent-plus-ParamArray
            ' overload, so class, id and style stay empty and the button is not active.
            Me.New(bytype, byOptions, bySize, cParentTagNEW, New clNavajoTagAttribute("onclick", tagButton.OnClickNavigateNavajo(uNavigateNEW)))

        End Sub

        ''' <summary>
        ''' Being a ParamArray, this form also accepts a ready-made array, which covers the size,
        ''' class, id and style combination that has no separate array overload.
        ''' </summary>
        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag,
                       sClassNEW As String, sIDNEW As String, sStyleNEW As String, ByVal ParamArray cAttributesNEW() As clNavajoTagAttribute)

            Me.New(bytype, byOptions, bySize, False, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag)

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean,
                       ByRef cParentTagNEW As INavajoTag, sClassNEW As String)

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean,
                       ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String)

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean,
                       ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String)

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean,
                       ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean,
                       ByRef cParentTagNEW As INavajoTag, sClassNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)

        End Sub


        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            Me.New(bytype, byOptions, bySize, boActive, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)

        End Sub

        Public Sub New(ByVal bytype As enButtonType, byOptions As enBsButtonOptions, bySize As enBsButtonSizes, boActive As Boolean, ByRef cParentTagNEW As INavajoTag, sClassNEW As String, sIDNEW As String, sStyleNEW As String, ByVal cAttributesNEW As clNavajoTagAttribute())

            ' GetClassName runs as an argument of MyBase.New, before the base constructor. It has
            ' to be Shared because Visual Basic allows no instance members there. For example,
            ' option 0, size lg_large, active True and empty sClass hand "btn btn-lg active" to
            ' the base.
            MyBase.New(bytype, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)

        End Sub

    End Class

End Namespace
