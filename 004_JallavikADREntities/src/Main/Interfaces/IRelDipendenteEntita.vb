' Links an employee to an entity; GUIDP_Entita is the second column (order 1) of a composite key
' the implementer completes.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.Framework.Data.Entities

Namespace Main.Interfaces

	Public Interface IRelDipendenteEntita(Of TEntity As EntityBase)

#Region " Properties "
		<Key(), Column(Order:=1)> Property GUIDP_Entita As Guid
		Property Entita As TEntity

#End Region

	End Interface

End Namespace
