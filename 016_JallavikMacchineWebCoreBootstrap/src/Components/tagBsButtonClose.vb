' Used by the machinery program's modal
' dialogs, which put one in their header.
Imports Jallavik.Framework.UI.Navajo.Base
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Framework.UI.Navajo.Core.Enums
Imports Jallavik.Framework.UI.Navajo.Core.Interfaces
Imports Jallavik.Macchine.Web.Core.Bootstrap.Javascript

Namespace Components

    ''' <summary>
    ''' The close button of a Bootstrap modal: a button of class "close" that dismisses the modal,
    ''' showing a times sign.
    ''' </summary>
    Public Class tagBsButtonClose
        Inherits tagButton

        Public Sub New(ByRef cParentTagNEW As INavajoTag)
            MyBase.New(enButtonType.button, cParentTagNEW, "close", String.Empty, String.Empty,
                       New clNavajoTagAttribute() {jsBsModals.DataDismissModal, New clNavajoTagAttribute("aria-label", "Close")})
            Using oSpan As New tagSpan(Me, New clNavajoTagAttribute() {jsBsModals.AriaHidden})
                oSpan.Tags.Append("&times;", enStringContent.Clean)
            End Using
        End Sub

    End Class

End Namespace
