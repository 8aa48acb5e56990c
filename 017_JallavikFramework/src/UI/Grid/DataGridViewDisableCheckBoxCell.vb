' Provides a DataGridView check-box cell that can be shown disabled, either through its own flag
' or because its value matches one of two configured disabled values. Paint asks Enabled on each
' repaint and draws either a greyed box or the normal base cell. Clone carries the state over to
' cells built from a template.
Namespace Jallavik.Framework.UI.Grid
''' <summary>
''' Cella con CheckBox disabilitabile.
''' </summary>
Public Class DataGridViewDisableCheckBoxCell
	Inherits DataGridViewCheckBoxCell

	Dim enabledValue As Boolean
	Dim objFalseDisabledValue As Object = Nothing
	Dim objTrueDisabledValue As Object = Nothing

#Region " Proprietà "

	''' <summary>
	''' Returns False when the flag is off. Otherwise, if both disabled values are set and the cell
	''' is in a row with a non-null value, the cell is disabled when Value equals either one.
	''' Example: with "N" and "S" as the disabled values, Value "S" gives False and Value "X" gives
	''' True.
	''' </summary>
	Public Overloads Property Enabled() As Boolean
		Get
			If Not enabledValue Then
				Return False
			End If

			' A negative RowIndex or a null/DBNull value skips the value test.
			If FalseDisabledValue Is Nothing OrElse _
			TrueDisabledValue Is Nothing OrElse _
			Me.RowIndex < 0 OrElse _
			Me.Value Is Nothing OrElse _
			Me.Value Is DBNull.Value Then

				Return enabledValue
			End If

			Return Not (Me.Value = FalseDisabledValue Or Me.Value = TrueDisabledValue)
		End Get
		Set(ByVal Value As Boolean)
			enabledValue = Value
		End Set
	End Property

	Public Property FalseDisabledValue() As Object
		Get
			Return objFalseDisabledValue
		End Get
		Set(ByVal value As Object)
			objFalseDisabledValue = value
		End Set
	End Property

	Public Property TrueDisabledValue() As Object
		Get
			Return objTrueDisabledValue
		End Get
		Set(ByVal value As Object)
			objTrueDisabledValue = value
		End Set
	End Property

#End Region ' Proprietà "

	Public Sub New()
		enabledValue = True
	End Sub

#Region " Public "

	''' <summary>
	''' Copies the computed Enabled, not the raw flag, so a cell disabled by its value yields a
	''' clone whose own flag is False.
	''' </summary>
	Public Overrides Function Clone() As Object
		Dim dataGridViewCell As DataGridViewDisableCheckBoxCell = CType(MyBase.Clone(), DataGridViewDisableCheckBoxCell)
		dataGridViewCell.Enabled = Enabled
		dataGridViewCell.FalseDisabledValue = FalseDisabledValue
		dataGridViewCell.TrueDisabledValue = TrueDisabledValue
		Return dataGridViewCell
	End Function

#End Region ' Public

#Region " Protetti "

	Protected Overrides Sub Paint( _
	ByVal graphics As System.Drawing.Graphics, _
	ByVal clipBounds As System.Drawing.Rectangle, _
	ByVal cellBounds As System.Drawing.Rectangle, _
	ByVal rowIndex As Integer, _
	ByVal elementState As DataGridViewElementStates, _
	ByVal value As Object, _
	ByVal formattedValue As Object, _
	ByVal errorText As String, _
	ByVal cellStyle As DataGridViewCellStyle, _
	ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, _
	ByVal paintParts As DataGridViewPaintParts)

		If Not (Enabled) Then

			If (paintParts And DataGridViewPaintParts.Background) = DataGridViewPaintParts.Background Then
				Dim cellBackground As SolidBrush = New SolidBrush(cellStyle.BackColor)
				graphics.FillRectangle(cellBackground, cellBounds)
				cellBackground.Dispose()
			End If

			If (paintParts And DataGridViewPaintParts.Border) = DataGridViewPaintParts.Border Then
				PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
			End If

			' Silver covers the whole cell, including the background and border just painted.
			graphics.FillRectangle(Brushes.Silver, cellBounds)
			' Starts from all button states and clears Checked unless both disabled values are set
			' and Value equals TrueDisabledValue. Without both values the box is drawn unchecked
			' whatever the value.
			Dim editingCheckBoxState As ButtonState = ButtonState.All
			If Not (Me.Value Is Nothing) Then
				If FalseDisabledValue IsNot Nothing And TrueDisabledValue IsNot Nothing Then
					If Me.Value <> TrueDisabledValue Then
						editingCheckBoxState = editingCheckBoxState And (Not (ButtonState.Checked))
					End If
				Else
					editingCheckBoxState = editingCheckBoxState And (Not (ButtonState.Checked))
				End If
			Else
				editingCheckBoxState = editingCheckBoxState And (Not (ButtonState.Checked))
			End If

			' Draws a fixed 16x16 box placed by the content bounds, shifted 2 pixels left.
			ControlPaint.DrawCheckBox(graphics, cellBounds.X + ContentBounds.X - 2, cellBounds.Y + ContentBounds.Y, 16, 16, editingCheckBoxState)

		Else

			MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

		End If

	End Sub

#End Region ' Protetti

End Class
End Namespace
