' Draws a node's state icon from an assigned ImageList, choosing the image whose key equals the
' bound value converted to a string. With a list set, the cell size is the list's ImageSize.
' Without a list, or when no image has that key, it falls back to the base NodeStateIcon
' behaviour.
Imports Aga.Controls.Tree
Imports Aga.Controls.Tree.NodeControls

Namespace UI.Tree.NodeControls

Public Class NodeStateIconAdv
    Inherits NodeStateIcon

    Private il As ImageList
    Public Property ImageList() As ImageList
        Get
            Return il
        End Get
        Set(ByVal value As ImageList)
            il = value
        End Set
    End Property

    Public Overrides Function MeasureSize(node As TreeNodeAdv, context As DrawContext) As Size
        If ImageList IsNot Nothing Then
            Return ImageList.ImageSize
        Else
            Return MyBase.MeasureSize(node, context)
        End If
    End Function

    Public Overrides Sub Draw(node As TreeNodeAdv, context As DrawContext)
        If ImageList IsNot Nothing Then
            Dim sStateKey As String = Convert.ToString(GetValue(node))
            If ImageList.Images.ContainsKey(sStateKey) = True Then
                Dim iImageIndex As Integer = ImageList.Images.IndexOfKey(sStateKey)
                Dim bounds As Rectangle = GetBounds(node, context)
                ' The cell location is shifted by the translation in the current Graphics
                ' transform before ImageList.Draw is called.
                Dim itemLocation As Point = New Point _
                    (CInt(bounds.X + context.Graphics.Transform.OffsetX), _
                     CInt(bounds.Y + context.Graphics.Transform.OffsetY))
                ' The image is stretched to the full width and height of the cell bounds.
                ImageList.Draw(context.Graphics, itemLocation.X, itemLocation.Y, bounds.Width, bounds.Height, iImageIndex)
            Else
                MyBase.Draw(node, context)
            End If
        Else
            MyBase.Draw(node, context)
        End If
    End Sub

End Class

End Namespace
