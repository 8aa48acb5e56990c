' Used by tagBsLiTab, whose tabs stand only in
' this list, and by the machinery program's panels.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces

Namespace Components

    ''' <summary>
    ''' The list of a Bootstrap tab bar: a ul of class "nav nav-tabs" (then the caller's classes)
    ''' with role="tablist", holding tagBsLiTab items.
    ''' </summary>
    Public Class tagBsUlNavTabs
        Inherits tagUl

        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            Me.New(cParentTagNEW, String.Empty, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String)
            Me.New(cParentTagNEW, sClassNEW, String.Empty, String.Empty, Nothing)
        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String)
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, String.Empty, Nothing)
        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String)
            Me.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW, Nothing)
        End Sub
        Public Sub New(ByRef cParentTagNEW As INavajoTag, ByVal sClassNEW As String, ByVal sIDNEW As String, ByVal sStyleNEW As String, ByVal cAttributesNEW() As clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, $"nav nav-tabs {sClassNEW}".TrimEnd, sIDNEW, sStyleNEW,
                       absTagGlobalAttributes.AttributeMixer(cAttributesNEW, New clNavajoTagAttribute("role", "tablist")))
        End Sub

    End Class

End Namespace
