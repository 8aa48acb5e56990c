' Used by ucGrid's selection column: a grid
' column whose cells show their items as radio buttons; clicking one makes it the cell's value.
Imports System.Windows.Forms.VisualStyles

Namespace Jallavik.Framework.UI.Grid

    ''' <summary>
    ''' Cells draw the items that the inherited combo-box column supplies as a stack of radio
    ''' buttons, and MaxDisplayedItems caps how many rows are drawn and can be clicked.
    ''' </summary>
    Public Class DataGridViewRadioButtonColumn
        Inherits DataGridViewComboBoxColumn

        Public Sub New()
            ' Every cell the grid creates for this column is copied from this template, so each
            ' one is a radio-button cell.
            Me.CellTemplate = New DataGridViewRadioButtonCell()
        End Sub

        ''' <summary>How many items a cell shows at most.</summary>
        Public Property MaxDisplayedItems As Integer = 3

        Public Overrides Function Clone() As Object
            ' The base clone does not know MaxDisplayedItems, so it is copied here; without this a
            ' copied column falls back to 3.
            Dim c As DataGridViewRadioButtonColumn = CType(MyBase.Clone(), DataGridViewRadioButtonColumn)
            c.MaxDisplayedItems = Me.MaxDisplayedItems
            Return c
        End Function
    End Class

    Public Class DataGridViewRadioButtonCell
        Inherits DataGridViewComboBoxCell

        Private Const RADIO_SIZE As Integer = 14

        Private ReadOnly Property MaxItems As Integer
            Get
                Dim col As DataGridViewRadioButtonColumn = TryCast(Me.OwningColumn, DataGridViewRadioButtonColumn)
                ' Rows shown are the fewer of the item count and the column's cap, e.g. 5 items
                ' with a cap of 3 gives 3, and 2 items give 2; outside this column type every item
                ' is shown.
                Return Math.Min(Me.Items.Count, If(col Is Nothing, Me.Items.Count, col.MaxDisplayedItems))
            End Get
        End Property

        ''' <summary>
        ''' Maps an item to the value the cell stores by reading its ValueMember property, ignoring
        ''' case; with no ValueMember, a null item or no such property, the item itself is the
        ''' value. Paint and OnMouseClick both use it, so a stored value matches the item it came
        ''' from.
        ''' </summary>
        Private Function priItemValue(ByVal item As Object) As Object
            If String.IsNullOrEmpty(Me.ValueMember) OrElse item Is Nothing Then Return item
            Dim pd As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(item).Find(Me.ValueMember, True)
            Return If(pd Is Nothing, item, pd.GetValue(item))
        End Function

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates,
                                      ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle,
                                      ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            ' The base cell draws background, border and selection, but with no value and without
            ' its content parts, so the radio buttons below are the only content.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, Nothing, Nothing, errorText, cellStyle, advancedBorderStyle,
                         paintParts And Not (DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.ContentBackground))
            Dim n As Integer = MaxItems
            If n = 0 Then Return
            ' The cell height is split evenly but never below the radio size, e.g. 60 px and 3
            ' items give 20 px rows, with each button offset (20 - 14) \ 2 = 3 px down.
            Dim h As Integer = Math.Max(RADIO_SIZE, cellBounds.Height \ n)
            For i As Integer = 0 To n - 1
                Dim item As Object = Me.Items(i)
                ' Object.Equals lets an empty cell (Nothing) check no item without raising an
                ' error.
                Dim checked As Boolean = Object.Equals(priItemValue(item), value)
                Dim pt As New Point(cellBounds.Left + 2, cellBounds.Top + i * h + (h - RADIO_SIZE) \ 2)
                RadioButtonRenderer.DrawRadioButton(graphics, pt, If(checked, RadioButtonState.CheckedNormal, RadioButtonState.UncheckedNormal))
                ' Text is drawn only if there is room beyond the button and margins, starting 2 px
                ' right of the button.
                If cellBounds.Width > RADIO_SIZE + 6 Then
                    TextRenderer.DrawText(graphics, Convert.ToString(item), cellStyle.Font, New Rectangle(pt.X + RADIO_SIZE + 2, cellBounds.Top + i * h, cellBounds.Width - RADIO_SIZE - 4, h), cellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim n As Integer = MaxItems
            ' Read-only cells, cells outside a grid and cells with no items ignore the click.
            If n = 0 OrElse Me.DataGridView Is Nothing OrElse Me.ReadOnly Then Return
            ' Uses the same row height as Paint, with e.Y relative to the cell: at 60 px and 3
            ' items, Y = 45 gives 45 \ 20 = 2, the third item; clicks below the last row select
            ' it.
            Dim h As Integer = Math.Max(RADIO_SIZE, Me.Size.Height \ n)
            Dim i As Integer = Math.Min(n - 1, e.Y \ h)
            Me.Value = priItemValue(Me.Items(i))
            ' Repaints at once so the new checked button shows.
            Me.DataGridView.InvalidateCell(Me)
        End Sub
    End Class

End Namespace
