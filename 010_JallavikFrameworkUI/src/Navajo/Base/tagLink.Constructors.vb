' Constructor of tagLink: the pages of 016,
' 002 and 008 link their style sheets in the head with New tagLink(head, enLinkRel.stylesheet, path).
Namespace Navajo.Base

    Partial Public Class tagLink

        ''' <summary>A link element in cParentTagNEW: rel="..." href="sHref".</summary>
        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, ByVal enRel As Core.Enums.enLinkRel, ByVal sHref As String)
            MyBase.New(cParentTagNEW, New Core.clNavajoTagAttribute() {New Core.clNavajoTagAttribute("rel", enRel.ToString().ToLowerInvariant()),
                                                                       New Core.clNavajoTagAttribute("href", sHref)})
        End Sub

        ''' <summary>A link element in cParentTagNEW for one media: rel="..." href="sHref" media="sMedia" (002's print style sheet).</summary>
        Public Sub New(ByRef cParentTagNEW As Core.Interfaces.INavajoTag, ByVal enRel As Core.Enums.enLinkRel, ByVal sHref As String, ByVal sMedia As String)
            MyBase.New(cParentTagNEW, New Core.clNavajoTagAttribute() {New Core.clNavajoTagAttribute("rel", enRel.ToString().ToLowerInvariant()),
                                                                       New Core.clNavajoTagAttribute("href", sHref),
                                                                       New Core.clNavajoTagAttribute("media", sMedia)})
        End Sub

    End Class

End Namespace
