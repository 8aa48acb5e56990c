Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.Framework.Data.Entities

Namespace Main.Interfaces

	Public Interface IRelEntitaIndirizzo(Of TEntity As EntityBase)

#Region " Properties "
		''' <summary>
		''' Order 0 puts the entity key first, unlike the other relation interfaces.
		''' </summary>
		<Key(), Column(Order:=0)> Property GUIDP_Entita As Guid
		Property Entita As TEntity

#End Region

	End Interface

End Namespace
