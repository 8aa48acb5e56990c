' Stand-in for BrightIdeasSoftware ObjectListView: a small working replacement written for this project.
' What an ObjectListView draws over its rows: an image (OverlayImage) and the empty-list text (OverlayText).

Namespace BrightIdeasSoftware

    ''' <summary>An image placed at an alignment of a rectangle, with some transparency.</summary>
    Public Class ImageAdornment

        Public Property Image As Image
        Public Property Alignment As ContentAlignment = ContentAlignment.BottomRight
        Public Property InsetX As Integer
        Public Property InsetY As Integer
        ''' <summary>0 (invisible) to 255 (opaque).</summary>
        Public Property Transparency As Integer = 128

        Friend Sub DrawImage(ByVal g As Graphics, ByVal r As Rectangle)
            If Me.Image Is Nothing Then Return
            Dim sz As Size = Me.Image.Size
            Dim x As Integer, y As Integer
            Select Case Me.Alignment
                Case ContentAlignment.TopLeft, ContentAlignment.MiddleLeft, ContentAlignment.BottomLeft
                    x = r.Left + Me.InsetX
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                    x = r.Left + (r.Width - sz.Width) \ 2
                Case Else
                    x = r.Right - sz.Width - Me.InsetX
            End Select
            Select Case Me.Alignment
                Case ContentAlignment.TopLeft, ContentAlignment.TopCenter, ContentAlignment.TopRight
                    y = r.Top + Me.InsetY
                Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                    y = r.Top + (r.Height - sz.Height) \ 2
                Case Else
                    y = r.Bottom - sz.Height - Me.InsetY
            End Select
            Using ia As New Imaging.ImageAttributes()
                Dim cm As New Imaging.ColorMatrix() With {.Matrix33 = Math.Max(0, Math.Min(255, Me.Transparency)) / 255.0F}
                ia.SetColorMatrix(cm)
                g.DrawImage(Me.Image, New Rectangle(x, y, sz.Width, sz.Height), 0, 0, sz.Width, sz.Height, GraphicsUnit.Pixel, ia)
            End Using
        End Sub
    End Class

    Public Class ImageOverlay
        Inherits ImageAdornment
    End Class

    ''' <summary>A text drawn in the middle of the list (its empty-list message).</summary>
    Public Class TextOverlay

        Public Property Text As String

        Friend Sub Draw(ByVal olv As ObjectListView, ByVal g As Graphics, ByVal r As Rectangle)
            If String.IsNullOrEmpty(Me.Text) Then Return
            Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            TextRenderer.DrawText(g, Me.Text, olv.Font, Rectangle.Inflate(r, -8, -8), SystemColors.GrayText, flags)
        End Sub
    End Class

End Namespace
