' Draws a radio button centred in a grid cell; the grid calls the shared Paint with the cell
' bounds and whether the cell's formatted value is non-empty.
Imports System.Windows.Forms.VisualStyles

Namespace Jallavik.Framework.UI.Grid
Public Class DataGridViewSingleRadioButtonColumn
    Inherits DataGridViewTextBoxColumn

    Friend Const radioButtonSize As Integer = 14

    Private iCheckedRow As Integer = -1

    Public Sub New()
        ' Read-only keeps a click from opening a text editor in the cell.
        Me.ReadOnly = True
    End Sub


    Public Property CheckedRow As Integer
        Get
            Return iCheckedRow
        End Get
        Set(ByVal value As Integer)
            iCheckedRow = value
        End Set
    End Property

    Friend Shared Sub Paint(ByVal g As Graphics, _
                            ByVal cellBounds As Rectangle, _
                            ByVal state As Boolean)

        cellBounds.Inflate(-1, -1)
        Dim backgroundBrush As New SolidBrush(SystemColors.Window)
        ' Keeps only radioButtonSize pixels of height, centred: a 22-pixel cell is 20 after the
        ' 1-pixel inset, and (20 - 14) / 2 = 3 is trimmed from top and bottom.
        cellBounds.Inflate(0, CInt(-((cellBounds.Height - radioButtonSize) / 2)))
        Dim pt As New Point( _
          CInt(cellBounds.Location.X + (cellBounds.Width - radioButtonSize) / 2), _
          cellBounds.Location.Y)

        System.Windows.Forms.RadioButtonRenderer.DrawRadioButton( _
          g, pt, If(state, RadioButtonState.CheckedNormal, RadioButtonState.UncheckedNormal))

        backgroundBrush.Dispose()
    End Sub

End Class

End Namespace
