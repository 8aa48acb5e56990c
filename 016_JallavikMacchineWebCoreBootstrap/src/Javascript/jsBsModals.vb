' Used by tagBsDivModal and the machinery
' program's pages, which open and close Bootstrap modal dialogs.
Imports Jallavik.Framework.UI.Navajo.Core

Namespace Javascript

    ''' <summary>
    ''' The data attributes by which Bootstrap's script opens, closes and hides a modal dialog.
    ''' </summary>
    Public NotInheritable Class jsBsModals

        ''' <summary>aria-hidden="true": the modal starts hidden.</summary>
        Public Shared ReadOnly Property AriaHidden As clNavajoTagAttribute
            Get
                Return New clNavajoTagAttribute("aria-hidden", "true")
            End Get
        End Property

        ''' <summary>data-dismiss="modal": a click closes the modal the element stands in.</summary>
        Public Shared ReadOnly Property DataDismissModal As clNavajoTagAttribute
            Get
                Return New clNavajoTagAttribute("data-dismiss", "modal")
            End Get
        End Property

        ''' <summary>
        ''' The attributes of an element whose click opens the modal sTarget ("#id").
        ''' </summary>
        Public Shared Function GetAttributes(ByVal sTarget As String) As clNavajoTagAttribute()
            Return New clNavajoTagAttribute() {New clNavajoTagAttribute("data-toggle", "modal"), New clNavajoTagAttribute("data-target", sTarget)}
        End Function

        Private Sub New()
        End Sub

    End Class

End Namespace
