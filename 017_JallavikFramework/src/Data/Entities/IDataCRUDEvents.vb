' Defines a contract for raising after-new-item, after-update and after-sync events, each with
' cancelable args typed to the entity, plus a Boolean-returning On method for each.
Namespace Jallavik.Framework.Data.Entities
   Public Interface IDataCRUDEvents(Of TEntityBase As EntityBase)


      Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityBase))

      Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityBase))

      Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityBase))

      Function OnAfterNewItem(ByVal item As TEntityBase) As Boolean

      Function OnAfterUpdate(ByVal item As TEntityBase) As Boolean

      Function OnAfterSync(ByVal item As TEntityBase) As Boolean


   End Interface


End Namespace
