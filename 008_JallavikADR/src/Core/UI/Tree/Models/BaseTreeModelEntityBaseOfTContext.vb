' Generic variant of the EntityBase tree model, bound to an Entity Framework DbContext type.
' OnDataSyncing raises the cancellable DataSyncing event carrying the node and a caller-supplied
' context, so handlers can read entities through that context. Unless the event is cancelled,
' OnDataSyncing returns the handlers' SourceEntities. The model also keeps a DbContextFactory for
' TContext, which the constructors set and only subclasses can replace. Handlers are stored under
' EVENT_SYNC in the shared EventHandlerList.
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Core.UI.Tree.Models

  Partial Public Class BaseTreeModelEntityBase(Of TContext As System.Data.Entity.DbContext)
	Inherits AbstractBaseTreeModelEventHelper
	Implements ITreeModelEventHelperEntityBase(Of TContext)

	Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) _
	  Implements ITreeModelEventHelperEntityBase(Of TContext).DataSyncing
	  AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
		Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
		' The first handler is added through EventHandlerList.AddHandler. Later ones are combined
		' with the stored delegate and written back under EVENT_SYNC.
		If (eInvoke Is Nothing) Then Me.Events.AddHandler(EVENT_SYNC, value) Else Me.Events(EVENT_SYNC) = DirectCast(System.Delegate.Combine(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
	  End AddHandler
	  RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
		Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
		' Once a delegate is stored, removal uses Delegate.Remove and stores the result under the
		' same key.
		If (eInvoke Is Nothing) Then Me.Events.RemoveHandler(EVENT_SYNC, value) Else Me.Events(EVENT_SYNC) = DirectCast(System.Delegate.Remove(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
	  End RemoveHandler
	  RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs(Of TContext))
		Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
		If (eInvoke Is Nothing = False) Then Call eInvoke.Invoke(sender, e)
	  End RaiseEvent
	End Event

	''' <summary>
	''' The context comes from the caller rather than from DbContextFactory, and it is handed to
	''' handlers unchanged.
	''' </summary>
	Friend Overloads Function OnDataSyncing(nNode As BaseNode, cContext As TContext) As EntityBase() _
	  Implements ITreeModelEventHelperEntityBase(Of TContext).OnDataSyncing

	  ' With no event list or no registered handler, nobody can supply entities, so Nothing is
	  ' returned.
	  If (Me._events IsNot Nothing) AndAlso (Me.Events(EVENT_SYNC) IsNot Nothing) Then
		' The context goes into the event args in both branches; only the node is optional.
		Dim e As BaseTreeModelDataSyncingCancelEventArgs(Of TContext) = If(
		  nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs(Of TContext)(cContext), New BaseTreeModelDataSyncingCancelEventArgs(Of TContext)(nNode, cContext))
		RaiseEvent DataSyncing(Me, e)
		' A cancelled event yields Nothing even when a handler filled SourceEntities.
		If e.Cancel Then
		  Return Nothing
		Else
		  Return e.SourceEntities
		End If
	  Else
		Return Nothing
	  End If
	End Function

	''' <summary>
	''' Publicly readable, but only this class and its subclasses can replace the factory.
	''' </summary>
	Public Overridable Property DbContextFactory As DbContextFactory(Of TContext)
	  Get
		Return Me.cDbContextFactory
	  End Get
	  Protected Set(value As DbContextFactory(Of TContext))
		Me.cDbContextFactory = value
	  End Set
	End Property



	Public Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), sRootGroupNameNEW As String)
	  MyClass.New(cDbContextFactoryNEW, New BaseNode(sRootGroupNameNEW), Nothing)
	End Sub
	Public Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), nRootNEW As BaseNode)
	  ' Reuses the event list of the root's current model when that model is an
	  ' ITreeModelEventHelper, so handlers registered there are shared; otherwise no list is
	  ' passed.
	  MyClass.New(cDbContextFactoryNEW, nRootNEW,
				  If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing AndAlso
					 TypeOf nRootNEW.Model Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
	End Sub
	Public Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), sRootGroupNameNEW As String, cEventsNEW As System.ComponentModel.EventHandlerList)
	  MyClass.New(cDbContextFactoryNEW, New BaseNode(sRootGroupNameNEW), cEventsNEW)
	End Sub
	''' <summary>
	''' Every constructor ends here. The factory is stored only after the base constructor returns,
	''' so anything the base constructor runs sees the property still unset.
	''' </summary>
	Public Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), nRootNEW As BaseNode, cEventsNEW As System.ComponentModel.EventHandlerList)
	  MyBase.New(nRootNEW, cEventsNEW)
	  Me.cDbContextFactory = cDbContextFactoryNEW
	End Sub

  End Class

End Namespace
