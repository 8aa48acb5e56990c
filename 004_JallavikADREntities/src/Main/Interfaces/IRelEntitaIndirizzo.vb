' Links an entity to an address; here GUIDP_Entita is the first key column (order 0), not the
' second as in the company and employee links.
Imports System.ComponentModel.DataAnnotations
Imports System.ComponentModel.DataAnnotations.Schema
Imports Jallavik.Framework.Data.Entities

Namespace Main.Interfaces

	Public Interface IRelEntitaIndirizzo(Of TEntity As EntityBase)

#Region " Properties "
		<Key(), Column(Order:=0)> Property GUIDP_Entita As Guid
		Property Entita As TEntity
		Property GUIDP_Indirizzo As Guid
		Property DS As String
		Property Ordine As Byte
		ReadOnly Property DSComplete As String
		Property Indirizzo As Indirizzo

#End Region

	End Interface

End Namespace
