' A list item that can only be created under a tagBsUlNavTabs parent. Each of the seven
' constructors hands its parent, class, id, style and attribute arguments unchanged to the
' matching tagLi constructor. It then sets EndTag to Required, so every instance ends up with that
' setting whichever overload built it.
Imports Jallavik.Framework.UI
Namespace Components
    ''' <summary>
    ''' Because the parent parameter is typed as tagBsUlNavTabs, the compiler rejects any other
    ''' parent type.
    ''' </summary>
    Public Class tagBsLiTab
        Inherits Navajo.Base.tagLi

#Region "Tag Constructors"
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs)
            MyBase.New(cParentTagNEW)
            ' This runs after the base constructor, so it replaces whatever EndTag value that
            ' constructor assigned. A new overload must repeat it.
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       sClassNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW)
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       sClassNEW As String,
                       sIDNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW)
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       sClassNEW As String,
                       sIDNEW As String,
                       sStyleNEW As String)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, sStyleNEW)
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       cAttributesNEW() As Navajo.Core.clNavajoTagAttribute)
            ' The attribute array goes to the base as is, so the base decides what happens with a
            ' null or empty array.
            MyBase.New(cParentTagNEW, cAttributesNEW)
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       sClassNEW As String,
                       cAttributesNEW() As Navajo.Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, cAttributesNEW)
            Me.EndTag = EndTagType.Required
        End Sub
        Public Sub New(ByRef cParentTagNEW As tagBsUlNavTabs,
                       sClassNEW As String,
                       sIDNEW As String,
                       cAttributesNEW() As Navajo.Core.clNavajoTagAttribute)
            MyBase.New(cParentTagNEW, sClassNEW, sIDNEW, cAttributesNEW)
            Me.EndTag = EndTagType.Required
        End Sub
#End Region

    End Class
End Namespace
