' Entities that carry a state code; DeleteErrorCode is NotMapped, so it is computed and never
' stored as a column.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Main.Interfaces

	Public Interface IStateEntity

#Region " Properties "
		Property Stato As String

#End Region

#Region " Abstract methods "
		<NotMapped()> ReadOnly Property DeleteErrorCode As Integer

#End Region

	End Interface

End Namespace
