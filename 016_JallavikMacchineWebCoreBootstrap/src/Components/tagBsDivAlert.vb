Option Explicit On
Option Strict On

Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Components
''' <summary>
''' tagBsDivAlert
''' </summary>
Public Class tagBsDivAlert
    Inherits tagDiv

#Region " Private instances "

    Private byOption As enBsAlertOptions

#End Region

#Region " Properties "

    ''' <summary>Gets or sets the enBsAlertOptions</summary>
    ''' <returns>enBsAlertOptions</returns>
    Public Property [Option]() As enBsAlertOptions
        Get
            Return byOption
        End Get
        Set(ByVal byOptionNEW As enBsAlertOptions)
            ' Assigning the current value again does nothing, so class and HTML stay as they are.
            If (byOption <> byOptionNEW) Then
                byOption = byOptionNEW
                ' The class is rebuilt from "alert" and the option name only, and any extra class
                ' passed to the constructor is not part of this value. For a member named a_b the
                ' class becomes "alert a-b".
                Me.[class] = String.Format("alert {0}", byOption.ToString.Replace("_"c, "-"c))
                Me.HTML = String.Empty
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>New instance of a tagBsDivAlert without a parent (added later to a parent's Tags)</summary>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions)
        Me.New(byOptionNEW, Nothing, String.Empty, String.Empty, String.Empty, Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag)
        ' The shorter overloads fill class, id and style with empty strings and attributes with
        ' Nothing, then end in the full constructor.
        Me.New(byOptionNEW, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String)
        Me.New(byOptionNEW, cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String)
        Me.New(byOptionNEW, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String)
        Me.New(byOptionNEW, cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byOptionNEW, cParentTagNEW, _
               String.Empty, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byOptionNEW, cParentTagNEW, _
               sClassNEW, String.Empty, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(byOptionNEW, cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsDivAlert</summary>
    ''' <param name="byOptionNEW">enBsAlertOptions</param>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByVal byOptionNEW As enBsAlertOptions, _
                   ByRef cParentTagNEW As INavajoTag, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        ' With option 0 the class is a space followed by the caller's class, with no "alert"
        ' class. Otherwise it is "alert", then the option name with hyphens, then the trimmed
        ' extra class. TrimEnd removes the trailing space when the extra class is empty, so a_b
        ' with "" gives "alert a-b". The If operator evaluates only the chosen branch, so
        ' sClassNEW may be Nothing only when the option is 0; otherwise Trim is called on it. The
        ' role="alert" attribute is mixed into the caller's attributes for every option, including
        ' 0.
        MyBase.New(cParentTagNEW, _
                   If(byOptionNEW = 0, _
                      String.Format(" {0}", sClassNEW), _
                      String.Format("alert {0} {1}", byOptionNEW.ToString.Replace("_"c, "-"c), sClassNEW.Trim).TrimEnd), _
                   sIDNEW, sStyleNEW, _
                   absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute() {New clNavajoTagAttribute("role", "alert")}))
        ' VB requires MyBase.New to come first, so the field can only be set afterwards. The
        ' Option setter compares against this value, so it must match the option used to build the
        ' class.
        byOption = byOptionNEW
    End Sub

#End Region

End Class
End Namespace
