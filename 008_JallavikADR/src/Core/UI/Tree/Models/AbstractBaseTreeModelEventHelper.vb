' Implements the tree control's ITreeModel and the project's event-helper interface for tree
' models, and routes every event through one EventHandlerList keyed by event name. That list can
' be passed in or taken from the root node's existing model, so several model instances can share
' the same subscribers. GetChildren resolves a path to a node, sets SuspendEvents on that node's
' model while ProcessChildren runs, then puts the old value back. ProcessChildren hands the work
' to proProcessChildrenInternal, which derived models override, and logs any exception instead of
' passing it on. The On... methods build argument objects and raise an event only when a handler
' is stored under its key.
Imports Aga.Controls.Tree
Imports Jallavik.Framework

Namespace Core.UI.Tree.Models
  Public MustInherit Class AbstractBaseTreeModelEventHelper
    Inherits AbstractBaseTreeModel
    Implements ITreeModel
    Implements Interfaces.ITreeModelEventHelper

#Region "events"
    ''' <summary>
    ''' Handlers live in the Events list under the key "StructureChanged" rather than in a field, so
    ''' a model that shares the list also shares the subscribers. The first handler creates the
    ''' entry through EventHandlerList.AddHandler; later ones are combined with the stored delegate
    ''' and written back.
    ''' </summary>
    Public Shadows Custom Event StructureChanged As EventHandler(Of TreePathEventArgs) Implements ITreeModel.StructureChanged
      AddHandler(ByVal value As EventHandler(Of TreePathEventArgs))
        ' The Events getter creates the list on first use, so this lookup never runs against
        ' Nothing.
        Dim dHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("StructureChanged", value)
        Else
          Me.Events.Item("StructureChanged") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of TreePathEventArgs))
        Dim dHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("StructureChanged", value)
        Else
          ' When the last handler is removed, Delegate.Remove yields Nothing and the entry holds
          ' Nothing. The next AddHandler then takes the first branch again, and RaiseEvent skips
          ' the call.
          Me.Events.Item("StructureChanged") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
        ' The combined delegate is read at raise time, so subscribers run in the order they were
        ' added; an exception in one stops the ones after it.
        Dim dHandler As EventHandler(Of TreePathEventArgs) = DirectCast(Me.Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Same storage pattern as StructureChanged, under the key "NodesChanged".
    ''' </summary>
    Public Shadows Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesChanged
      AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("NodesChanged", value)
        Else
          Me.Events.Item("NodesChanged") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("NodesChanged", value)
        Else
          Me.Events.Item("NodesChanged") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Same storage pattern, under the key "NodesInserted".
    ''' </summary>
    Public Shadows Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesInserted
      AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("NodesInserted", value)
        Else
          Me.Events.Item("NodesInserted") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("NodesInserted", value)
        Else
          Me.Events.Item("NodesInserted") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Same storage pattern, under the key "NodesRemoved".
    ''' </summary>
    Public Shadows Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesRemoved
      AddHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("NodesRemoved", value)
        Else
          Me.Events.Item("NodesRemoved") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As EventHandler(Of TreeModelEventArgs))
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("NodesRemoved", value)
        Else
          Me.Events.Item("NodesRemoved") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
        Dim dHandler As EventHandler(Of TreeModelEventArgs) = DirectCast(Me.Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event
#End Region

    ''' <summary>
    ''' Returns Nothing when the path does not resolve to a node, so the control sees no children
    ''' rather than an error.
    ''' </summary>
    Public Function GetChildren(ByVal tPath As TreePath) As IEnumerable Implements ITreeModel.GetChildren
      Dim iResponse As IEnumerable = Nothing

      Dim nNode As BaseNode = FindNode(tPath)
      If (Not (nNode Is Nothing)) Then
        ' The node's model may be a different instance from Me, for example a model sharing this
        ' root, so the flag is set on whichever model owns the node.
        Dim iHelper As Interfaces.ITreeModelEventHelper = If(Not (nNode.Model Is Nothing) AndAlso TypeOf (nNode.Model) Is Interfaces.ITreeModelEventHelper, DirectCast(nNode.Model, Interfaces.ITreeModelEventHelper), Nothing)
        Dim boOldSuspend As Boolean = False
        If (Not (iHelper Is Nothing)) Then
          ' The previous value is saved so nested calls restore it correctly: if it was already
          ' True, it stays True after this call.
          boOldSuspend = iHelper.SuspendEvents
          iHelper.SuspendEvents = True
        End If
        ' ProcessChildren catches its own exceptions, so the restore below is reached even when
        ' loading fails.
        iResponse = ProcessChildren(nNode)
        If (Not (iHelper Is Nothing)) Then
          iHelper.SuspendEvents = boOldSuspend
        End If
      End If

      Return iResponse
    End Function
    ''' <summary>
    ''' Unlike GetChildren, an unknown path here throws ArgumentException instead of returning a
    ''' default.
    ''' </summary>
    Public Function IsLeaf(ByVal treePath As TreePath) As Boolean Implements ITreeModel.IsLeaf
      Dim boResponse As Boolean

      Dim nNode As BaseNode = Me.FindNode(treePath)
      If (Not (nNode Is Nothing)) Then
        boResponse = nNode.IsLeaf
      Else
        ' --- eccezzione
        Throw New System.ArgumentException("treePath")
      End If

      Return boResponse
    End Function

    ' --- fire events
    Friend Function OnCheckStateGetting(ByVal nNode As BaseNode) As Events.BaseTreeModelDataCheckStateCancelEventArgs Implements Interfaces.ITreeModelEventHelper.OnCheckStateGetting
      ' Returns Nothing both when nobody listens and when a handler cancels; callers cannot tell
      ' these apart and must treat Nothing as "no value supplied".
      Dim args As Events.BaseTreeModelDataCheckStateCancelEventArgs = Nothing

      ' Testing the field first keeps the Events getter from allocating an empty list just to find
      ' no handler.
      If (Not (_events Is Nothing OrElse Me.Events.Item("CheckStateGetting") Is Nothing)) Then
        args = New Events.BaseTreeModelDataCheckStateCancelEventArgs(nNode)

        RaiseEvent CheckStateGetting(Me, args)

        ' A handler cancels by setting Cancel; otherwise the args, possibly filled in by handlers,
        ' go back to the caller.
        If (args.Cancel) Then
          Return Nothing
        Else
          Return args
        End If
      Else
        Return args
      End If
    End Function
    ''' <summary>
    ''' A cancelable event whose sender is typed as ITreeModel, stored under "CheckStateGetting".
    ''' </summary>
    Public Shadows Custom Event CheckStateGetting As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) Implements Interfaces.ITreeModelEventHelper.CheckStateGetting
      AddHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStateGetting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("CheckStateGetting", value)
        Else
          Me.Events.Item("CheckStateGetting") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStateGetting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("CheckStateGetting", value)
        Else
          Me.Events.Item("CheckStateGetting") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As Events.BaseTreeModelDataCheckStateCancelEventArgs)
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStateGetting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Defaults to True, so a check-state change is allowed when no handler is registered. It
    ''' returns False only when a handler sets Cancel.
    ''' </summary>
    Friend Function OnCheckStatePutting(ByVal nNode As BaseNode, ByVal iNewCheckValue As System.Windows.Forms.CheckState) As Boolean Implements Interfaces.ITreeModelEventHelper.OnCheckStatePutting
      Dim boResponse As Boolean = True

      If (Not (_events Is Nothing OrElse Me.Events.Item("CheckStatePutting") Is Nothing)) Then
        Dim args As New Events.BaseTreeModelDataCheckStateCancelEventArgs(nNode)
        ' Handlers receive the proposed new value alongside the node, so they can veto based on
        ' it.
        args.CheckState = iNewCheckValue

        RaiseEvent CheckStatePutting(Me, args)

        boResponse = Not (args.Cancel)
      End If

      Return boResponse
    End Function
    ''' <summary>
    ''' Same pattern as CheckStateGetting, under "CheckStatePutting"; OnCheckStatePutting reads its
    ''' Cancel flag as a veto.
    ''' </summary>
    Public Shadows Custom Event CheckStatePutting As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) Implements Interfaces.ITreeModelEventHelper.CheckStatePutting
      AddHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStatePutting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler("CheckStatePutting", value)
        Else
          Me.Events.Item("CheckStatePutting") = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStatePutting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler("CheckStatePutting", value)
        Else
          Me.Events.Item("CheckStatePutting") = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As Events.BaseTreeModelDataCheckStateCancelEventArgs)
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs) = DirectCast(Me.Events.Item("CheckStatePutting"), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataCheckStateCancelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Passes the caller's args through unchanged; only the presence of a handler is checked.
    ''' </summary>
    Friend Sub OnStructureChanged(ByVal args As TreePathEventArgs) Implements Interfaces.ITreeModelEventHelper.OnStructureChanged
      If (Not (_events Is Nothing OrElse Me.Events.Item("StructureChanged") Is Nothing)) Then
        RaiseEvent StructureChanged(Me, args)
      End If
    End Sub

    Friend Sub OnNodeInserted(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode) Implements Interfaces.ITreeModelEventHelper.OnNodeInserted
      If (Not (_events Is Nothing OrElse Me.Events.Item("NodesInserted") Is Nothing)) Then
        ' TreeModelEventArgs addresses children by parent path plus index arrays, so a single
        ' insertion is wrapped in one-element arrays. Inserting at index 2 under parent P gives
        ' P's path, {2} and {node}.
        Dim args As New Aga.Controls.Tree.TreeModelEventArgs(Me.GetPath(parent), New Integer() {index}, New Object() {node})
        RaiseEvent NodesInserted(Me, args)
      End If
    End Sub
    Friend Sub OnNodeRemoved(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode) Implements Interfaces.ITreeModelEventHelper.OnNodeRemoved
      If (Not (_events Is Nothing OrElse Me.Events.Item("NodesRemoved") Is Nothing)) Then
        ' Built the same way as the insertion args; the index passed in is where the node sat
        ' before removal.
        Dim args As New Aga.Controls.Tree.TreeModelEventArgs(Me.GetPath(parent), New Integer() {index}, New Object() {node})
        RaiseEvent NodesRemoved(Me, args)
      End If
    End Sub

    ' --- implement interface
    Friend Sub OnNodesChanged(ByVal args As Aga.Controls.Tree.TreeModelEventArgs) Implements Interfaces.ITreeModelEventHelper.OnNodesChanged
      If (Not (_events Is Nothing OrElse Me.Events.Item("NodesChanged") Is Nothing)) Then
        RaiseEvent NodesChanged(Me, args)
      End If
    End Sub
    ''' <summary>
    ''' Converts a single node into path-plus-index form for the overload above.
    ''' </summary>
    Friend Sub OnNodesChanged(ByVal nNode As BaseNode) Implements Interfaces.ITreeModelEventHelper.OnNodesChanged
      ' A node without a parent, such as the root, cannot be addressed by parent path and index,
      ' so no event is raised for it.
      If (Not (_events Is Nothing OrElse Me.Events.Item("NodesChanged") Is Nothing)) AndAlso Not (nNode Is Nothing) AndAlso Not (nNode.Parent Is Nothing) Then
        Dim tPath As TreePath = Me.GetPath(nNode.Parent)

        ' If GetPath gives no path for the parent, the change is dropped silently.
        If (Not (tPath Is Nothing)) Then
          ' nNode.Index is read now, so it must already reflect the node's current position under
          ' its parent.
          Dim e As New Aga.Controls.Tree.TreeModelEventArgs(tPath, New Integer() {nNode.Index}, New Object() {nNode})
          Me.OnNodesChanged(e)
        End If
      End If
    End Sub

    ' --- events
    ' The event list of the model (shared with the root's model), and the keys under which the derived
    ' models keep their data events.
    Protected _events As System.ComponentModel.EventHandlerList = Nothing
    ''' <summary>
    ''' Derived models store their data events under these keys in the same shared list. Models that
    ''' share a list therefore also share DataSyncing and DataLoading subscribers.
    ''' </summary>
    Protected Const EVENT_SYNC As String = "DataSyncing"
    Protected Const EVENT_LOAD As String = "DataLoading"

    ''' <summary>
    ''' The list is created lazily, so a model built without a list and without a root model gets
    ''' its own the first time a handler is added.
    ''' </summary>
    Public ReadOnly Property Events As System.ComponentModel.EventHandlerList Implements Interfaces.ITreeModelEventHelper.Events
      Get
        If (_events Is Nothing) Then
          _events = New System.ComponentModel.EventHandlerList
        End If

        Return _events
      End Get
    End Property

#Region "properties"
    Private boSuspendEvents As Boolean = False
    ''' <summary>
    ''' A plain flag; GetChildren sets it around child processing. The raising methods in this class
    ''' do not read it.
    ''' </summary>
    Public Property SuspendEvents() As Boolean Implements Interfaces.ITreeModelEventHelper.SuspendEvents
      Get
        Return boSuspendEvents
      End Get
      Set(value As Boolean)
        boSuspendEvents = value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns Nothing when the path is unknown; otherwise it continues with the node overload.
    ''' </summary>
    Public Overridable Function ProcessChildren(ByVal tPath As TreePath) As IEnumerable Implements Interfaces.ITreeModelEventHelper.ProcessChildren
      Dim iResponse As IEnumerable = Nothing

      Dim nNode As BaseNode = FindNode(tPath)
      If (Not (nNode Is Nothing)) Then
        iResponse = ProcessChildren(nNode)
      End If

      Return iResponse
    End Function
    ''' <summary>
    ''' Any exception from proProcessChildrenInternal is logged through the application's global
    ''' logger and turned into Nothing. Callers see a failure the same way as having no children.
    ''' </summary>
    Public Overridable Function ProcessChildren(ByVal nParent As BaseNode) As IEnumerable Implements Interfaces.ITreeModelEventHelper.ProcessChildren
      Dim iResponse As IEnumerable = Nothing

      Try
        ' Derived models override proProcessChildrenInternal to fill or refresh the parent's Nodes
        ' and return the resulting enumeration.
        iResponse = proProcessChildrenInternal(nParent)
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try

      Return iResponse
    End Function

#Region "costructors"
    Protected Sub New(ByVal nRootNEW As BaseNode, ByVal cEventsNEW As System.ComponentModel.EventHandlerList)
      ' --- chiamo il costruttore della classe di livello superiore
      MyBase.New()
      ' Root is assigned before the event list is chosen, because the fallback below reads
      ' Root.Model.
      Me.Root = nRootNEW

      ' --- inizializzo gestione eventi
      If (Not (cEventsNEW Is Nothing)) Then
        ' An explicitly supplied list always wins, even over the one held by the root's existing
        ' model.
        _events = cEventsNEW
      ElseIf (Not (Me.Root Is Nothing) AndAlso Not (Me.Root.Model Is Nothing) AndAlso TypeOf (Me.Root.Model) Is Interfaces.ITreeModelEventHelper) Then
        ' Without a supplied list, the root's existing model's list is reused, so the new model
        ' raises events to the same subscribers. If neither exists, _events stays Nothing until
        ' the Events getter creates it.
        _events = DirectCast(Me.Root.Model, Interfaces.ITreeModelEventHelper).Events
      End If

      ' --- check root
      If (Not (Root Is Nothing) AndAlso Root.Model Is Nothing) Then
        ' The root adopts this model only when it has none. A root already owned by another model
        ' keeps that owner, which is also the model whose list was reused above.
        Root.Model = Me
      End If
    End Sub
#End Region


  End Class
End Namespace
