' Declares three after-events (new item, update, sync) for one entity type. Each event carries the
' item in a generic CancelEventArgs and is paired with an On method that takes the item and
' returns a Boolean.
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework

Namespace Entities
	Public Interface IDataCRUDEvents(Of TEntityBase As EntityBase)

		Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityBase))

		Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityBase))

		Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityBase))

		Function OnAfterNewItem(ByVal item As TEntityBase) As Boolean

		Function OnAfterUpdate(ByVal item As TEntityBase) As Boolean

		Function OnAfterSync(ByVal item As TEntityBase) As Boolean
	End Interface
End Namespace
