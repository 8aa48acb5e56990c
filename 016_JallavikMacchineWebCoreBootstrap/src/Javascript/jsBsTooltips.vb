' Used by the machinery program's pages, whose
' toolbar links show Bootstrap tooltips.
Imports Jallavik.Framework.UI.Navajo.Core
Imports Jallavik.Macchine.Web.Core.Bootstrap.Core.Enums

Namespace Javascript

    ''' <summary>
    ''' The data attributes by which Bootstrap's script shows a tooltip on an element.
    ''' </summary>
    Public NotInheritable Class jsBsTooltips

        ''' <summary>
        ''' data-toggle="tooltip", the placement (data-placement="top"...), the container the
        ''' tooltip is appended to when one is given (data-container), and the text (title).
        ''' </summary>
        Public Shared Function GetAttributes(ByVal byPlacement As enBsTooltipsPlacement, ByVal sContainer As String, ByVal sTitle As String) As clNavajoTagAttribute()
            Dim lst As New List(Of clNavajoTagAttribute) From {
                New clNavajoTagAttribute("data-toggle", "tooltip"),
                New clNavajoTagAttribute("data-placement", byPlacement.ToString)}
            If Not String.IsNullOrEmpty(sContainer) Then lst.Add(New clNavajoTagAttribute("data-container", sContainer))
            lst.Add(New clNavajoTagAttribute("title", sTitle))
            Return lst.ToArray
        End Function

        Private Sub New()
        End Sub

    End Class

End Namespace
