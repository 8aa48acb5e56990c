' Defines the grid column whose cells draw the ADR panel. The constructor installs a
' DataGridViewPannelloCell template and makes the column read-only. The column carries the Kemler
' and ONU texts, plus a bold Courier New font and a centred string format that are each built on
' first read. The cell's Paint method reads these four members from its owning column, so every
' row in the column draws the same two codes.
Namespace Core.UI
	''' <summary>
	''' Colonna per la tabella componenti che raffigura il "Pannello" standard adr
	''' </summary>
	Public Class DataGridViewPannelloColumn
		Inherits DataGridViewColumn
		Public Sub New()
			Dim cell As DataGridViewCell = New DataGridViewPannelloCell()
			Dim ch As DataGridViewColumnHeaderCell = New DataGridViewColumnHeaderCell()
			Me.HeaderCell = ch
			Me.CellTemplate = cell
			Me.ReadOnly = True
		End Sub

		Public Overrides Property CellTemplate As DataGridViewCell
			Get
				Return MyBase.CellTemplate
			End Get
			Set(ByVal value As DataGridViewCell)
				' A Nothing template is passed through to the base unchecked. Any other template
				' is type-checked, and a rejected one throws InvalidCastException before the base
				' template is touched.
				If value IsNot Nothing AndAlso Not value.GetType().IsAssignableFrom(GetType(DataGridViewPannelloCell)) Then
					Throw New InvalidCastException("Must be a DataGridViewPannelloCell")
				End If
				MyBase.CellTemplate = value
			End Set
		End Property

		Private fntPannello As Font
		Public ReadOnly Property FontPannello() As Font
			Get
				If fntPannello Is Nothing Then
					' Built on the first read and then reused by every cell paint in this column,
					' instead of allocating a font on each Paint call.
					fntPannello = New Font("Courier New", 27.75F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
				End If
				Return fntPannello
			End Get
		End Property

		Private fmtFormat As StringFormat
		Public ReadOnly Property FormatPannello() As StringFormat
			Get
				If fmtFormat Is Nothing Then
					fmtFormat = New StringFormat
					' Horizontal centring works because the cell draws the text at half the cell
					' width. Near line alignment makes the Y value the top of the text.
					fmtFormat.Alignment = StringAlignment.Center
					fmtFormat.LineAlignment = StringAlignment.Near
				End If
				Return fmtFormat
			End Get
		End Property

		Private sONU As String
		Public Property ONU() As String
			Get
				Return sONU
			End Get
			Set(ByVal value As String)
				sONU = value
			End Set
		End Property

		Private sKemler As String
		Public Property Kemler() As String
			Get
				Return sKemler
			End Get
			Set(ByVal value As String)
				sKemler = value
			End Set
		End Property

	End Class
End Namespace
