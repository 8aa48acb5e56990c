' Turns columns of type DataGridViewSingleRadioButtonColumn into one-choice radio groups and keeps
' Enter from moving the current cell. Clicks write the choice into cell values and painting reads
' it back, treating any non-empty formatted value as checked, so setting values directly also
' changes which radio shows.
Namespace Jallavik.Framework.UI.Grid

Public Class DataGridViewSpecial
    Inherits DataGridView

#Region " Constantes "

    Const WM_KEYDOWN As Integer = &H100
    Const WM_KEYUP As Integer = &H101
    Const WM_CHAR As Integer = &H102

#End Region

#Region " Procedimientos "

    Public Sub New()
    End Sub

    Protected Overrides Sub OnCellValueChanged(e As System.Windows.Forms.DataGridViewCellEventArgs)
        MyBase.OnCellValueChanged(e)
    End Sub

    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
        Dim iKeyCode As Keys = CType(msg.WParam.ToInt32() And CInt(Keys.KeyCode), Keys)
        If msg.Msg = WM_KEYDOWN Or msg.Msg = WM_KEYUP Then
            Return MyBase.PreProcessMessage(msg)
        End If
        Return MyBase.PreProcessMessage(msg)
    End Function

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Enter is reported as handled here and in ProcessDataGridViewKey, so neither path
        ' advances to the next row.
        If keyData = Keys.Enter Then
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Function ProcessDataGridViewKey(e As KeyEventArgs) As Boolean
        If e.KeyData = Keys.Enter Then
            Return True
        End If
        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
        ' Only an empty radio cell reacts; clicking the already-selected one leaves the column
        ' unchanged, and headers (index -1) are ignored.
        If e.RowIndex > -1 And e.ColumnIndex > -1 Then
            Dim cel As DataGridViewCell = Me(e.ColumnIndex, e.RowIndex)
            If TypeOf (cel.OwningColumn) Is DataGridViewSingleRadioButtonColumn AndAlso _
                    cel.FormattedValue.ToString().Length = 0 Then
                ' Blanking every row first keeps at most one non-empty cell, which is the single
                ' checked radio.
                For i As Integer = 0 To RowCount - 1
                    Me(e.ColumnIndex, i).Value = String.Empty
                Next

                cel.Value = "Selected"
            End If
        End If

        MyBase.OnCellClick(e)
    End Sub

    Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex > -1 AndAlso e.ColumnIndex > -1 AndAlso _
                TypeOf Columns(e.ColumnIndex) Is DataGridViewSingleRadioButtonColumn Then

            e.PaintBackground(e.CellBounds, True)
            DataGridViewSingleRadioButtonColumn.Paint(e.Graphics, e.CellBounds, e.FormattedValue.ToString().Length > 0)
            ' Handled suppresses the default text drawing, so the stored marker never shows beside
            ' the radio.
            e.Handled = True
        End If
        MyBase.OnCellPainting(e)
    End Sub

#End Region

End Class

End Namespace
