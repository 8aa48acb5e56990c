' Fills a tree node's children from rows of a DbDataReader that subscribers hand back through the
' cancellable DataLoading event. proProcessChildrenInternal gets the reader from OnDataLoading and
' matches each row to an existing child by its GUID column. A matched child is reloaded or moved,
' and a new child is created, so that children follow row order. Every child seen in a pass gets
' the same timestamp, which proCleanNode then receives along with the count of unmatched children.
' Handlers live in an EventHandlerList under EVENT_LOAD, and the constructors can take that list
' from the model already attached to a root.
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Interfaces
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities

Namespace Core.UI.Tree.Models

	Public Class BaseTreeModelDbDataReader
	  Inherits AbstractBaseTreeModelEventHelper
	  Implements ITreeModelEventHelperDbDataReader


	  Public Custom Event DataLoading As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) _
		Implements ITreeModelEventHelperDbDataReader.DataLoading
		AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		  Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		  ' The first handler goes through EventHandlerList.AddHandler. Later ones are combined
		  ' into the stored delegate and written back under the same key.
		  If (eInvoke Is Nothing) Then Me.Events.AddHandler(EVENT_LOAD, value) Else Me.Events(EVENT_LOAD) = DirectCast(System.Delegate.Combine(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		End AddHandler
		RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		  Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		  If (eInvoke Is Nothing) Then Me.Events.RemoveHandler(EVENT_LOAD, value) Else Me.Events(EVENT_LOAD) = DirectCast(System.Delegate.Remove(eInvoke, value), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		End RemoveHandler
		RaiseEvent(ByVal sender As ITreeModel, ByVal e As BaseTreeModelDataLoadingCancelEventArgs)
		  Dim eInvoke As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
		  If (eInvoke Is Nothing = False) Then Call eInvoke.Invoke(sender, e)
		End RaiseEvent
	  End Event

	  Friend Overloads Function OnDataLoading(nNode As BaseNode) As System.Data.Common.DbDataReader _
		Implements ITreeModelEventHelperDbDataReader.OnDataLoading

		' Without an event list or a registered handler nobody can supply a reader, so Nothing is
		' returned and the caller skips the refresh.
		If (Me._events IsNot Nothing) AndAlso (Me.Events(EVENT_LOAD) IsNot Nothing) Then
		  Dim e As BaseTreeModelDataLoadingCancelEventArgs = If(
			nNode Is Nothing, New BaseTreeModelDataLoadingCancelEventArgs, New BaseTreeModelDataLoadingCancelEventArgs(nNode))
		  RaiseEvent DataLoading(Me, e)
		  ' A handler that sets Cancel suppresses the reader even if it also assigned one.
		  If e.Cancel Then
			Return Nothing
		  Else
			Return e.DataReader
		  End If
		Else
		  Return Nothing
		End If
	  End Function

	  Protected Overrides Function proProcessChildrenInternal(ByRef nParent As BaseNode) As System.Collections.IEnumerable
		Dim oDBR As System.Data.Common.DbDataReader = Me.OnDataLoading(nParent)
		' A missing or already closed reader leaves the children untouched, and no cleanup runs in
		' that case.
		If Not (oDBR Is Nothing) AndAlso Not oDBR.IsClosed Then
		  Dim iNewIndex As Integer = 0
		  Dim dtNow As DateTime = Now
		  ' Starts at the current child count and drops by one per matched child, so what remains
		  ' is the number of existing children that had no row.
		  Dim iDeleted As Integer = nParent.Nodes.Count
		  While oDBR.Read()
			' Null columns are replaced by Guid.Empty and DateTime.MinValue before the casts.
			Dim uID As Guid = DirectCast(BaseApp.NotNull(Of Object)(oDBR("GUID"), Guid.Empty), Guid)
			Dim dUdpdated As DateTime = DirectCast(BaseApp.NotNull(Of Object)(oDBR("dtModifica"), DateTime.MinValue), DateTime)
			Dim nChild As BaseNode = Me.proFindNodeByGUID(nParent, uID, False)
			If (nChild Is Nothing) Then
			  nChild = Factory.Create(String.Empty, nParent.GroupName, oDBR)
			  nChild.Model = Me
			  nChild.UltimoAggiornamento = dtNow
			  nParent.InsertChild(iNewIndex, nChild, True)
			Else
			  ' Reloads from the row only when dtModifica differs from the node's UltimaModifica.
			  ' The pass timestamp is refreshed either way.
			  If (nChild.UltimaModifica <> dUdpdated) Then nChild.Load(oDBR)
			  nChild.UltimoAggiornamento = dtNow
			  iDeleted -= 1
			  ' Moves the node to its row position. With existing A,B,C and rows C,A,D, the first
			  ' row gives C,A,B, A already sits at 1, then D is inserted at 2 for C,A,D,B, with
			  ' iDeleted ending at 1 for B.
			  If (nChild.Index <> iNewIndex) Then
				nParent.Nodes.RemoveAt(nChild.Index)
				nParent.InsertChild(iNewIndex, nChild)
			  End If
			End If
			iNewIndex += 1
		  End While
		  ' The reader obtained from the handler is closed here once every row has been read.
		  oDBR.Close()
		  oDBR = Nothing

		  Me.proCleanNode(nParent, dtNow, iDeleted)
		  Return nParent.Nodes
		Else
		  Return Nothing
		End If
	  End Function

	  Public Sub New(sRootGroupNameNEW As String)
		MyClass.New(New BaseNode(sRootGroupNameNEW), Nothing)
	  End Sub

	  Public Sub New(nRootNEW As BaseNode)
		' Reuses the event list of the root's current model when that model is an
		' ITreeModelEventHelper, so handlers registered there also fire for this model; otherwise
		' no list is passed.
		MyClass.New(nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing _
								 AndAlso TypeOf nRootNEW.Model Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
	  End Sub
	  Public Sub New(sRootGroupNameNEW As String, cEventsNEW As System.ComponentModel.EventHandlerList)
		MyClass.New(New BaseNode(sRootGroupNameNEW), cEventsNEW)
	  End Sub
	  ''' <summary>
	  ''' Every constructor ends here, handing the root and the event list to the base class.
	  ''' </summary>
	  Public Sub New(nRootNEW As BaseNode, cEventsNEW As System.ComponentModel.EventHandlerList)
		MyBase.New(nRootNEW, cEventsNEW)
	  End Sub

	End Class

End Namespace
