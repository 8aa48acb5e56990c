' Row header cell for grids whose rows come in pairs: each even row is a header line, and the odd
' row after it is a detail row that can be shown or hidden. Paint draws an expander and an
' optional help icon on even rows. On odd rows it draws the one-based pair number while the owning
' rtfDataGridView reports ControlPressed, marking the digits that match ControlRowIndex. Mouse
' events on even rows drive the grid's CustomToolTip, and a click toggles the row below. The
' Overridable proPaint methods are the hooks Paint uses for background, border and digits.
Namespace Jallavik.Framework.UI.RTF
Public Class DataGridViewGeneralRowHeaderCell
    Inherits DataGridViewRowHeaderCell

    Protected Overrides Sub Paint(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, cellState As System.Windows.Forms.DataGridViewElementStates, value As Object, formattedValue As Object, errorText As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, paintParts As System.Windows.Forms.DataGridViewPaintParts)
        ' This is Nothing when the cell sits in any other grid. Even rows then get only background
        ' and border, and odd rows never show digits.
        Dim gridView As rtfDataGridView = If(Me.DataGridView IsNot Nothing AndAlso TypeOf Me.DataGridView Is rtfDataGridView, CType(Me.DataGridView, rtfDataGridView), Nothing)

        ' Even rows (0, 2, 4 and so on) are pair headers. A negative index leaves a negative
        ' remainder and takes the odd branch.
        If (rowIndex Mod 2 = 0) Then
            '' Background
            proPaintBackGround(graphics, cellBounds, cellState, cellStyle)

            '' Bitmap
            If (gridView IsNot Nothing AndAlso rowIndex + 1 < gridView.Rows.Count) Then
                '' Bitmap
                Dim bmpNodeExpand As Image = If(gridView.Rows(rowIndex + 1).Visible, My.Resources.nodeminus, My.Resources.nodeplus)

                '' Help Icon
                Dim bmpInfo As Image = If(gridView.ShowHelpSystem, My.Resources.tbrInfos16grey, Nothing)

                '' Width
                Dim widthTotal As Integer = bmpNodeExpand.Width + If(bmpInfo Is Nothing, 0, bmpInfo.Width + 4)
                ' The icons and the 4 px gap between them are centred together. For example, a
                ' cell width of 40 with a 16-wide info icon and a 9-wide expander gives widthTotal
                ' 29, and startX = X + CInt(5.5) = X + 6, because CInt rounds halves to even. The
                ' expander shows minus when the row below is visible and plus when it is hidden.
                ' The last row has no partner, so it gets no icons.
                Dim startX As Integer = cellBounds.X + CInt((cellBounds.Width - widthTotal) / 2)
                ' The vertical centre is based on the expander's height only. The info icon is
                ' centred from its own height.
                Dim startY As Integer = cellBounds.Y + CInt((cellBounds.Height - bmpNodeExpand.Height) / 2)

                '' Draw
                If bmpInfo Is Nothing Then
                    graphics.DrawImageUnscaled(bmpNodeExpand, startX, startY + 2)
                Else
                    Dim startYTemp As Integer = cellBounds.Y + CInt((cellBounds.Height - bmpInfo.Height) / 2)
                    graphics.DrawImageUnscaled(bmpInfo, startX, startYTemp)
                    ' The expander is placed after the info icon's width plus the 4 px gap counted
                    ' in widthTotal, and 2 px below centre, as in the single-icon case.
                    graphics.DrawImageUnscaled(bmpNodeExpand, startX + bmpInfo.Width + 4, startY + 2)
                End If
            End If

            '' Deal with edges
            advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

            proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
        Else
            ' ControlPressed decides whether digits are drawn, and ControlRowIndex is the text
            ' they are compared with. It is empty when there is no rtfDataGridView.
            Dim keysDown As Boolean = (gridView IsNot Nothing AndAlso gridView.ControlPressed)
            Dim controlRowIndex As String = If(gridView Is Nothing, String.Empty, gridView.ControlRowIndex)

            '' Background
            proPaintBackGround(graphics, cellBounds, cellState, cellStyle)

            '' Deal with edges
            advancedBorderStyle.Left = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
            advancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None

            proPaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)

            '' Keys down - find out index quickly...
            If (keysDown) Then proPaintAltShortCut(graphics, cellBounds, rowIndex, controlRowIndex, cellStyle)
        End If
    End Sub

    ''' <summary>
    ''' The tooltip shows only within 22 px of the cell's left edge on an even row. The text comes
    ''' from the first cell of that row, which must be a DataGridViewGeneralCell.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As DataGridViewCellMouseEventArgs)
        '' Tooltip
        If (e.RowIndex Mod 2 = 0 AndAlso e.X < 22 AndAlso TypeOf Me.DataGridView Is rtfDataGridView) Then
            Dim gridView As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)

            If (gridView.ShowHelpSystem AndAlso gridView.CustomToolTip IsNot Nothing AndAlso TypeOf gridView.Rows(e.RowIndex).Cells(0) Is DataGridViewGeneralCell) Then
                Dim cmdCell As DataGridViewGeneralCell = CType(gridView.Rows(e.RowIndex).Cells(0), DataGridViewGeneralCell)
                Dim sToolTip As String = cmdCell.ToolTipText

                ' Tag holds the text that is currently shown. Comparing against it avoids
                ' re-showing the same tooltip on every move. OnMouseLeave resets Tag to empty, so
                ' the next entry shows the tooltip again.
                If (gridView.CustomToolTip.Tag.ToString() <> sToolTip) Then
                    Dim cellBounds As Rectangle = gridView.GetCellDisplayRectangle(0, e.RowIndex, True)
                    ' The tooltip is anchored at the top-left of column 0's display rectangle in
                    ' this row, in grid client coordinates.
                    gridView.CustomToolTip.Show(sToolTip, gridView, cellBounds.X, cellBounds.Y)
                    gridView.CustomToolTip.Tag = sToolTip
                End If
            End If
        End If

        MyBase.OnMouseMove(e)
    End Sub

    ''' <summary>
    ''' This uses the same logic as OnMouseMove but without the 22 px limit, so entering anywhere in
    ''' an even header shows the tooltip.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(rowIndex As Integer)
        '' Tooltip
        If (rowIndex Mod 2 = 0 AndAlso TypeOf Me.DataGridView Is rtfDataGridView) Then
            Dim gridView As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)

            If (gridView.ShowHelpSystem AndAlso gridView.CustomToolTip IsNot Nothing AndAlso TypeOf gridView.Rows(rowIndex).Cells(0) Is DataGridViewGeneralCell) Then
                Dim cmdCell As DataGridViewGeneralCell = CType(gridView.Rows(rowIndex).Cells(0), DataGridViewGeneralCell)
                Dim sToolTip As String = cmdCell.ToolTipText

                If (gridView.CustomToolTip.Tag.ToString() <> sToolTip) Then
                    Dim cellBounds As Rectangle = gridView.GetCellDisplayRectangle(0, rowIndex, True)
                    gridView.CustomToolTip.Show(sToolTip, gridView, cellBounds.X, cellBounds.Y)
                    gridView.CustomToolTip.Tag = sToolTip
                End If
            End If
        End If

        MyBase.OnMouseEnter(rowIndex)
    End Sub

    ''' <summary>
    ''' Leaving an even row header hides the tooltip and clears Tag. Odd rows leave both untouched.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(rowIndex As Integer)
        '' Tooltip
        If (rowIndex Mod 2 = 0 AndAlso TypeOf Me.DataGridView Is rtfDataGridView) Then
            Dim gridView As rtfDataGridView = CType(Me.DataGridView, rtfDataGridView)

            If (gridView.ShowHelpSystem AndAlso gridView.CustomToolTip IsNot Nothing) Then
                gridView.CustomToolTip.Hide(gridView)
                gridView.CustomToolTip.Tag = String.Empty
            End If
        End If

        MyBase.OnMouseLeave(rowIndex)
    End Sub

    ''' <summary>
    ''' A click on an even row toggles the detail row after it. The cast has no type check, so this
    ''' cell expects an rtfDataGridView as its owner.
    ''' </summary>
    Protected Overrides Sub OnClick(e As System.Windows.Forms.DataGridViewCellEventArgs)
        '' Expend/Collapse
        If (e.RowIndex Mod 2 = 0) Then
            CType(Me.DataGridView, rtfDataGridView).ExpandCollapseRow(e.RowIndex + 1)
        End If

        MyBase.OnClick(e)
    End Sub

    '---------------------------------------------------------------------------------------------------------------

    Protected Overridable Sub proPaintBackGround(graphics As System.Drawing.Graphics, cellBounds As System.Drawing.Rectangle, cellState As System.Windows.Forms.DataGridViewElementStates, cellStyle As System.Windows.Forms.DataGridViewCellStyle)
        ' Selected cells fill with SelectionBackColor and all others with BackColor. Both even and
        ' odd rows use this fill.
        Dim isSelected As Boolean = CBool(cellState.HasFlag(DataGridViewElementStates.Selected))

        '' Background
        Using backColorBrush As New SolidBrush(If(isSelected, cellStyle.SelectionBackColor, cellStyle.BackColor))
            graphics.FillRectangle(backColorBrush, cellBounds)
            backColorBrush.Dispose()
        End Using
    End Sub

    Protected Overridable Sub proPaintBorder(graphics As System.Drawing.Graphics, clipBounds As System.Drawing.Rectangle, cellBounds As System.Drawing.Rectangle, cellStyle As System.Windows.Forms.DataGridViewCellStyle, advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle)
        MyBase.PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
    End Sub

    ''' <summary>
    ''' Draws an odd row's pair number as boxed digits, one per 14 px slot, aligned to the right of
    ''' the cell.
    ''' </summary>
    Protected Overridable Sub proPaintAltShortCut(graphics As System.Drawing.Graphics, cellBounds As System.Drawing.Rectangle, rowIndex As Integer, sControlRowIndex As String, cellStyle As System.Windows.Forms.DataGridViewCellStyle)
        Using sf As New StringFormat()
            ' Odd row r maps to Ceiling(r / 2), so rows 1, 3 and 5 give 1, 2 and 3. The / operator
            ' does floating division, so the half rounds up.
            Dim indexVisible As Integer = System.Math.Ceiling(rowIndex / 2)
            Dim sRowIndex As String = indexVisible.ToString()
            Dim width As Integer = 14

            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            sf.Trimming = StringTrimming.Character
            sf.FormatFlags = StringFormatFlags.NoWrap

            For i As Integer = 0 To sRowIndex.Length - 1
                ' Slots fill from the right and end 2 px before the edge. For "12" with Right at
                ' 50, digit 1 starts at 20 and digit 2 starts at 34.
                Dim startX As Integer = cellBounds.Right - (width * (sRowIndex.Length - i)) - 2
                Dim destRect As New Rectangle(startX, cellBounds.Y, width - 2, width)
                Dim sThisDigit As Char = sRowIndex(i)
                Dim sKeyDigit As Char = If(i < sControlRowIndex.Length, CStr(sControlRowIndex(i)), String.Empty)

                ' A digit is marked only when the whole number starts with ControlRowIndex and the
                ' digit at this position matches. With ControlRowIndex "1", number 1 is marked but
                ' 21 is not.
                If (sThisDigit = sKeyDigit AndAlso sRowIndex.StartsWith(sControlRowIndex)) Then
                    '' Keys
                    Using backColorBrush As New SolidBrush(cellStyle.ForeColor)
                        graphics.FillRectangle(backColorBrush, destRect)

                        Using pen As New Pen(backColorBrush)
                            graphics.DrawRectangle(pen, destRect)
                            pen.Dispose()
                        End Using
                    End Using

                    Using foreColorBrush As New SolidBrush(cellStyle.BackColor)
                        graphics.DrawString(sThisDigit, cellStyle.Font, foreColorBrush, destRect, sf)
                        foreColorBrush.Dispose()
                    End Using
                Else
                    ' Unmarked digits and their outlines use the theme's cue-banner colour, or
                    ' grey (192, 192, 192) when no theme manager exists.
                    Using foreColorBrush As New SolidBrush(If(App.BaseApp.Current.ThemeMan Is Nothing, Color.FromArgb(192, 192, 192), App.BaseApp.Current.ThemeMan.ApplicationColor(EasyRender.ApplicationUIElement.CueBannerCustom)))
                        graphics.DrawString(sThisDigit, cellStyle.Font, foreColorBrush, destRect, sf)

                        Using pen As New Pen(foreColorBrush)
                            graphics.DrawRectangle(pen, destRect)
                            pen.Dispose()
                        End Using

                        foreColorBrush.Dispose()
                    End Using
                End If
            Next

            sf.Dispose()
        End Using
    End Sub
End Class
End Namespace
