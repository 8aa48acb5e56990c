' Fills a tree node's children from an array of EntityBase items that subscribers supply through
' the cancellable DataSyncing event. proProcessChildrenInternal gets the array from OnDataSyncing
' and matches each item to an existing child by GUID. It syncs matched children and inserts new
' ones at the item's position. All children touched in a pass share one timestamp, which goes to
' proCleanNode with the count of unmatched children. Handlers are kept in an EventHandlerList
' under EVENT_SYNC, which can be shared with the model already attached to a root node.
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Interfaces
Imports Jallavik.Framework.Data.Entities

Namespace Core.UI.Tree.Models

  Public Class BaseTreeModelEntityBase
    Inherits AbstractBaseTreeModelEventHelper
    Implements ITreeModelEventHelperEntityBase


    Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) _
      Implements ITreeModelEventHelperEntityBase.DataSyncing
      AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
        Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
        ' The first handler is added through EventHandlerList.AddHandler. Later ones are merged
        ' with Delegate.Combine and stored back under EVENT_SYNC.
        If (eInvoke Is Nothing) Then Me.Events.AddHandler(EVENT_SYNC, value) Else Me.Events(EVENT_SYNC) = DirectCast(System.Delegate.Combine(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
      End AddHandler
      RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
        Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
        ' Once a delegate is stored, removal goes through Delegate.Remove and the result is
        ' written back under the same key.
        If (eInvoke Is Nothing) Then Me.Events.RemoveHandler(EVENT_SYNC, value) Else Me.Events(EVENT_SYNC) = DirectCast(System.Delegate.Remove(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
      End RemoveHandler
      RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs)
        Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
        If (eInvoke Is Nothing = False) Then Call eInvoke.Invoke(sender, e)
      End RaiseEvent
    End Event

    Friend Overloads Function OnDataSyncing(nNode As BaseNode) As EntityBase() _
      Implements ITreeModelEventHelperEntityBase.OnDataSyncing

      ' Returns Nothing unless an event list exists and a handler is registered under EVENT_SYNC.
      ' A cancelled event also yields Nothing, whatever SourceEntities holds.
      If (Me._events IsNot Nothing) AndAlso (Me.Events(EVENT_SYNC) IsNot Nothing) Then
        Dim e As BaseTreeModelDataSyncingCancelEventArgs = If(
          nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs, New BaseTreeModelDataSyncingCancelEventArgs(nNode))
        RaiseEvent DataSyncing(Me, e)
        If e.Cancel Then
          Return Nothing
        Else
          Return e.SourceEntities
        End If
      Else
        Return Nothing
      End If
    End Function

    Protected Overrides Function proProcessChildrenInternal(ByRef nParent As BaseNode) As System.Collections.IEnumerable
      Dim oItems As EntityBase() = Me.OnDataSyncing(nParent)
      ' Nothing and an empty array are treated alike: the else branch calls the one-argument
      ' proCleanNode overload and returns Nothing.
      If (oItems IsNot Nothing) AndAlso (oItems.Length > 0) Then
        Dim iNewIndex As Integer = 0
        Dim dtNow As DateTime = Now
        ' Counts down once per matched child, so the value passed to proCleanNode is the number of
        ' existing children that had no item.
        Dim iDeleted As Integer = nParent.Nodes.Count
        For Each oItem As EntityBase In oItems
          Dim uID As Guid = oItem.GUID
          Dim nChild As BaseNode = Me.proFindNodeByGUID(nParent, uID, False)
          If (nChild Is Nothing) Then
            Dim sGroupName = nParent.GroupName
            nChild = Factory.Create(oItem)
            nChild.Model = Me
            nChild.UltimoAggiornamento = dtNow
            ' Only new children are placed by item index, and existing ones are never moved. With
            ' children A,B and items C,A, C goes in at 0 to give C,A,B, A stays put, and iDeleted
            ' ends at 1 for B.
            nParent.InsertChild(iNewIndex, nChild, True)
          Else
            ' Strongly typed nodes use Sync, and any other node falls back to SyncObject. Unlike
            ' the DbDataReader model, syncing runs on every match with no modification-date check.
            If (TypeOf nChild Is BaseNode(Of EntityBase)) Then
              DirectCast(nChild, BaseNode(Of EntityBase)).Sync(oItem)
            Else
              nChild.SyncObject(oItem)
            End If
            nChild.UltimoAggiornamento = dtNow
            iDeleted -= 1
          End If
          iNewIndex += 1
        Next
        Me.proCleanNode(nParent, dtNow, iDeleted)
        Return nParent.Nodes
      Else
        Me.proCleanNode(nParent)
        Return Nothing
      End If
    End Function

    Public Sub New(sRootGroupNameNEW As String)
      MyClass.New(New BaseNode(sRootGroupNameNEW), Nothing)
    End Sub
    Public Sub New(nRootNEW As BaseNode)
      ' Reuses the event list of the root's current model when that model is an
      ' ITreeModelEventHelper, so handlers registered on it also fire here; otherwise no list is
      ' passed.
      MyClass.New(nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing _
                               AndAlso TypeOf nRootNEW.Model Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
    End Sub
    Public Sub New(sRootGroupNameNEW As String, cEventsNEW As System.ComponentModel.EventHandlerList)
      MyClass.New(New BaseNode(sRootGroupNameNEW), cEventsNEW)
    End Sub
    Public Sub New(nRootNEW As BaseNode, cEventsNEW As System.ComponentModel.EventHandlerList)
      ' Every constructor ends here, handing the root and the event list to the base class.
      MyBase.New(nRootNEW, cEventsNEW)
    End Sub

  End Class

End Namespace
