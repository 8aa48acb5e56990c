' Exposes a context, the current entity and a connection key string for one DbContext type.
Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities

Namespace Entities
	Public Interface IDataCRUDProperties(Of TEntityBase As EntityBase, TContext As DbContext)

		Property Context As TContext
		Property Current As TEntityBase
		Property ConnectionKey As String

	End Interface
End Namespace
