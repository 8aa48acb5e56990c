' Header cell painted as a plain block: the whole cell rectangle is filled with the style's
' BackColor and every border is suppressed. Because MyBase.Paint is skipped, no header text
' appears.
Namespace Jallavik.Framework.UI.RTF
Public Class DataGridViewGeneralHeaderCell
    Inherits System.Windows.Forms.DataGridViewColumnHeaderCell

    Protected Overrides Sub Paint(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, dataGridViewElementState As System.Windows.Forms.DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, paintParts As System.Windows.Forms.DataGridViewPaintParts)
        '' Selection and backcolor
        Dim backColorBrush As SolidBrush = New SolidBrush(cellStyle.BackColor)
        ' This rectangle is identical to cellBounds, so the fill covers the full cell area.
        Dim cellBound As New Rectangle(cellBounds.X, cellBounds.Y, cellBounds.Width, cellBounds.Height)
        graphics.FillRectangle(backColorBrush, cellBound)
        backColorBrush.Dispose()
        backColorBrush = Nothing

        '' Deal with edges
        advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
        advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

        MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

    End Sub
End Class
End Namespace
