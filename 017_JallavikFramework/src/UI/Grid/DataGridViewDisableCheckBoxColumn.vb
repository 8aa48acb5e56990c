' Supplies a check-box column whose cells are DataGridViewDisableCheckBoxCell and forwards both
' disabled values to its cell template. New cells then receive them through that cell's Clone.
Namespace Jallavik.Framework.UI.Grid
Public Class DataGridViewDisableCheckBoxColumn
	Inherits DataGridViewCheckBoxColumn

	Dim objFalseDisabledValue As Object = Nothing
	Dim objTrueDisabledValue As Object = Nothing

#Region " Proprietà "

	Public Property FalseDisabledValue() As Object
		Get
			Return objFalseDisabledValue
		End Get
		Set(ByVal value As Object)
			objFalseDisabledValue = value
			' The cast requires CellTemplate to still be a DataGridViewDisableCheckBoxCell,
			' otherwise it throws.
			CType(Me.CellTemplate, DataGridViewDisableCheckBoxCell).FalseDisabledValue = value
		End Set
	End Property

	Public Property TrueDisabledValue() As Object
		Get
			Return objTrueDisabledValue
		End Get
		Set(ByVal value As Object)
			objTrueDisabledValue = value
			CType(Me.CellTemplate, DataGridViewDisableCheckBoxCell).TrueDisabledValue = value
		End Set
	End Property

#End Region ' Proprietà

	Public Sub New()
		' Inizializzo il template della cella
		CellTemplate = New DataGridViewDisableCheckBoxCell()
	End Sub

End Class
End Namespace
