Option Explicit On
Option Strict On

Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Base

Namespace Components
''' <summary>
''' tagBsATab
''' </summary>
Public Class tagBsATab
    Inherits tagA

#Region " Constructors "

    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sIDNEW As String)
        ' The parent is typed as tagBsLiTab rather than INavajoTag, so a tab link can only be
        ' created inside a tab list item. Every overload requires an id. The others default class
        ' and style to empty strings and attributes to Nothing.
        Me.New(cParentTagNEW, _
               String.Empty, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String)
        Me.New(cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String)
        Me.New(cParentTagNEW, _
               sClassNEW, sIDNEW, sStyleNEW, _
               Nothing)
    End Sub
    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(cParentTagNEW, _
               String.Empty, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        Me.New(cParentTagNEW, _
               sClassNEW, sIDNEW, String.Empty, _
               cAttributesNEW)
    End Sub
    ''' <summary>New instance of a tagBsATab</summary>
    ''' <param name="cParentTagNEW">ParentTag</param>
    ''' <param name="sClassNEW">String</param>
    ''' <param name="sIDNEW">String</param>
    ''' <param name="sStyleNEW">String</param>
    ''' <param name="cAttributesNEW">clNavajoTagAttribute()</param>
    Public Sub New(ByRef cParentTagNEW As tagBsLiTab, _
                   ByVal sClassNEW As String, _
                   ByVal sIDNEW As String, _
                   ByVal sStyleNEW As String, _
                   ByVal cAttributesNEW() As clNavajoTagAttribute)
        ' No Bootstrap class is added here. Class, id, style and attributes reach tagA exactly as
        ' given, and every overload ends in this call.
        MyBase.New(CType(cParentTagNEW, Jallavik.Framework.UI.Navajo.Core.Interfaces.INavajoTag), _
                   sClassNEW, sIDNEW, sStyleNEW, _
                   cAttributesNEW)
    End Sub

#End Region

End Class
End Namespace
