' Builds a div tag whose CSS class string combines a button-group variant, an optional size
' modifier and any extra classes the caller supplies. The four-argument GetClassName overload does
' all the string work; the shorter overloads only fill in defaults and forward to it. Every
' constructor chains down to the seven-parameter one, which builds the class string with
' GetClassName and passes it to the tagDiv base constructor along with parent, id, style and
' attributes. Arguments a constructor does not take default to NOT_SET for size, String.Empty for
' class, id and style, and Nothing for attributes.
#Region " Imports "

Imports System.Text
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

#End Region

Namespace Components

  ''' <summary>
  ''' Adds no state of its own: the generated class string, id, style, attributes and parent are all
  ''' handed to the tagDiv base constructor.
  ''' </summary>
  Public Class tagBsDivButtonGroup
    Inherits tagDiv

#Region " Methods "

    ''' <summary>
    ''' Convenience overload with no size modifier and no extra classes, so the result is just the
    ''' converted variant name.
    ''' </summary>
    Public Shared Function GetClassName( _
    ByVal byClass As enBsDivButtonGroupClass) As String

      Return tagBsDivButtonGroup.GetClassName( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      String.Empty)

    End Function

    ''' <summary>
    ''' Adds caller classes but no size modifier.
    ''' </summary>
    Public Shared Function GetClassName( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal sClass As String) As String

      Return tagBsDivButtonGroup.GetClassName( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      sClass)

    End Function

    ''' <summary>
    ''' Adds a size modifier but no caller classes.
    ''' </summary>
    Public Shared Function GetClassName( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes) As String

      Return tagBsDivButtonGroup.GetClassName( _
      byClass, _
      bySize, _
      String.Empty)

    End Function

    ''' <summary>
    ''' The only overload that builds the string; the others and the master constructor all end up
    ''' here.
    ''' </summary>
    Public Shared Function GetClassName( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByVal sClass As String) As String

      ' The variant's enum member name becomes the first class, with every underscore turned into
      ' a hyphen, so a member named a_b yields "a-b".
      Dim oSB As New StringBuilder( _
      byClass.ToString.Replace("_"c, "-"c))

      ' Values at or below NOT_SET add no size class. A value above NOT_SET other than the three
      ' listed matches no Case and also adds nothing.
      If bySize > enBsButtonSizes.NOT_SET Then
        Select Case bySize
          ' Each size class is appended with a leading space so it stays separate from the variant
          ' class.
          Case enBsButtonSizes.xs_extrasmall
            oSB.Append(" btn-group-xs")
          Case enBsButtonSizes.sm_small
            oSB.Append(" btn-group-sm")
          Case enBsButtonSizes.lg_large
            oSB.Append(" btn-group-lg")
        End Select
      End If

      ' Null or empty extra classes are skipped so the result has no trailing space. For example,
      ' variant a_b, size sm_small and sClass "x" trace through to "a-b btn-group-sm x".
      If Not String.IsNullOrEmpty(sClass) Then
        oSB.Append(" ")
        oSB.Append(sClass)
      End If

      Return oSB.ToString

    End Function

    ''' <summary>
    ''' Constructors without a size argument pass NOT_SET, so their class string carries no
    ''' btn-group size modifier. cParentTagNEW is declared ByRef but is only forwarded down the
    ''' chain.
    ''' </summary>
    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByRef cParentTagNEW As INavajoTag)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      String.Empty, _
      String.Empty, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      String.Empty, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal sIDNEW As String)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String, _
    ByVal sIDNEW As String, _
    ByVal sStyleNEW As String)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      sStyleNEW, _
      Nothing)

    End Sub

    ''' <summary>
    ''' Overloads taking cAttributesNEW forward the array unchanged; the others pass Nothing for it.
    ''' </summary>
    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      String.Empty, _
      String.Empty, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      String.Empty, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal sIDNEW As String, _
      ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String, _
    ByVal sIDNEW As String, _
    ByVal sStyleNEW As String, _
    ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      enBsButtonSizes.NOT_SET, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      sStyleNEW, _
      cAttributesNEW)

    End Sub

    ''' <summary>
    ''' From here on the overloads take an explicit size, which GetClassName maps to a btn-group-xs,
    ''' -sm or -lg class.
    ''' </summary>
    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByRef cParentTagNEW As INavajoTag)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      String.Empty, _
      String.Empty, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      sClassNEW, _
      String.Empty, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByVal bySize As enBsButtonSizes, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal sIDNEW As String)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      String.Empty, _
      Nothing)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String, _
    ByVal sIDNEW As String, _
    ByVal sStyleNEW As String)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      sStyleNEW, _
      Nothing)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      String.Empty, _
      String.Empty, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByVal bySize As enBsButtonSizes, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      sClassNEW, _
      String.Empty, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    Public Sub New( _
    ByVal byClass As enBsDivButtonGroupClass, _
    ByVal bySize As enBsButtonSizes, _
    ByRef cParentTagNEW As INavajoTag, _
    ByVal sClassNEW As String, _
    ByVal sIDNEW As String, _
    ByVal cAttributesNEW() As clNavajoTagAttribute)

      Call MyClass.New( _
      byClass, _
      bySize, _
      cParentTagNEW, _
      sClassNEW, _
      sIDNEW, _
      String.Empty, _
      cAttributesNEW)

    End Sub

    ''' <summary>
    ''' Receives every setting; all other constructors reach it with defaults filled in.
    ''' </summary>
    Public Sub New( _
      ByVal byClass As enBsDivButtonGroupClass, _
      ByVal bySize As enBsButtonSizes, _
      ByRef cParentTagNEW As INavajoTag, _
      ByVal sClassNEW As String, _
      ByVal sIDNEW As String, _
      ByVal sStyleNEW As String, _
      ByVal cAttributesNEW() As clNavajoTagAttribute)

      ' The class string is computed inside the MyBase.New call because that call must be the
      ' first statement of the constructor. Only a Shared function such as GetClassName can be
      ' used in its arguments, since no instance member may be used before the base constructor
      ' runs.
      MyBase.New( _
      cParentTagNEW, _
      tagBsDivButtonGroup.GetClassName(byClass, bySize, sClassNEW), _
      sIDNEW, _
      sStyleNEW, _
      cAttributesNEW)

    End Sub

#End Region    ' Methods

  End Class

End Namespace
