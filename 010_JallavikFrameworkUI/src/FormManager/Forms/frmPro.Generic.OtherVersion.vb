' A generic data-bound form that ties a base `frmPro` to an Entity Framework `DbContext` and one
' current entity. `Context` is created lazily from the connection key and is disposed by this form
' only when the form created it. `Parameters` can instead hand in a shared context and current
' item before anything reads `Context`. `NewItem`, `Sync` and `UpdateItem` run the base logic and
' then raise a cancelable after-event, whose result decides whether controls are bound or the form
' stays modified. `RollBack` reverts every tracked change that a handler does not cancel.
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Linq

Namespace FormManager.Forms

	Public Class frmPro(Of TEntityBase As EntityBase, TContext As DbContext)
		Inherits frmPro
		Implements IDataCRUDEvents(Of TEntityBase), Data.Entities.IDataCRUDProperties(Of TEntityBase, TContext)


		''' <summary>
		''' Raises the event only when a handler is registered; with none the step counts as
		''' accepted. Otherwise the result is the inverse of `Cancel`, so any handler setting
		''' `Cancel` makes this return False. `OnAfterSync`, `OnAfterUpdate` and
		''' `OnRollBackingEntity` follow the same pattern.
		''' </summary>
		Protected Shadows Overridable Function OnAfterNewItem(ByVal item As TEntityBase) As Boolean
			If Not Events("eAfterNewItem") Is Nothing Then
				Dim e As New CancelEventArgs(Of TEntityBase)(item)
				RaiseEvent eAfterNewItem(Me, e)
				Return Not e.Cancel()
			Else
				Return True
			End If
		End Function

		Private Function IDataCRUDEvents_OnAfterNewItem(ByVal item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterNewItem
			Return OnAfterNewItem(item)
		End Function

		''' <summary>
		''' Handlers are stored in the component's `Events` list under a string key, and `Shadows`
		''' hides any base member of the same name. The After* hooks test that same key to skip
		''' building event args when nobody listens.
		''' </summary>
		Public Shadows Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityBase))
			' sender , e
			AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.AddHandler("eAfterNewItem", value)
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.RemoveHandler("eAfterNewItem", value)
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, e As CancelEventArgs(Of TEntityBase))
				Dim oHandler = CType(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
				If oHandler IsNot Nothing Then oHandler.Invoke(sender, e)
			End RaiseEvent
		End Event

		Protected Overridable Function OnAfterSync(ByVal item As TEntityBase) As Boolean
			If Not Events("eAfterSync") Is Nothing Then
				Dim e As New CancelEventArgs(Of TEntityBase)(item)
				RaiseEvent eAfterSync(Me, e)
				Return Not e.Cancel()
			Else
				Return True
			End If
		End Function

		Private Function IDataCRUDEvents_OnAfterSync(ByVal item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterSync
			Return OnAfterSync(item)
		End Function

		Public Shadows Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityBase))
			' sender , e
			AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.AddHandler("eAfterSync", value)
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.RemoveHandler("eAfterSync", value)
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, e As CancelEventArgs(Of TEntityBase))
				Dim oHandler = CType(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
				If oHandler IsNot Nothing Then oHandler.Invoke(sender, e)
			End RaiseEvent
		End Event

		Protected Overridable Function OnAfterUpdate(ByVal item As TEntityBase) As Boolean
			If Not Events("eAfterUpdate") Is Nothing Then
				Dim e As New CancelEventArgs(Of TEntityBase)(item)
				RaiseEvent eAfterUpdate(Me, e)
				Return Not e.Cancel()
			Else
				Return True
			End If
		End Function

		Private Function IDataCRUDEvents_OnAfterUpdate(ByVal item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterUpdate
			Return OnAfterUpdate(item)
		End Function

		Public Shadows Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityBase))
			' sender , e
			AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.AddHandler("eAfterUpdate", value)
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
				Events.RemoveHandler("eAfterUpdate", value)
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, e As CancelEventArgs(Of TEntityBase))
				Dim oHandler = CType(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
				If oHandler IsNot Nothing Then oHandler.Invoke(sender, e)
			End RaiseEvent
		End Event

#Region "IC"
		''' <summary>
		''' Connection Key for manage different connection string in case of Multi-Tenant Project
		''' </summary>
		Protected sConnectionKey As String
		''' <summary>
		''' `ConnectionKey` selects which connection manager supplies a new context. It is set in
		''' the constructor from the application's current key and can be replaced through
		''' `Parameters`.
		''' </summary>
		Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
			Get
				Return sConnectionKey
			End Get
			Protected Set(ByVal value As String)
				sConnectionKey = value
			End Set
		End Property
		''' <summary>
		''' EntityType of the Form.
		''' BIC( Business Important Class )
		'''  </summary> 
		Private cContext As TContext
		Public Overridable Property Context() As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
			Get
				' First read with no context assigned creates one from the connection key's
				' factory. The form then owns it: `MustDisposeContext` becomes True, so
				' `Parameters` will no longer swap in a shared context and `Dispose` will release
				' it.
				If cContext Is Nothing Then ' this class is the RootContext
					cContext = BaseApp.Current.ConnectionMan(ConnectionKey).DbContextFactory.Create()
					MustDisposeContext = True
				End If
				Return cContext
			End Get
			Protected Set(ByVal value As TContext)
				' Assigning the same instance is a no-op. Replacing a context disposes the old one
				' only if this form created it; a context received from elsewhere is left to its
				' owner.
				If cContext IsNot value Then
					If cContext IsNot Nothing Then
						If MustDisposeContext Then
							cContext.Dispose()
							MustDisposeContext = False
						End If
					End If
					cContext = value
				End If
			End Set
		End Property
		''' <summary>
		''' Current Item in the Form
		''' IC( Important Class )
		''' </summary>
		Private cCurrent As TEntityBase
		Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
			Get
				Return cCurrent
			End Get
			Protected Set(ByVal value As TEntityBase)
				cCurrent = value
				' Setting the item also rebinds the binding source, so controls show the new
				' entity at once.
				Me.Source.DataSource = value
			End Set
		End Property

#End Region

		Protected Overridable Function OnRollBackingEntity(ByVal item As DbEntityEntry) As Boolean
			If Not Me.Events("eRollBackingEntity") Is Nothing Then
				Dim e As New CancelEventArgs(Of DbEntityEntry)(item)
				RaiseEvent eRollBackingEntity(Me, e)
				Return Not e.Cancel()
			Else
				Return True
			End If
		End Function

		Public Custom Event eRollBackingEntity As EventHandler(Of CancelEventArgs(Of DbEntityEntry))
			' sender , e
			AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
				Me.Events.AddHandler("eRollBackingEntity", value)
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
				Me.Events.RemoveHandler("eRollBackingEntity", value)
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, e As CancelEventArgs(Of DbEntityEntry))
				Dim oHandler = CType(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
				If oHandler IsNot Nothing Then oHandler.Invoke(sender, e)
			End RaiseEvent
		End Event

		<Browsable(False)>
		<Localizable(False)>
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Overrides Property isModi As Boolean
			Get
				' The form counts as modified if the base flag is set or the context tracks
				' pending changes. Reading this property creates a context if none exists yet.
				Dim boIsModi = MyBase.isModi
				If Not boIsModi Then
					boIsModi = Me.Context.ChangeTracker.HasChanges()
				End If

				Return boIsModi
			End Get
			Protected Set(value As Boolean)
				MyBase.isModi = value
			End Set
		End Property

		<Browsable(False)>
		<Localizable(False)>
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Overrides Property Parameters As FormManager.Events.OpenProFormEventArgs
			Get
				Return MyBase.Parameters
			End Get
			Protected Friend Set(value As FormManager.Events.OpenProFormEventArgs)
				MyBase.Parameters = value
				' Adopts the caller's context only while the form has not created its own. The
				' connection key is always copied, and the current item is copied when it is not
				' Nothing.
				If TypeOf (value) Is IDataCRUDProperties(Of TEntityBase, TContext) Then
					Dim cMod = DirectCast(value, IDataCRUDProperties(Of TEntityBase, TContext))
					Me.ConnectionKey = cMod.ConnectionKey
					If cMod.Context IsNot Nothing And Not MustDisposeContext Then
						Me.Context = cMod.Context
					End If
					If cMod.Current IsNot Nothing Then
						Me.Current = cMod.Current
					End If
				End If
			End Set
		End Property

		Protected Overridable Property MustDisposeContext() As Boolean
			Get
				Return boMustDisposeContext
			End Get
			Set(ByVal value As Boolean)
				boMustDisposeContext = value
			End Set
		End Property
		Private boMustDisposeContext As Boolean


#Region " Methods "

		Protected Overrides Function OnNewItem() As Boolean
			Throw New NotImplementedException() '' <<<< QUESTO METODO NON VA MAI CHIAMATO
		End Function

		Protected Overrides Function OnSync() As Boolean
			Throw New NotImplementedException() '' <<<< QUESTO METODO NON VA MAI CHIAMATO
		End Function

		Protected Overrides Function OnUpdate() As Boolean
			' Returns False without saving when there is no current item. Any exception from
			' `SaveChanges` propagates to the caller.
			Dim boReturnValue As Boolean = False
			If Me.Current IsNot Nothing Then
				Me.Context.SaveChanges()
				boReturnValue = True
			End If
			Return boReturnValue
		End Function

		Public Overrides Function NewItem() As Boolean
			' When `Current` was already supplied, for example through `Parameters`, base creation
			' is skipped and only the after-event runs. When the base call fails, `isSync` keeps
			' its previous value.
			If Me.Current Is Nothing Then
				If MyBase.NewItem() Then
					Me.isSync = Me.OnAfterNewItem(Me.Current)
				End If
			Else
				Me.isSync = Me.OnAfterNewItem(Me.Current)
			End If
			' Controls are bound only when the after-event was not cancelled.
			If Me.isSync Then proBindControls()
			Return Me.isSync
		End Function

		''' <summary>
		''' Same flow as `NewItem`: the base sync runs only when no current item exists, then the
		''' cancelable after-sync decides binding.
		''' </summary>
		Public Overrides Function Sync() As Boolean
			If Me.Current Is Nothing Then
				If MyBase.Sync() Then
					Me.isSync = Me.OnAfterSync(Me.Current)
				End If
			Else
				Me.isSync = Me.OnAfterSync(Me.Current)
			End If

			If Me.isSync Then proBindControls()
			Return Me.isSync
		End Function
		Public Overrides Function UpdateItem() As Boolean
			If MyBase.UpdateItem Then
				' A cancelled after-update leaves the form marked modified, so this returns False.
				' Because `isModi` also consults the change tracker, pending tracked changes make
				' the result False as well.
				Me.isModi = Not Me.OnAfterUpdate(Me.Current)
			End If
			Return Not Me.isModi
		End Function

		''' <summary>
		''' False when the base rollback fails, a handler cancels an entry or an exception is logged
		''' (it is not thrown); entries already reverted stay reverted.
		''' </summary>
		Public Overrides Function RollBack() As Boolean
			Dim boResult As Boolean = True
			Try
				boResult = MyBase.RollBack()
				Dim oEntries = Me.Context.ChangeTracker.Entries()
				' Each entry is asked through `OnRollBackingEntity` first. A cancelled entry keeps
				' its state and only flips the result to False; the remaining entries are still
				' reverted.
				Dim oEntitiesToRollBack = oEntries.Where(Function(x) x.State <> EntityState.Unchanged).ToList() 'Save them here to avoid a "Collection was modified" error
				For Each oEntry In oEntitiesToRollBack
					If Not Me.OnRollBackingEntity(oEntry) Then boResult = False : Continue For ' Check for Stop Event
					Select Case oEntry.State
						' Added entities are detached rather than deleted, so they simply
						' disappear from the context.
						Case EntityState.Added
							oEntry.State = EntityState.Detached
						Case EntityState.Modified
							' Original values are copied back before marking the entry Unchanged,
							' so the in-memory entity matches the database again.
							oEntry.CurrentValues.SetValues(oEntry.OriginalValues)
							oEntry.State = EntityState.Unchanged
						Case EntityState.Deleted
							oEntry.State = EntityState.Unchanged
					End Select
				Next
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				boResult = False
			End Try
			Return boResult
		End Function


		Protected Overrides Sub Dispose(ByVal disposing As Boolean)
			MyBase.Dispose(disposing)

			If disposing Then
				' Only a context this form created is disposed; a shared context passed in through
				' `Parameters` is not.
				If MustDisposeContext AndAlso cContext IsNot Nothing Then cContext.Dispose()
			End If
		End Sub
#End Region

		Protected Sub New()
			' In design mode `BaseApp.Current` is not consulted and the key is left empty.
			If Not BaseApp.DesignMode Then
				sConnectionKey = BaseApp.Current.ConnectionKey
			Else
				sConnectionKey = String.Empty
			End If
			cContext = Nothing
			cCurrent = Nothing
			boMustDisposeContext = False
		End Sub

	End Class

End Namespace
