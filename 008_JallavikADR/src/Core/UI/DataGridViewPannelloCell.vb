Namespace Core.UI
	''' <summary>
	''' Cella per la colonna "Pannello" della tabella dei componenti.  E' disegnata in modo da mostrare il pannello arancione 
	''' adr. Se le Mancano informazioni aggiuntive mostra pannelli standard.
	''' </summary>
	Public Class DataGridViewPannelloCell
		Inherits DataGridViewCell

		Public Sub New()
			MyBase.New()
		End Sub

		Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
			' The base paint runs first, then the whole cell is covered by the composed bitmap and
			' the border is repainted on top.
			' The content is the bitmap below: Mono's base cell would also draw a text content of its own, and throws doing so.
			MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts And Not DataGridViewPaintParts.ContentForeground)

			Dim g As Graphics
			Dim imgTmp As Image
			' The off-screen bitmap is the cell's own size, so drawing it into cellBounds does not
			' stretch it.
			imgTmp = New Bitmap(cellBounds.Width, cellBounds.Height)
			g = Graphics.FromImage(imgTmp)
			' An unselected cell is always white, whatever cellStyle.BackColor says.
			If (cellState And DataGridViewElementStates.Selected) <> DataGridViewElementStates.Selected Then
				g.Clear(Color.White)
			Else
				g.Clear(cellStyle.SelectionBackColor)
			End If


			Dim xImg As Integer
			Dim yImg As Integer
			Dim xFontTop As Integer
			Dim yFontTop As Integer
			Dim yFontBottom As Integer
			' Nothing gives a blank cell, 1 a plain plate, 2 a plate with numbers, and any other
			' value a blank cell.
			If value IsNot Nothing Then
				'Pannello senza informazioni
				xImg = CInt((cellBounds.Width - My.Resources.Pannello1.Width) / 2)
				' Centres the plate. For a 100x80 cell and a 60x50 image the offset is (20,15).
				' CInt rounds halves to even, so 19.5 becomes 20. Pannello2 is placed using
				' Pannello1's size.
				yImg = CInt((cellBounds.Height - My.Resources.Pannello1.Height) / 2)
				If CType(value, Integer) = 1 Then
					g.DrawImageUnscaled(My.Resources.Pannello1, xImg, yImg)

					'Pannello con informazioni
				ElseIf CType(value, Integer) = 2 Then
					g.DrawImageUnscaled(My.Resources.Pannello2, xImg, yImg)
					' The x value is the cell's midpoint and the format centres on it. The y
					' values are the top of the text: for a height of 80, the top row starts at 0
					' and the bottom row at 45.
					xFontTop = CInt(cellBounds.Width / 2)
					yFontTop = CInt(cellBounds.Height / 2 - 40)
					yFontBottom = CInt(cellBounds.Height / 2 + 5)
					' Kemler and ONU belong to the column, so every row with value 2 shows the
					' same numbers. The cast fails if the owning column is of another type.
					Dim pannelloColumn As DataGridViewPannelloColumn = DirectCast(OwningColumn, DataGridViewPannelloColumn)

					If Not String.IsNullOrEmpty(pannelloColumn.Kemler) Then
						g.DrawString(pannelloColumn.Kemler, pannelloColumn.FontPannello, Brushes.Black, xFontTop, yFontTop, pannelloColumn.FormatPannello)
					End If

					If Not String.IsNullOrEmpty(pannelloColumn.ONU) Then
						g.DrawString(pannelloColumn.ONU, pannelloColumn.FontPannello, Brushes.Black, xFontTop, yFontBottom, pannelloColumn.FormatPannello)
					End If
				End If
			End If

			g.Dispose()
			graphics.DrawImage(imgTmp, cellBounds)
			imgTmp.Dispose()

			PaintBorder(graphics, clipBounds, cellBounds, cellStyle, advancedBorderStyle)
		End Sub

		''' <summary>
		''' The value type is always Integer. The setter ignores what it is given.
		''' </summary>
		Public Overrides Property ValueType() As Type
			Get
				Return GetType(Integer)
			End Get
			Set(ByVal value As Type)
				'DO NOTHING
			End Set
		End Property

		Public Overrides ReadOnly Property FormattedValueType() As Type
			Get
				Return GetType(String)
			End Get
		End Property
	End Class
End Namespace
