' Builds a div that renders as an alert, with its CSS class derived from an alert option and a
' role="alert" attribute. Every constructor overload chains to the full one, which builds the
' class string and passes it, together with id, style and mixed attributes, to the base div.
' Setting Option later replaces the whole class string and empties the tag's HTML content.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Namespace Components
    Public Class tagBsDivAlert
        Inherits tagDiv
        ''' <summary>
        ''' Holds the current option; it is compared against new values so that unchanged
        ''' assignments do nothing.
        ''' </summary>
        Private byOption As Core.Enums.enBsAlertOptions
        Public Property [Option]() As Core.Enums.enBsAlertOptions
            Get
                Return byOption
            End Get
            Set(value As Core.Enums.enBsAlertOptions)
                ' Assigning the same option again keeps the existing class and content.
                If byOption <> value Then
                    byOption = value
                    ' Any extra class passed to a constructor is lost here; an option named X_Y
                    ' yields "alert X-Y".
                    [Class] = $"alert {byOption.ToString.Replace("_"c, "-"c)}"
                    Me.HTML = String.Empty
                End If
            End Set
        End Property
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions)
            ' The shorter overloads fill the missing arguments with empty strings and Nothing for
            ' attributes.
            Me.New(byOptionNEW, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag)
            Me.New(byOptionNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            Me.New(byOptionNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            Me.New(byOptionNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            Me.New(byOptionNEW, cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(byOptionNEW, cParentTagNEW, String.Empty, String.Empty, String.Empty, cAttributesNEW)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(byOptionNEW, cParentTagNEW, sClassNEW, String.Empty, String.Empty, cAttributesNEW)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            Me.New(byOptionNEW, cParentTagNEW, sClassNEW, sIDNEW, String.Empty, cAttributesNEW)
        End Sub
        Public Sub New(ByVal byOptionNEW As Core.Enums.enBsAlertOptions, ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            ' With Undefined and sClassNEW "x", the class is " x". Otherwise an option X_Y gives
            ' "alert X-Y x", and TrimEnd drops the trailing space when sClassNEW is empty. The
            ' role="alert" attribute is mixed in with the caller's attributes.
            MyBase.New(cParentTagNEW,
                       If(byOptionNEW = Core.Enums.enBsAlertOptions.Undefined,
                          $" {sClassNEW}",
                          $"alert {byOptionNEW.ToString.Replace("_"c, "-"c)} {sClassNEW.Trim}".TrimEnd),
                       sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("role", "alert")}))
            ' Stored after base construction, so a later Option assignment of the same value is
            ' ignored.
            byOption = byOptionNEW
        End Sub
    End Class
End Namespace
