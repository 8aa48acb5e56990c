' Column header cell that paints only a flat fill in the style's BackColor, with no border lines.
' MyBase.Paint is never called, so no caption text or sort glyph is drawn.
Namespace Jallavik.Framework.UI.RTF
Public Class DataGridViewGeneralColumnHeaderCell
    Inherits DataGridViewColumnHeaderCell

    Protected Overrides Sub Paint(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, dataGridViewElementState As System.Windows.Forms.DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, paintParts As System.Windows.Forms.DataGridViewPaintParts)
        '' Selection and backcolor
        Dim backColorBrush As SolidBrush = New SolidBrush(cellStyle.BackColor)
        Dim cellBound As New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width, cellBounds.Height)
        ' The fill uses BackColor whatever the selection state, unlike the row header cell, which
        ' switches to SelectionBackColor when selected.
        graphics.FillRectangle(backColorBrush, cellBound)
        backColorBrush.Dispose()
        backColorBrush = Nothing

        '' Deal with edges
        advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

        ' All four sides are set to None first, so PaintBorder draws no edges. The passed border
        ' style object is itself modified, not a copy.
        MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

    End Sub
End Class
End Namespace
