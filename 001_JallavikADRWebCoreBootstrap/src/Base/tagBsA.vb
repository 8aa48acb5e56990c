' Builds an anchor tag styled as a Bootstrap-like button by inheriting from tagA and computing its
' class attribute up front. Every constructor first produces the class string through the shared
' GetClassName overloads. It then hands that string to a tagA constructor along with the parent
' tag, id, style and extra attributes. Constructors that take a Uri use the tagA constructor that
' also takes an href, while the rest use the one without it. The shorter GetClassName overloads
' fill each missing argument with a zero size, False or String.Empty, so every path ends in the
' four-argument overload, which alone holds the composition rules.
Imports System.Text
Imports Jallavik.ADR.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Base
    ''' <summary>
    ''' Declares no fields or overrides of its own; apart from the class-name helper and the
    ''' constructors, the behaviour of an instance is whatever tagA provides.
    ''' </summary>
    Public Class tagBsA : Inherits tagA

#Region " Static "

        ''' <summary>
        ''' Option-only form: CType(0, enBsButtonSizes) stands for "no size" because the full
        ''' overload skips any size whose byte value is 0, and False plus String.Empty leave out
        ''' "active" and caller classes.
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions) As String
            Return GetClassName(byOptions, CType(0, enBsButtonSizes), False, String.Empty)
        End Function

        ''' <summary>
        ''' Same as the option-only form plus caller classes; callers in this class reach it by
        ''' naming the argument sClass.
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions, ByVal sClass As String) As String
            Return GetClassName(byOptions, CType(0, enBsButtonSizes), False, sClass)
        End Function

        ''' <summary>
        ''' Adds the size class with active off and no caller classes; passing a size of 0 makes
        ''' this identical to the option-only form.
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes) As String
            Return GetClassName(byOptions, bySize, False, String.Empty)
        End Function

        ''' <summary>
        ''' Option, size and caller classes with active forced to False; the String type of the
        ''' third parameter is what separates it from the Boolean overload below.
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal sClass As String) As String
            Return GetClassName(byOptions, bySize, False, sClass)
        End Function

        ''' <summary>
        ''' The only short overload that can switch on "active"; caller classes default to
        ''' String.Empty, which the full overload skips.
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean) As String
            Return GetClassName(byOptions, bySize, boActive, String.Empty)
        End Function

        ''' <summary>
        ''' Builds the class attribute in a fixed order: "btn", then the option class, then the size
        ''' class, then "active" when boActive is set, then any caller classes. For example, enBsButtonSizes.sm_small with sClass
        ''' "pull-right" and an option value of 0 gives "btn btn-sm pull-right".
        ''' </summary>
        Public Shared Function GetClassName(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByVal sClass As String) As String

            ' Seeding the builder with "btn" means the result is never empty: with option 0, size
            ' 0, False and an empty sClass the method returns exactly "btn". Each later part is
            ' appended with its own leading space, so no separator handling is needed at the end.
            Dim sbClass As New StringBuilder("btn")

            ' A byte value of 0 means "no option class". CByte raises an OverflowException if the
            ' enum value lies outside 0 to 255, so a wider or negative value in enBsButtonOptions
            ' would fail here rather than be skipped.
            If CByte(byOptions) > 0 Then
                sbClass.Append(" ")
                ' The class text comes from the enum member's name, with every underscore turned
                ' into a hyphen, so a member named a_b_c would add "a-b-c". Renaming an enum
                ' member therefore changes the emitted class. A value that matches no named member
                ' prints as its number under Enum.ToString.
                sbClass.Append(byOptions.ToString.Replace("_"c, "-"c))
            End If

            ' Size 0 is the "no size" value the shorter overloads pass; like the option, it is
            ' compared as a byte, so CByte overflow rules apply here too.
            If CByte(bySize) > 0 Then

                ' Only three sizes are mapped to classes. There is no Case Else, so any other
                ' nonzero size value passes through silently and adds nothing.
                Select Case bySize
                    Case enBsButtonSizes.xs_extrasmall
                        sbClass.Append(" btn-xs")
                    Case enBsButtonSizes.sm_small
                        sbClass.Append(" btn-sm")
                    Case enBsButtonSizes.lg_large
                        sbClass.Append(" btn-lg")
                End Select

            End If

            ' "active" always lands after the option and size classes and before anything the
            ' caller supplies, so caller classes end the string.
            If boActive Then
                sbClass.Append(" active")
            End If

            ' IsNullOrEmpty skips both Nothing and "", but a whitespace-only sClass is still
            ' appended after a space; with option 0 and size 0, sClass " " yields "btn" followed
            ' by two spaces.
            If String.IsNullOrEmpty(sClass) = False Then
                sbClass.Append(" ")
                sbClass.Append(sClass)
            End If

            ' Nothing is trimmed or de-duplicated: a caller class of "btn" gives "btn btn", and an
            ' option name already supplied in sClass appears twice.
            Return sbClass.ToString

        End Function

#End Region

#Region " Constructors "

        ''' <summary>
        ''' First group of constructors, without href, size or active: the class comes from the
        ''' option alone. The parent is passed ByRef straight through to tagA. Id and style default
        ''' to String.Empty and attributes to Nothing whenever an overload does not take them.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, GetClassName(byOptions), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' The named argument sClass:= binds this call to the (options, String) overload of
            ' GetClassName instead of relying on positional matching.
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' The attribute array is passed to tagA unchanged; the class string is computed separately
        ''' here and given to tagA as its own argument.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Widest constructor of the first group; each shorter one above it is this call with some
        ''' arguments replaced by String.Empty or Nothing.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


        ''' <summary>
        ''' Second group, no href: adds a size. A size of 0 gives the same class string as the
        ''' matching constructor in the first group.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' sClass:= selects the (options, size, String) overload; a positional string here
            ' would also match that overload, but the name keeps it clear of the Boolean one.
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Widest constructor of the size group; active is always off for every constructor in this
        ''' group.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


        ''' <summary>
        ''' Third group, no href: the only constructors without an href that can add "active",
        ''' placed before any caller classes.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' sClassNEW goes positionally into the four-argument overload, so no named argument is
            ' needed once boActive is present.
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        ''' <summary>
        ''' Widest constructor without an href; it supplies every input that GetClassName and tagA
        ''' accept.
        ''' </summary>
        Public Sub New(ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


        ''' <summary>
        ''' Href groups mirror the three groups above one for one, with the Uri passed first to the
        ''' tagA constructor that accepts it. Apart from the href, each computes the same class
        ''' string as its counterpart.
        ''' </summary>
        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' Named sClass:= again selects the (options, String) overload, as in the constructor
            ' without an href.
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, sClass:=sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


        ''' <summary>
        ''' Href plus size: a size value of 0 or one outside the three mapped sizes adds no size
        ''' class.
        ''' </summary>
        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' Same named-argument binding to the (options, size, String) overload as in the group
            ' without an href.
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, sClass:=sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub


        ''' <summary>
        ''' Href plus size plus active: GetClassName gets boActive directly, and for this
        ''' three-argument call the caller classes default to String.Empty.
        ''' </summary>
        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            ' From here on the caller classes are passed positionally, since boActive already
            ' fixes the four-argument overload.
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), String.Empty, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, String.Empty, Nothing)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, Nothing)
        End Sub

        ''' <summary>
        ''' Attributes with active but no caller classes: the class string is "btn" plus the option,
        ''' size and "active" parts only.
        ''' </summary>
        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), String.Empty, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, String.Empty, cAttributesNEW)
        End Sub

        Public Sub New(ByVal href As Uri, ByVal byOptions As enBsButtonOptions, ByVal bySize As enBsButtonSizes, ByVal boActive As Boolean, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' Widest constructor overall: every input reaches either GetClassName or tagA, and the
            ' class string is fully built before the base constructor runs.
            MyBase.New(href, cParentTagNEW, GetClassName(byOptions, bySize, boActive, sClassNEW), sIDNEW, sStyleNEW, cAttributesNEW)
        End Sub

#End Region

    End Class
End Namespace
