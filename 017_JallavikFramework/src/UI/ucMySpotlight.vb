' Search box control that passes every change of txtFind outward as eTextChanged with the
' untrimmed text. The picFindDel clear button shows only while the text has non-blank characters
' and is hidden on focus loss; clicking it empties the box, which raises eTextChanged again with
' an empty string.
Imports Jallavik.Framework.Enums

#Region " Section Class "

Namespace Jallavik.Framework.UI
Partial Public Class ucMySpotlight
    Public Event eTextChanged(ByVal sText As String)

    Private Sub txtFind_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.GotFocus
        picFindDel.Visible = txtFind.Text.Trim <> String.Empty
    End Sub

    Private Sub txtFind_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.LostFocus
        picFindDel.Visible = False
    End Sub

    Private Sub txtFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.TextChanged
        RaiseEvent eTextChanged(txtFind.Text)
        picFindDel.Visible = txtFind.Text.Trim <> String.Empty
    End Sub

    Private Sub picFindDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFindDel.Click
        txtFind.Text = String.Empty
        picFindDel.Visible = False
    End Sub

    ''' <summary>
    ''' Returns the raw text with its spaces, unlike the visibility checks, which trim it.
    ''' </summary>
    ReadOnly Property FilterText() As String
        Get
            Return txtFind.Text
        End Get
    End Property
End Class
End Namespace
#End Region
